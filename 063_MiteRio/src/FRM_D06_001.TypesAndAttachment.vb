' Code-behind for a slip-entry form with an attached file. It defines the private records and
' enums the form keeps its state in, plus the handlers for picking, clearing and opening the
' attachment. When the web report option is on, these handlers also drive the upload checkbox and
' the change and clear flags. MoveDenpyo steps to the neighbouring order number with a direct SQL
' query. It then loads that slip through g_clsJyu and puts the form back into an edit or delete
' display mode. Every handler builds an error text in strEM and shows it once, from its Finally
' block.
Option Explicit On
Imports MiteRio.FKDef
Imports GrapeCity
Imports GrapeCity.Win.Editors
Imports MiteRio.CLS_D06_Jyu
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region
    ''' <summary>
    ''' Holds five Boolean switches; Initialize turns every one of them on, so nothing is blocked
    ''' until code clears a flag.
    ''' </summary>
    Private Structure typGamenKyoka
        Public EditValue As Boolean
        Public RowAdd As Boolean
        Public RowDel As Boolean
        Public RowMov As Boolean
        Public DbKousin As Boolean
        Public Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure

    ''' <summary>
    ''' List positions in the tax-handling combo box, counted from zero, so the order here must
    ''' match the order of the combo's items.
    ''' </summary>
    Private Enum enmCboTaxProcFlLstIdx As Integer
        SeiqSoto = 0
        DenSoto = 1
        Nasi = 2
    End Enum

    ''' <summary>
    ''' Form modes; InitErr is first and so has the value 0, which an uninitialised field also
    ''' holds. Each of add, edit and delete comes in a _1 and a _2 stage, and MoveDenpyo collapses
    ''' them back to Edit_1 or Delete_1.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Add_1
        Edit_1
        Delete_1
        Add_2
        Edit_2
        Delete_2
    End Enum


    ''' <summary>
    ''' Three stock quantities kept as Decimal; Initialize zeroes all of them.
    ''' </summary>
    Private Structure typGenZaiko
        Public JituSur As Decimal
        Public SaiteiZai As Decimal
        Public SaidaiZai As Decimal
        Public Sub Initialize()
            JituSur = 0
            SaiteiZai = 0
            SaidaiZai = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Accumulator for body totals: a line count plus Decimal sums for cost, amounts, tax and the
    ''' rental, other and basic splits. Call Initialize before summing so old totals do not carry
    ''' over.
    ''' </summary>
    Private Structure typBdTotal
        Public LineCnt As Integer
        Public GENKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public KIN_Rental As Decimal
        Public KIN_Other As Decimal
        Public KIN_Kihon As Decimal
        Public JUR As Decimal

        Public Sub Initialize()
            LineCnt = 0
            GENKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            KIN_Rental = 0
            KIN_Other = 0
            KIN_Kihon = 0
            JUR = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Keys and header flags of the slip currently shown. MoveDenpyo fills the first four fields
    ''' from the loaded record and calls Initialize when nothing is found. Initialize resets the
    ''' flags to Kake, SeiqSoto and Uri, and the strings to empty.
    ''' </summary>
    Private Structure typTarget
        Public JDATA_NO As Integer
        Public MDATA_NO As Integer
        Public GENKAKE_FL As genmGenKakeFl
        Public TAX_PROC_FL As genmTaxProcFl
        Public MEMO As String
        Public SIME_YMD_FL As genmSimeYmdFl
        Public HENK_YMD_Min As String
        Public END_YMD_Min As String

        Public Sub Initialize()
            JDATA_NO = 0
            MDATA_NO = 0
            GENKAKE_FL = genmGenKakeFl.Kake
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            MEMO = ""
            SIME_YMD_FL = genmSimeYmdFl.Uri
            HENK_YMD_Min = ""
            END_YMD_Min = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Initialize clears the three base dates and the default slip date but leaves StartUpSysYmd
    ''' untouched, so a value set at startup survives a re-initialisation.
    ''' </summary>
    Private Structure typKjnDate

        Public StartUpSysYmd As String

        Public TaxKjnYmd As String
        Public GenkaKjnYmd As String
        Public ZaikoKjnYmd As String
        Public DefaultDenYmd As String

        Public Sub Initialize()

            TaxKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
            DefaultDenYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Keeps a second copy of the three base dates with the same names as typKjnDate, so earlier
    ''' values can be compared against current ones.
    ''' </summary>
    Private Structure typPreVal

        Public TaxKjnYmd As String
        Public GenkaKjnYmd As String
        Public ZaikoKjnYmd As String

        Public Sub Initialize()

            TaxKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Six existence flags, all False after Initialize until code finds matching records.
    ''' </summary>
    Private Structure typKanrenExist
        Public Syukka As Boolean
        Public Henk As Boolean
        Public HtuHdBd As Boolean
        Public UriHdBd As Boolean
        Public SirHdBd As Boolean
        Public NskHdBd As Boolean

        Public Sub Initialize()
            Syukka = False
            Henk = False
            HtuHdBd = False
            UriHdBd = False
            SirHdBd = False
            NskHdBd = False
        End Sub
    End Structure

    ''' <summary>
    ''' Two existence flags for body lines, both False after Initialize.
    ''' </summary>
    Private Structure typMeisaiExist
        Public IkkatuRental As Boolean
        Public Hanbai As Boolean
        Public Sub Initialize()
            IkkatuRental = False
            Hanbai = False
        End Sub
    End Structure

    ''' <summary>
    ''' Lets the user pick an attachment and stores the chosen full path both as the label's visible
    ''' text and in its Tag. Later handlers read the path from the Tag.
    ''' </summary>
    Private Sub btnFileSansyo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFileSansyo.Click
        Dim strEM As String = ""
        Try
            Dim ofdOpenFileDialog As New System.Windows.Forms.OpenFileDialog()
            If CStr(lblFilePath.Tag).Trim <> "" Then
                Dim strFolderPath As String = ""
                If CStr(lblFilePath.Tag).Trim.Substring(0, 8) = "https://" Then
                    strFolderPath = System.IO.Path.GetDirectoryName(m_JyuNew.FILE_PATH.Trim)
                Else
                    strFolderPath = System.IO.Path.GetDirectoryName(CStr(lblFilePath.Tag).Trim)
                End If
                ofdOpenFileDialog.InitialDirectory = strFolderPath
            Else
                ofdOpenFileDialog.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
            End If
            ofdOpenFileDialog.Title = "ファイルを選択してください"
            ofdOpenFileDialog.RestoreDirectory = True
            If ofdOpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                lblFilePath.Text = ofdOpenFileDialog.FileName
                lblFilePath.Tag = ofdOpenFileDialog.FileName
                '20211110 伝票アップロードチェックボックス チェック機能
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    Dim pstrFileExtension As String = ""
                    pstrFileExtension = System.IO.Path.GetExtension(CStr(lblFilePath.Tag).Trim).ToLower
                    If pstrFileExtension = ".pdf" OrElse pstrFileExtension = ".jpeg" OrElse pstrFileExtension = ".jpg" OrElse
                       pstrFileExtension = ".bmp" OrElse pstrFileExtension = ".png" OrElse
                       pstrFileExtension = ".csv" OrElse pstrFileExtension = ".txt" Then
                        chkDenchoUpload.Checked = True
                        chkDenchoUpload.Enabled = True
                    Else
                        chkDenchoUpload.Checked = False
                        chkDenchoUpload.Enabled = False
                    End If
                    m_WRFileChangeFl = True
                    m_WRFileClearFl = False
                End If
                ' Any successful pick counts as an edit and enables the update button. A cancelled
                ' dialog changes nothing.
                ChangeKosinBtnStateToCanUse()
            End If
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this handler, so the message ends with the form's
            ' type and the handler name. It is shown in Finally only when strEM is non-empty.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf &
                    objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                    objStackFrame.GetMethod.Name

        Finally
            If strEM <> "" Then
                MessageBox.Show(strEM, C_GAMEN_NAME,
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears the attachment path. When the web report option is on, it also decides how the upload
    ''' checkbox is left.
    ''' </summary>
    Private Sub btnFileClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFileClear.Click
        If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
            'クリア前がPDF等ならチェックされていたはず?
            Dim pstrFileExtension As String = ""
            ' The extension must be read before the Tag is cleared further down. Otherwise the
            ' earlier file type would be lost.
            pstrFileExtension = System.IO.Path.GetExtension(CStr(lblFilePath.Tag).Trim).ToLower
            ' For an existing slip whose earlier file had an uploadable extension, the checkbox
            ' stays ticked but locked. The clear flag is set so saving knows the file was removed.
            ' The jump skips the untick below.
            If Me.lblMode.Text <> "新規伝票" Then 'Modeが１から２ならファイル指定のクリアも触る可能性があるため、
                If pstrFileExtension = ".pdf" OrElse pstrFileExtension = ".jpeg" OrElse pstrFileExtension = ".jpg" OrElse
                   pstrFileExtension = ".bmp" OrElse pstrFileExtension = ".png" OrElse
                   pstrFileExtension = ".csv" OrElse pstrFileExtension = ".txt" Then
                    chkDenchoUpload.Checked = True
                    chkDenchoUpload.Enabled = False
                    m_WRFileClearFl = True '20211122
                    GoTo StepBtnUnuse
                End If
            End If
            ' New slips, or earlier files of other types, end with the checkbox unticked and
            ' disabled.
            chkDenchoUpload.Checked = False
            chkDenchoUpload.Enabled = False
        End If
StepBtnUnuse:

        ' Text and Tag are both emptied, so the path checks in the other handlers see no
        ' attachment afterwards.
        lblFilePath.Text = ""
        lblFilePath.Tag = ""

        ChangeKosinBtnStateToCanUse()

    End Sub
    ''' <summary>
    ''' Opens the attachment. With the web report option on, a stored copy is looked up first and
    ''' downloaded. Otherwise the local path in the Tag is handed to the shell.
    ''' </summary>
    Private Sub lblFilePath_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblFilePath.LinkClicked
        Dim strEM As String = ""
        Dim strDlgFilePath As String = ""
        Try
            '20211111 Web伝票表示 連携
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                ' A non-zero return from any helper leaves the Try with strEM already set by that
                ' helper. Finally then shows it.
                If ConnectToWebReportDB(strEM) <> 0 Then Exit Try
                If GetWRAzureInfo(strEM) <> 0 Then Exit Try

                '前出荷日ファイル格納場所内のファイル名を検索 ダウンロード（上書き）
                Dim pDs As New DataSet
                ' The lookup is keyed by this program's ID and name and by the old slip's
                ' JDATA_NO, and reads from the result's first table.
                If GetWRChoboInfo("in", "", m_PgTableInfo.PG_ID, m_JyuOld.JDATA_NO, m_PgTableInfo.PG_NM, pDs, strEM, "1", "") <> 0 Then Exit Try
                '検索結果が1件以上なら UpdateDateTimeベースで降り順にして
                If pDs.Tables(0).Rows.Count <> 0 AndAlso CStr(pDs.Tables(0).Rows(0)("CHOBO_ID")).Trim <> "" Then
                    '一番上のをダウンロード
                    Dim strDownloadDirNm As String = ""
                    ' The download folder is read from the program's ini file, with the temporary
                    ' folder as the fallback. After a successful download it is written back to
                    ' the ini.
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "DownloadDirNm", strDownloadDirNm) = 0) And strDownloadDirNm <> "" Then
                        strDlgFilePath = strDownloadDirNm
                    Else
                        strDlgFilePath = FK01.gstrMyTmpDirNm
                    End If
                    If DownloadWRChobo("in", "", m_PgTableInfo.PG_ID, pDs, strDlgFilePath, strEM) <> 0 Then Exit Try
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DownloadDirNm", strDlgFilePath)
                ElseIf CStr(lblFilePath.Tag).Trim <> "" Then
                    ' Process.Start on a file path opens it with the application associated with
                    ' its type.
                    System.Diagnostics.Process.Start(CStr(lblFilePath.Tag).Trim)
                    Exit Try
                End If
            Else
                If CStr(lblFilePath.Tag).Trim <> "" Then
                    System.Diagnostics.Process.Start(CStr(lblFilePath.Tag).Trim)
                    Exit Try
                End If
            End If

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf &
                    objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                    objStackFrame.GetMethod.Name

        Finally
            If strEM <> "" Then
                MessageBox.Show(strEM, C_GAMEN_NAME,
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the previous order number when PI_ZengoFl is 0 and to the next one for any other
    ''' value. The result is then loaded and shown.
    ''' </summary>
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)

        Dim strEM As String = ""
        Dim iRet As Integer

        Dim PP_lstDenpyo As New List(Of gtypJyuHd)
        Dim strSql As New System.Text.StringBuilder()
        Dim pDs As DataSet = Nothing
        Dim strJyuNo As String = ""
        Dim strTgtJyuNo As String = ""

        Try
            'カーソルデータ
            strJyuNo = Me.txtJyuNo.Text
            ' With an empty number, "999999999" is used, so "previous" finds the highest number.
            ' "Next" usually reaches the end instead.
            If strJyuNo.Trim = "" Then
                strJyuNo = "999999999"
            End If

            If PI_ZengoFl = 0 Then
                '(1)データの取得（前伝票）
                strSql.Length = 0
                strSql.AppendLine("SELECT ")
                strSql.AppendLine("JYU_NO ")
                strSql.AppendLine("FROM ")
                strSql.AppendLine("D06_JYU_HD ")
                strSql.AppendLine("WHERE ")
                ' Numbers are padded on the left to nine characters, so the string comparison
                ' follows numeric order, for example "      123" < "      124". The DESC sort puts
                ' the nearest lower number in the first row.
                strSql.AppendLine("JYU_NO < '" & Com06.Com06_ForSql(strJyuNo.Trim.PadLeft(9), False) & "' AND ")
                strSql.AppendLine("KAISYA_CD = '" & Com06.Com06_ForSql(FK01.gstrKaiCd, False) & "' ")
                strSql.AppendLine("ORDER BY ")
                strSql.AppendLine("JYU_NO DESC ")
                pDs = New DataSet
                Select Case FK01.gcnnMain.ExecuteAdapter(strSql.ToString, pDs, "")
                    Case Com01Def.Com01Err.Ok
                        'OK
                        strTgtJyuNo = CStr(pDs.Tables(0).Rows(0).Item("JYU_NO"))
                    ' Inv from the query means no row matched. Exit Sub still runs Finally, which
                    ' shows the end-of-list message.
                    Case Com01Def.Com01Err.Inv
                        strEM = "一番前の伝票です。"
                        Exit Sub
                    Case Else
                        strEM = "受注データの読み込みに失敗しました。"
                        Exit Sub
                End Select
            Else
                '(1)データの取得（後伝票）
                strSql.Length = 0
                strSql.AppendLine("SELECT ")
                strSql.AppendLine("JYU_NO ")
                strSql.AppendLine("FROM ")
                strSql.AppendLine("D06_JYU_HD ")
                strSql.AppendLine("WHERE ")
                ' Mirror of the previous-slip query: greater than the current number, sorted
                ' ascending, so the first row is the next one.
                strSql.AppendLine("JYU_NO > '" & Com06.Com06_ForSql(strJyuNo.Trim.PadLeft(9), False) & "' AND ")
                strSql.AppendLine("KAISYA_CD = '" & Com06.Com06_ForSql(FK01.gstrKaiCd, False) & "' ")
                strSql.AppendLine("ORDER BY ")
                strSql.AppendLine("JYU_NO ASC ")
                pDs = New DataSet
                Select Case FK01.gcnnMain.ExecuteAdapter(strSql.ToString, pDs, "")
                    Case Com01Def.Com01Err.Ok
                        'OK
                        strTgtJyuNo = CStr(pDs.Tables(0).Rows(0).Item("JYU_NO"))
                    Case Com01Def.Com01Err.Inv
                        strEM = "一番後の伝票です。"
                        Exit Sub
                    Case Else
                        strEM = "受注データの読み込みに失敗しました。"
                        Exit Sub
                End Select
            End If

            '(3)新規又は編集中なら、警告 (Modeは3)へ)
            Select Case m_Mode
                ' In add or edit modes the user is asked to confirm only while btnF5 is enabled.
                ' Declining leaves the form as it was. Otherwise the mode drops back to the first
                ' stage of edit or delete.
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    If Me.btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？",
                                       C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                                         <> System.Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    m_Mode = MyMode.Edit_1
                Case MyMode.Delete_1, MyMode.Delete_2
                    m_Mode = MyMode.Delete_1
            End Select

            '(4)データ主キー情報のセット
            With g_clsJyu.m_Joken
                .Initialize()
                .JyuNo_Fr = strTgtJyuNo
                .JyuNo_To = strTgtJyuNo
                .OrderBy = "H.DEN_YMD DESC, H.JDATA_NO DESC"
            End With

            '(5)データの取得
            iRet = g_clsJyu.GetDenpyoLst(PP_lstDenpyo, strEM, True)


            Dim iBdSelIdx As Integer

            If iRet = 0 Then
                iBdSelIdx = 0
                ' When several records share the number, the list and index are handed to
                ' ShowSansyoForJyuNo. The record shown is PP_lstDenpyo at iBdSelIdx afterwards.
                If PP_lstDenpyo.Count > 1 Then
                    '１行目以降
                    ShowSansyoForJyuNo(PP_lstDenpyo, iBdSelIdx)
                End If

                With PP_lstDenpyo(iBdSelIdx)
                    Me.txtJyuNo.Text = .JYU_NO


                    Me.txtMitNo.Text = .MIT_NO
                    ' Modified is reset after loading, so values put in by code are not taken as
                    ' user edits.
                    Me.txtMitNo.Modified = False

                    Me.txtTokskCd.Text = .TOKSK_CD
                    Me.txtTokskCd.Modified = False

                    Me.txtTokskNm1.Text = .TOKSK_NM1
                    Me.txtTokskNm2.Text = .TOKSK_NM2
                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                    FK04_GetComboSelectIndex(Me.cboSimeType,
                                             .SIME_TYPE,
                                             True, 0, 0)

                End With
                ' m_Target keeps the loaded record's keys and flags for later steps.
                m_Target.JDATA_NO = PP_lstDenpyo(iBdSelIdx).JDATA_NO
                m_Target.MDATA_NO = PP_lstDenpyo(iBdSelIdx).MDATA_NO
                m_Target.GENKAKE_FL = PP_lstDenpyo(iBdSelIdx).GENKAKE_FL
                m_Target.TAX_PROC_FL = PP_lstDenpyo(iBdSelIdx).TAX_PROC_FL


            Else
                ' On failure the header fields are emptied and m_Target is reset, so no stale slip
                ' stays selected.
                Me.txtJyuNo.Text = ""

                Me.txtMitNo.Text = ""
                Me.txtMitNo.Modified = False

                Me.txtTokskCd.Text = ""
                Me.txtTokskCd.Modified = False

                Me.txtTokskNm1.Text = ""
                Me.txtTokskNm2.Text = ""
                SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)

                FK04_GetComboSelectIndex(Me.cboSimeType, 0, True, 0, 0)

                m_Target.Initialize()

                If iRet <> 15 Then '15:一致なし
                    MessageBox.Show(strEM, C_GAMEN_NAME,
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' Failure messages other than code 15 have already been shown here. strEM is
                ' cleared so Finally does not show them a second time.
                strEM = ""
            End If
            Me.txtJyuNo.Modified = False
            lblJyuNo_Title.Text = "受注No"

            '(6)表示モードセット
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    SubModeEdit_2(MyMode.Edit_2, False)
                Case MyMode.Delete_1, MyMode.Delete_2
                    SubModeEdit_2(MyMode.Delete_2, False)
            End Select

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf _
                  & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackFrame.GetMethod.Name
        Finally
            If strEM <> "" Then
                MessageBox.Show(strEM, C_GAMEN_NAME,
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills the unit-price argument with the current customer's price types, rates and rounding
    ''' flags from g_Toksk. Initialize runs first, so fields not copied keep their defaults. ByRef
    ''' writes the result into the caller's variable.
    ''' </summary>
    Private Sub SetFK08UriTnkArg(ByRef PI_fk08Arg As FK08.gtypFK08UriTnkArg)
        PI_fk08Arg.Initialize()
        PI_fk08Arg.TOKSK_CD = g_Toksk.CD
        PI_fk08Arg.TOKSK_RM = g_Toksk.RM
        PI_fk08Arg.TKA_SYURUI = g_Toksk.TKA_SYURUI
        PI_fk08Arg.TKA_KAKE_RATE = g_Toksk.TKA_KAKE_RATE
        PI_fk08Arg.TKA_SYURUI_RENT = g_Toksk.TKA_SYURUI_RENT
        PI_fk08Arg.TKA_KAKE_RATE_RENT = g_Toksk.TKA_KAKE_RATE_RENT
        PI_fk08Arg.TKA_SYURUI_KIHON = g_Toksk.TKA_SYURUI_KIHON
        PI_fk08Arg.TKA_KAKE_RATE_KIHON = g_Toksk.TKA_KAKE_RATE_KIHON

        PI_fk08Arg.TAX_HSU_FL = g_Toksk.TAX_HSU_FL
        PI_fk08Arg.KNG_HSU_FL = g_Toksk.KNG_HSU_FL

        PI_fk08Arg.TOKHIN_TANKA_KBN = gunyTOKHIN_TANKA_KBN

    End Sub

#Region " バックグラウンドプロセスの呼出 "
    'バックグラウンドプロセスの呼出を行います。

    '各バックグラウンドプロセスの処理完了のイベントハンドラ
    'バックグラウンドプロセスに起動元Ｐｇ内で処理を行う場合は、ここに書きます。
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    ''' <summary>
    ''' Success is an alias with the same value as Ok, so either name matches the same result.
    ''' </summary>
    Private Enum bgKousinResult
        Ok
        Warikomi
        Err
        NoProgress
        Success = Ok
    End Enum

    Private Enum bgKousinType
        Empty
        DataInsert
        DataInsert_with_Syukka
        DataUpdate
        DataUpdate_with_Syukka
        DataDelete
        SyukkaTorikesi
    End Enum

    Private Enum bgKickType
        Empty
        KickKizaiLst
        KickYoteiLst
        Mst_NoWait
        Sokuden
        Mst_Wait
    End Enum

    Private Enum bgKickResult
        Ok
        Err
        Success = Ok
    End Enum

    ''' <summary>
    ''' Per-task record for a background update. Initialize sets both results to Err, so a task that
    ''' never reports counts as failed. FocusRow and FocusCol start at -1 and FocusCtl at Nothing,
    ''' meaning no cell or control to return to.
    ''' </summary>
    Private Structure typBgKousinInfo
        Public TaskType As bgKousinType
        Public MntYmd As String
        Public Result As bgKousinResult
        Public ErrMsg As String
        Public SaiWrnMsg As String
        Public DenNoMsg As String
        Public UriHanDataNo As Integer
        Public ResultSyukka As bgKousinResult
        Public SaiWrnMsgUri As String
        Public bBeginTrans As Boolean
        Public FocusRow As Integer
        Public FocusCol As Integer
        Public FocusCtl As Control

        Public Sub Initialize()
            TaskType = bgKousinType.Empty
            MntYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            DenNoMsg = ""
            UriHanDataNo = 0
            ResultSyukka = bgKousinResult.Err
            SaiWrnMsgUri = ""

            bBeginTrans = False
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure

    ''' <summary>
    ''' Per-task record for starting another program. Both the entry flag and the start flag begin
    ''' False and ErrMsg empty until the task reports.
    ''' </summary>
    Private Structure typBgKickInfo
        Public TaskType As bgKickType
        Public TargetPgId As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String

        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure


#End Region
End Class
