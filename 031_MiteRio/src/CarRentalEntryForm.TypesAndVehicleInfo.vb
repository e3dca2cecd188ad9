' Supplies this form's private state types, mode and result enums, and input range limits,
' together with a background worker, the title menu and the vehicle detail labels. SetMyTitleMenu
' builds the menu and routes every top-level item and its direct drop-down items to
' TitleMenuItem_Click, which either opens the program named in the item's Tag or dispatches on the
' item text. Choosing a management number in cboKanriNo calls SetLabel_CarInfo, which looks the
' number up in the combo's bound DataTable and fills four labels. bgwKick_NoWait polls
' ReadPgHandle off the UI thread and shares m_BgKick_NoWait with its completion handler, which
' reads the error text and task type stored there.
Imports System.Data.Odbc
Imports System.Windows.Forms.DataGridView
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

#Region "コントロール定義"
#End Region

    Private Structure typGamenKyoka
        Dim EditValue As Boolean
        Dim DbKousin As Boolean

        ''' <summary>
        ''' Both permissions start as True, so a fresh value allows editing and database updates
        ''' until something turns them off.
        ''' </summary>
        Sub Initialize()
            EditValue = True
            DbKousin = True
        End Sub
    End Structure

    Private Structure typTarget
        Dim DATA_NO As Integer

        Sub Initialize()
            DATA_NO = 0
        End Sub
    End Structure

    Private Structure typTargetJyu
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim JMEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim START_YMD As String
        Dim TOKSK_CD As String
        Dim HIN_CD As String
        Dim KIKAKU As String
        Dim HENK_YMD As String

        ''' <summary>
        ''' Resets every key field to zero or an empty string.
        ''' </summary>
        Sub Initialize()
            JDATA_NO = 0
            JYU_NO = ""
            JMEI_SEQ = 0
            LINE_NO = 0
            START_YMD = ""
            TOKSK_CD = ""
            HIN_CD = ""
            KIKAKU = ""
            HENK_YMD = ""
        End Sub
    End Structure

    Private Structure typKjnDate
        Dim StartUpSysYmd As String
        Sub Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' The sender is passed ByRef, so a handler can replace the object reference the caller holds.
    ''' </summary>
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    ''' <summary>
    ''' Delete_1 and Delete_2 take the implicit next values, 3 and 6, so the two sets are Add, Edit,
    ''' Delete as 1 to 3 and 4 to 6.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Add_1 = 1
        Edit_1 = 2
        Delete_1
        Add_2 = 4
        Edit_2 = 5
        Delete_2
    End Enum

    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType
        Dim MntYmd As String
        Dim Result As bgKousinResult
        Dim ErrMsg As String
        Dim SaiWrnMsg As String
        Dim PrintFl As Boolean
        Dim FocusCtl As Control

        ''' <summary>
        ''' Result starts as Err rather than Ok, so a task that never records an outcome reads as
        ''' failed.
        ''' </summary>
        Sub Initialize()
            TaskType = bgKousinType.Empty
            MntYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            PrintFl = False
            FocusCtl = Nothing
        End Sub
    End Structure

    Private Enum bgKousinType
        Empty = 0
        DataInsert
        DataUpdate
        DataDelete
    End Enum

    Private Enum bgKousinResult
        Ok = 0
        Warikomi
        Err
    End Enum

    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TargetPgId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String

        ''' <summary>
        ''' Both success flags start as False and only become True when explicitly set.
        ''' </summary>
        Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    Private Enum bgKickType
        Empty = 0
        Mst_NoWait
    End Enum

    Private Sub bgwKick_NoWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork
        '別プロセスkickとその疎通待ち(while)
        Try
            ' The result starts at -255 so that any early exit or exception leaves a non-zero
            ' value for the completion handler.
            e.Result = -255
            m_BgKick_NoWait.ErrMsg = ""
            Dim ReadRetry As Integer = 0
            While True
                ' The sleep comes before each poll, so the first ReadPgHandle call happens after
                ' 100 ms and polls are spaced at least that far apart.
                Sleep(100)
                Select Case ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                    Case 0
                        Exit While
                    ' Code 15 is retried; once the counter passes 500, that is on the 501st such
                    ' reply, roughly 50 seconds of polling, the loop ends the same way as code 0
                    ' and the result becomes 0.
                    Case 15
                        ReadRetry += 1
                        If ReadRetry > 500 Then
                            Exit While
                        End If
                    ' Any other code leaves the method with the result still -255, and the text
                    ' ReadPgHandle received in ErrMsg is what the completion handler shows.
                    Case Else
                        Exit Sub
                End Select
            End While
            e.Result = 0
        Catch ex As System.Exception
            ' GetFrame(0) of a new stack trace is the current method, so the message names this
            ' handler's type and method after the exception text.
            Dim CurMet As New System.Diagnostics.StackTrace
            Dim CurFrm As New System.Diagnostics.StackFrame
            CurFrm = CurMet.GetFrame(0)
            m_BgKick_NoWait.ErrMsg = ex.Message & vbNewLine & vbNewLine _
                                     & CurFrm.GetMethod.ReflectedType.ToString & vbNewLine _
                                     & CurFrm.GetMethod.Name
        End Try

    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged
        'ProgressBarは使っていませんが、
        '「ProgressChangedイベント処理を追加してください」警告の抑止のために

    End Sub

    Private Sub bgwKick_NoWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted
        'メニューからkickした別PG呼び出しの終了処理
        Dim WrkMsg As String = ""
        Try
            ' Only a non-zero result produces a message: the stored error text when the worker
            ' left one, otherwise a generic one.
            If CInt(e.Result) <> 0 Then
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    WrkMsg = m_BgKick_NoWait.ErrMsg
                Else
                    WrkMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            Else
            End If
            ' Leaving here still runs the Finally block, so re-enabling the form and showing the
            ' message happen on every path.
            Exit Sub
        Catch ex As System.Exception
            Dim CurMet As New System.Diagnostics.StackTrace
            Dim CurFrm As New System.Diagnostics.StackFrame
            CurFrm = CurMet.GetFrame(0)
            WrkMsg = ex.Message & vbNewLine & vbNewLine _
                     & CurFrm.GetMethod.ReflectedType.ToString & vbNewLine _
                     & CurFrm.GetMethod.Name
        Finally
            ' The form is re-enabled only for the Mst_NoWait task type; for any other type its
            ' Enabled state is left untouched.
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            Else
                '未定義
            End If
            If WrkMsg <> "" Then
                MessageBox.Show(WrkMsg, C_GAMEN_NAME,
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    Private Sub SetMyTitleMenu()

        Dim ErrMsg As String = ""

        ' Each call appends another その他 menu and adds the click handler again to every item, so a
        ' second call would make one click run the handler twice.
        Try
            '共通処理
            FK01.FK01_SetTitleMenu(titleMenu)

            'その他メニュー>設定
            Dim otherMenu = New ToolStripMenuItem
            otherMenu.Text = "その他(&O)"
            titleMenu.Items.Add(otherMenu)
            Dim otherMenuConfig = New ToolStripMenuItem
            otherMenuConfig.Text = "設定(&S)"
            otherMenu.DropDownItems.Add(otherMenuConfig)

            'クリックイベント設定
            For menuIdx As Integer = 0 To titleMenu.Items.Count - 1 Step 1
                ' Separators and other non-menu items are skipped, and only the first level of
                ' drop-down items is wired; items nested deeper get no handler from this loop.
                If TypeOf titleMenu.Items(menuIdx) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(menuIdx), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim subMenu As ToolStripMenuItem = CType(titleMenu.Items(menuIdx), ToolStripMenuItem)
                    For subMenuIdx As Integer = 0 To subMenu.DropDownItems.Count - 1
                        AddHandler subMenu.DropDownItems(subMenuIdx).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As System.Exception
            Dim CurMet As New System.Diagnostics.StackTrace
            Dim CurFrm As New System.Diagnostics.StackFrame
            CurFrm = CurMet.GetFrame(0)
            ErrMsg = ex.Message & vbNewLine & vbNewLine _
                     & CurFrm.GetMethod.ReflectedType.ToString & vbNewLine _
                     & CurFrm.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
            End If
        End Try

    End Sub

    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim ErrMsg As String = ""

        Try

            ' The parent menus are wired too, so this cast must hold for them as well; clicks on
            ' items with no Tag and no matching text fall through and do nothing.
            Dim itemTmp As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            'もしタグが設定されている場合（ソフト起動orCSVマスター入力）
            If itemTmp.Tag IsNot Nothing Then
                'カーソル変更
                Me.Cursor = Cursors.WaitCursor
                'タグに指定されたPGを起動する
                FK01.FK01_OpenPg(CType(itemTmp.Tag, String))
                ' Sleeping blocks the UI thread for one second, which keeps the wait cursor
                ' visible while the opened program starts.
                Threading.Thread.Sleep(1000)
                'カーソルを戻す(Me.Enableで戻ってしまうので、1秒止めてあります)
                Me.Cursor = Cursors.Default
                ' A Tag takes precedence over the text, so a tagged item never reaches the text
                ' dispatch below. A non-string Tag makes the cast throw, and the message box in
                ' Finally reports it.
                Exit Sub
            End If


            '設定ID毎処理
            Select Case itemTmp.Text
                ' The match is on the exact caption including the accelerator marker, so renaming
                ' the settings item means changing this text too.
                Case "設定(&S)"
                    '設定
                    btnSettei_Click(Nothing, Nothing)
                    Exit Sub
            End Select

        Catch ex As System.Exception
            Dim CurMet As New System.Diagnostics.StackTrace
            Dim CurFrm As New System.Diagnostics.StackFrame
            CurFrm = CurMet.GetFrame(0)
            ErrMsg = ex.Message & vbNewLine & vbNewLine _
                     & CurFrm.GetMethod.ReflectedType.ToString & vbNewLine _
                     & CurFrm.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
            End If
        End Try

    End Sub

#Region "管理No"

    Private Sub cboKanriNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKanriNo.SelectedIndexChanged

        Dim ErrMsg As String = ""
        ' Any exception from the label refresh, such as a failed lookup or a null column value, is
        ' shown in a message box instead of escaping the event.
        Try
            '■車両情報の表示
            Call SetLabel_CarInfo()

        Catch ex As System.Exception
            Dim CurMet As New System.Diagnostics.StackTrace
            Dim CurFrm As New System.Diagnostics.StackFrame
            CurFrm = CurMet.GetFrame(0)
            ErrMsg = ex.Message & vbNewLine & vbNewLine _
                     & CurFrm.GetMethod.ReflectedType.ToString & vbNewLine _
                     & CurFrm.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Until the combo has a data source, or when the number is not found, all four labels are
    ''' cleared so no details from an earlier selection remain.
    ''' </summary>
    Private Sub SetLabel_CarInfo()
        '管理Noをもとに各項目を参照/設定する

        Dim tmpRow As DataRow = Nothing

        ' Rows.Find needs the bound DataTable to have a primary key and searches it with the
        ' combo's displayed text, so that key must hold the same values the combo shows. A source
        ' that is not a DataTable makes the cast throw.
        If cboKanriNo.DataSource IsNot Nothing Then
            'データソースが設定されている場合、検索結果によりDataRowを取得
            tmpRow = CType(cboKanriNo.DataSource, DataTable).Rows.Find(cboKanriNo.Text)
        Else
            'まだデータソースを設定していない場合はNothing
            tmpRow = Nothing
        End If

        '管理Noに対応する車輛が存在する場合
        If tmpRow IsNot Nothing Then
            '車輛情報を読み込む
            '■ラベルへ－■

            '--ナンバー
            lblCarLicenseNo.Text = CType(tmpRow("CAR_LISENCE_NO"), String).Trim

            '--車種
            Select Case CType(tmpRow("CAR_SYU_FL"), Integer)
                ' Each car type code from FKDef.genmCarSyuFl maps to a fixed Japanese caption; an
                ' unknown code leaves the label blank rather than failing.
                Case FKDef.genmCarSyuFl.Normal
                    '乗用車
                    lblCarSyuFlNm.Text = "乗用車"
                Case FKDef.genmCarSyuFl.Bus
                    'マイクロバス
                    lblCarSyuFlNm.Text = "マイクロバス"
                Case FKDef.genmCarSyuFl.Truck
                    'トラック
                    lblCarSyuFlNm.Text = "トラック"
                Case FKDef.genmCarSyuFl.SpecialCar
                    '特殊用途車
                    lblCarSyuFlNm.Text = "特殊用途車"
                Case FKDef.genmCarSyuFl.Bike
                    '二輪車
                    lblCarSyuFlNm.Text = "二輪車"
                Case Else
                    '未定義
                    lblCarSyuFlNm.Text = ""
            End Select

            '--車名 
            lblCarNm.Text = CType(tmpRow("CAR_NAME"), String).Trim

            '--色名 
            lblCarColor.Text = CType(tmpRow("CAR_COLOR"), String).Trim

        Else
            'なし
            lblCarLicenseNo.Text = ""
            ' The four label resets mirror the four fields filled in the found branch, so a new
            ' label added there needs a matching reset here.
            lblCarSyuFlNm.Text = ""
            lblCarNm.Text = ""
            lblCarColor.Text = ""
        End If
    End Sub

#End Region

    '---------------------------------------
    '人数
    '---------------------------------------
    ''' <summary> 最小人数 </summary>
    Private Const C_NINZU_MIN As Decimal = 1
    ''' <summary> 最大人数 </summary>
    Private Const C_NINZU_MAX As Decimal = 99

    '---------------------------------------------
    '利用距離・時間
    '--------------------------------------------
    ''' <summary> 最小利用距離 </summary>
    Private Const C_SIYO_KYORI_MIN As Decimal = 0
    ''' <summary> 最大利用距離 </summary>
    Private Const C_SIYO_KYORI_MAX As Decimal = 9999999

    ''' <summary> 最小利用時間 </summary>
    Private Const C_SIYO_HOUR_MIN As Decimal = 0
    ''' <summary> 最大利用時間 </summary>
    Private Const C_SIYO_HOUR_MAX As Decimal = 99999

    ''' <summary> 最小利用分 </summary>
    Private Const C_SIYO_MINUTE_MIN As Decimal = 0
    ''' <summary> 最大利用分 </summary>
    Private Const C_SIYO_MINUTE_MAX As Decimal = 59

    '---------------------------------------
    '帰庫
    '---------------------------------------
    ''' <summary> 最小基本時間 </summary>
    Private Const C_KIHON_HOUR_MIN As Decimal = 0
    ''' <summary> 最大基本時間 </summary>
    Private Const C_KIHON_HOUR_MAX As Decimal = 999
    ''' <summary> 最小超過時間 </summary>
    Private Const C_OVER_HOUR_MIN As Decimal = 0
    ''' <summary> 最大超過時間 </summary>
    Private Const C_OVER_HOUR_MAX As Decimal = 999
    ''' <summary> 最小超過距離 </summary>
    Private Const C_OVER_KYORI_MIN As Decimal = 0
    ''' <summary> 最大超過距離 </summary>
    Private Const C_OVER_KYORI_MAX As Decimal = 999

    '---------------------------------------
    'ガソリン給油伝票
    '---------------------------------------
    ''' <summary>最小ガソリン量</summary>
    Private Const C_GAS_MIN As Decimal = 0
    ''' <summary>最大ガソリン量</summary>
    Private Const C_GAS_MAX As Decimal = 9999

    '----------------------------------------
    '消費税
    '----------------------------------------
    ''' <summary> 最小消費税率</summary>
    Private Const C_ZEIRITU_MIN As Decimal = 0
    ''' <summary> 最大消費税率</summary>
    Private Const C_ZEIRITU_MAX As Decimal = 255

    ''' <summary>
    ''' One flag per operation: view, add, edit and delete.
    ''' </summary>
    Private Structure typKengen
        Dim Syokai As Boolean
        Dim Add As Boolean
        Dim Edit As Boolean
        Dim Delete As Boolean
    End Structure

    ''' <summary>
    ''' Groups a data number, a numbering method from FKDef.genmSaibanHou and three integers: a
    ''' document number plus a lowest and a highest number.
    ''' </summary>
    Private Structure typSaiban
        Dim DATA_NO As Integer
        Dim SAIBANHOU As FKDef.genmSaibanHou
        Dim DEN_NO As Integer
        Dim MIN_NO As Integer
        Dim MAX_NO As Integer
    End Structure

End Class
