''' <summary>
''' A dialog that edits the default values used for product registration, which are stored as
''' key/value rows in C15_UNYO for the current company. The constructor fills each combo with its
''' fixed choices and preselects a default. The Load handler then replaces those selections with any
''' stored M52Def_* rows. OK collects the six current selections into m_UnyoDefLst and writes each
''' one back, inserting a row when the update touched none. Each handler gathers failures into
''' strMsg and shows it in a warning box from its Finally block.
''' </summary>
Public Class FRM_M52_005

    ''' <summary>
    ''' One key/value pair waiting to be saved; Initialize resets both fields to empty strings so
    ''' the working copy starts clean for the next pair.
    ''' </summary>
    Private Structure typDefUnyo
        Public UNYO_KEY As String
        Public UNYO_VAL As String
        Public Sub Initialize()
            Me.UNYO_KEY = ""
            Me.UNYO_VAL = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Rebuilt on every OK click, so pairs from an earlier attempt never carry over.
    ''' </summary>
    Private m_UnyoDefLst As List(Of typDefUnyo)
    Private m_Com01 As Com01
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""

        ' Any exception here is turned into a message, and the Finally block then sets
        ' DialogResult to Abort so the caller can tell initialisation failed.
        Try

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' txtSurTaniNm is not edited directly; cboSurTaniNm_Validated copies the trimmed unit
            ' text into it.
            txtSurTaniNm.MaxLength = 4

            '-----------------------------------------------------------------------------
            '数量単位保持（ローカルコンボ）
            '-----------------------------------------------------------------------------
            FK04_SetCombo_Tani(True, strMsg, cboSurTaniNm)

            '-----------------------------------------------------------------------------
            '金額端数処理区分の保持
            '-----------------------------------------------------------------------------
            With cboKngHsuFl
                .Items.Clear()
                ' The Tag values 0, 1 and 2 are what OK stores as UNYO_VAL and what Load passes
                ' back to select an item, so stored values must use these codes.
                .AddList("切り捨て", 0)
                .AddList("切り上げ", 1)
                .AddList("四捨五入", 2)

                '初期値は切り捨てに設定
                FK04_GetComboSelectIndex(cboKngHsuFl, 0, True, 0, 0)

            End With

            '-----------------------------------------------------------------------------
            '棚卸評価法区分の保持
            '-----------------------------------------------------------------------------
            With cboTanaHou
                .Items.Clear()
                ' The codes are 1 and 3 with no 2 in between; a stored value has to match one of
                ' these tags.
                .AddList("最終仕入", 1)
                .AddList("在庫単価", 3)

                '初期値は最終仕入
                FK04_GetComboSelectIndex(cboTanaHou, 1, True, 0, 0)

            End With

            '-----------------------------------------------------------------------------
            '販売原価計算法の保持
            '-----------------------------------------------------------------------------
            With cboGenkaHou
                .Items.Clear()

                .AddList("標準原価", 0)
                .AddList("最終仕入", 1)

                '初期値は標準原価
                FK04_GetComboSelectIndex(cboGenkaHou, 0, True, 0, 0)

            End With

            '-----------------------------------------------------------------------------
            '商品種別の保持
            '-----------------------------------------------------------------------------
            With cboHinSyuCd
                .Items.Clear()
                ' Each m_listHinSyu entry supplies nm as the display text and value as the tag
                ' that OK later saves.
                For intCnt As Integer = 0 To m_listHinSyu.Count - 1
                    .AddList(m_listHinSyu(intCnt).nm, m_listHinSyu(intCnt).value)
                Next intCnt

                ' Preselects the entry whose value is "111"; Load may override it with a stored
                ' default.
                FK04_GetComboSelectIndex(cboHinSyuCd, "111", True, 0, 0)
            End With

            '-----------------------------------------------------------------------------
            '在庫管理要否の保持
            '-----------------------------------------------------------------------------
            With cboZaikoYouhi
                .Items.Clear()

                .AddList("不要", 0)
                .AddList("必要", 1)

                '初期値は必要
                FK04_GetComboSelectIndex(cboZaikoYouhi, "1", True, 0, 0)

            End With
        Catch ex As Exception
            ' Frame 0 of a freshly built StackTrace is the current method, so the message ends
            ' with this class and method name.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the constructor, so each stored default overrides the constructor's preselection;
    ''' keys that are not stored keep the constructor's value.
    ''' </summary>
    Private Sub FRM_M42_005_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Dim MoveCurCtl As Control = Nothing
        Dim SQLsb As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Try

            SQLsb.Length = 0

            SQLsb.AppendLine("SELECT UNYO_KEY, UNYO_VAL ")
            SQLsb.AppendLine("FROM C15_UNYO ")
            ' LIKE '%M52Def%' matches any key containing that text; keys outside the six handled
            ' below are read but ignored. Quotes in the company code are doubled so it stays
            ' inside its literal.
            SQLsb.AppendLine("WHERE UNYO_KEY LIKE '%M52Def%' AND KAISYA_CD ='" & Replace(gstrKaiCd, "'", "''") & "' ")

            ds = New DataSet()

            ' Only a return of 0 counts as success; any other value records a message and leaves,
            ' and the Finally block still disposes ds and shows the message.
            If gcnnMain.ExecuteAdapter(SQLsb.ToString, ds, "") = 0 Then
                For intCnt As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Select Case CStr(ds.Tables(0).Rows(intCnt)("UNYO_KEY"))
                        Case "M52Def_SUR_TANI_NM"
                            ' The unit is set as free text rather than through a tag lookup, so a
                            ' stored unit name is shown even if the unit list lacks it.
                            cboSurTaniNm.Text = CStr(ds.Tables(0).Rows(intCnt)("UNYO_VAL"))
                        Case "M52Def_KNG_HSU_FL"
                            FK04_GetComboSelectIndex(cboKngHsuFl, CStr(ds.Tables(0).Rows(intCnt)("UNYO_VAL")), True, 0, 0)
                        Case "M52Def_TANA_HOU"
                            FK04_GetComboSelectIndex(cboTanaHou, CStr(ds.Tables(0).Rows(intCnt)("UNYO_VAL")), True, 0, 0)
                        Case "M52Def_GENKA_HOU"
                            FK04_GetComboSelectIndex(cboGenkaHou, CStr(ds.Tables(0).Rows(intCnt)("UNYO_VAL")), True, 0, 0)
                        Case "M52Def_HIN_SYU_CD"
                            FK04_GetComboSelectIndex(cboHinSyuCd, CStr(ds.Tables(0).Rows(intCnt)("UNYO_VAL")), True, 0, 0)
                        Case "M52Def_ZAIKO_YOUHI"
                            FK04_GetComboSelectIndex(cboZaikoYouhi, CStr(ds.Tables(0).Rows(intCnt)("UNYO_VAL")), True, 0, 0)
                    End Select
                Next intCnt
            Else
                strMsg = "初期値のデータ取得に失敗しました。" & vbCrLf & "管理者にお問い合わせください"
                ' Leaving here skips the window styling below, so the form keeps its designer
                ' border and buttons when loading fails.
                Exit Sub
            End If

            Me.TopMost = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try

            If MoveCurCtl IsNot Nothing Then
                If MoveCurCtl.Enabled Then
                    MoveCurCtl.Focus()
                End If
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the six current selections in a fixed order, stopping at the first failure; keys
    ''' already written before that point stay written.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Dim MoveCurCtl As Control = Nothing
        Dim SQLsb As New System.Text.StringBuilder
        Dim retMyErr As Com01Def.Com01Err
        Dim lngRecs As Integer
        Dim bufUnyoInfo As FK01.gtypUnyoInfo = Nothing
        Dim wk As typDefUnyo = Nothing
        Try

            m_UnyoDefLst = New List(Of typDefUnyo)

            ' wk is a structure, so each Add stores a copy, and reusing wk for the next pair does
            ' not change entries already in the list.
            wk.Initialize()
            wk.UNYO_VAL = cboSurTaniNm.Text
            wk.UNYO_KEY = "M52Def_SUR_TANI_NM"
            m_UnyoDefLst.Add(wk)

            wk.Initialize()
            ' A combo with no selected item raises an exception here, which the Catch turns into
            ' the warning message before anything is written.
            wk.UNYO_VAL = CStr(cboKngHsuFl.SelectedItem.Tag)
            wk.UNYO_KEY = "M52Def_KNG_HSU_FL"
            m_UnyoDefLst.Add(wk)

            wk.Initialize()
            wk.UNYO_VAL = CStr(cboTanaHou.SelectedItem.Tag)
            wk.UNYO_KEY = "M52Def_TANA_HOU"
            m_UnyoDefLst.Add(wk)

            wk.Initialize()
            wk.UNYO_VAL = CStr(cboGenkaHou.SelectedItem.Tag)
            wk.UNYO_KEY = "M52Def_GENKA_HOU"
            m_UnyoDefLst.Add(wk)

            wk.Initialize()
            wk.UNYO_VAL = CStr(cboHinSyuCd.SelectedItem.Tag)
            wk.UNYO_KEY = "M52Def_HIN_SYU_CD"
            m_UnyoDefLst.Add(wk)

            wk.Initialize()
            wk.UNYO_VAL = CStr(cboZaikoYouhi.SelectedItem.Tag)
            wk.UNYO_KEY = "M52Def_ZAIKO_YOUHI"
            m_UnyoDefLst.Add(wk)

            ' The operation log is written before any update runs, so it records the attempt even
            ' when a later update fails.
            FK01_WriteOpeLog("設定", "初期値設定の保存")

            For intCnt As Integer = 0 To m_UnyoDefLst.Count - 1

                SQLsb.Length = 0

                ' The N prefix keeps the value Unicode, and doubled quotes keep user text such as
                ' a unit name inside the literal.
                SQLsb.AppendLine("UPDATE C15_UNYO SET UNYO_VAL = N'" & Replace(m_UnyoDefLst(intCnt).UNYO_VAL, "'", "''") & "' ")
                SQLsb.AppendLine("WHERE ")
                ' The key is not escaped; it always comes from one of the fixed literals above.
                SQLsb.AppendLine("UNYO_KEY = '" & m_UnyoDefLst(intCnt).UNYO_KEY & "' AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

                'レコードアクセス
                retMyErr = gcnnMain.RunSql(SQLsb.ToString, lngRecs)

                ' A lock error and any unexpected result each stop the loop with their own
                ' message; only Success goes on to the next key.
                Select Case retMyErr
                    Case Com01Def.Com01Err.LockErr
                        strMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                        Exit Sub
                    Case Com01Def.Com01Err.Success    'レコード更新成功
                        ' Zero affected rows means no row exists yet for this key and company, so
                        ' the pair is inserted instead. For example, a first save of
                        ' M52Def_TANA_HOU with value 3 updates nothing and then inserts that pair.
                        If lngRecs = 0 Then
                            '該当キーの初期値は無し
                            '新規
                            bufUnyoInfo = New FK01.gtypUnyoInfo
                            bufUnyoInfo.SetItem("", "", m_UnyoDefLst(intCnt).UNYO_KEY, "", m_UnyoDefLst(intCnt).UNYO_VAL, 0, 0, "", "", "")

                            'レコード書き込み（共通ルーチン呼び出し）
                            If FK01_WriteUnyoInfo(bufUnyoInfo, strMsg) < 0 Then
                                Exit Sub
                            End If
                        End If
                    Case Else
                        strMsg = "運用設定の更新に失敗しました"
                        Exit Sub
                End Select
            Next intCnt

            ' Reached only after every pair is updated or inserted, so OK means all six defaults
            ' were saved.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        Finally
            If MoveCurCtl IsNot Nothing Then
                If MoveCurCtl.Enabled Then
                    MoveCurCtl.Focus()
                End If
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closes without writing anything, so the stored defaults stay as they were.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FRM_M42_005_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While the active control's dropdown is open, keys are left to that control.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Me.Enabled Then
        End If
    End Sub

    ''' <summary>
    ''' Trims leading and trailing spaces from the unit text and writes the result back to the
    ''' combo, so "  kg " is kept as "kg" and later saved that way by OK.
    ''' </summary>
    Private Sub cboSurTaniNm_Validated(sender As Object, e As EventArgs) Handles cboSurTaniNm.Validated
        Dim cbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

        txtSurTaniNm.Text = Trim(cbo.Text)
        cbo.Text = txtSurTaniNm.Text

    End Sub
    Private Sub cboSurTaniNm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboSurTaniNm.KeyPress
        Dim cbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

        ' A full-width space is consumed (Handled) rather than typed, and it opens or closes the
        ' unit list instead.
        If e.KeyChar = "　" Then     '全角スペース
            e.Handled = True
            cbo.DroppedDown = Not cbo.DroppedDown
        End If
    End Sub
End Class
