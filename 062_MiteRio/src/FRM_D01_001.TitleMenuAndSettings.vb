' Runs the title menu of this estimate entry form and owns the display and function settings that
' the menu changes. A menu item with a Tag opens another program. An item without a Tag is matched
' on its caption and runs the settings dialog, a font resize, a column-width reset or a move to
' the neighbouring estimate. Settings live in g_Settei as parallel name and value lists:
' ReadUnyo_Settei fills them from stored usage info, and ChangeFromSettei_Hyoji and
' ChangeFromSettei_Kinou apply them and write them back under the same keys. Each method except
' SetFK08UriTnkArg catches its own exceptions and shows one warning from Finally when strErrMsg is
' non-empty.
Option Strict On
Option Explicit On

Imports FKCOM
Imports FKCOM.Util.Def
Imports FKCOM.Db.Def

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "タイトルメニュークリック時の処理"
    '------------------------------------------------------------------------------------------------------------------------------------
    '　機能：タイトルメニュークリック時の処理
    '　引数：O sender：イベント発生したコントロール
    '　　　：I e：
    '　戻値：
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub TitleMenuItem_Click(sender As Object, e As EventArgs)
        Const THIS_METHOD_NAME As String = "TitleMenuItem_Click"

        ' strErrMsg is the single error channel for the method: whatever text it holds when
        ' Finally runs is shown once, whether a called routine set it or the Catch block did.
        Dim strErrMsg As String = ""

        Try
            ' DirectCast throws if the sender is not a ToolStripMenuItem; the Catch below turns
            ' that into the warning box.
            Dim myMenu As System.Windows.Forms.ToolStripMenuItem = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem)

            ' A non-Nothing Tag marks an item that launches another program, and its text is
            ' passed to FK01_OpenPg as the program identifier.
            If myMenu.Tag IsNot Nothing Then
                '画面遷移
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                Call FK01.FK01_OpenPg(CStr(myMenu.Tag))

                ' The one-second sleep keeps the wait cursor showing for at least a second after
                ' FK01_OpenPg returns.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = System.Windows.Forms.Cursors.Default
            Else
                ' Untagged items are matched on their exact caption, accelerator suffix included,
                ' so changing a caption such as "(&U)" without changing the Case text turns that
                ' item into a silent no-op.
                Select Case myMenu.Text
                    Case "得意先債権情報を表示(&U)"
                        Me.Cursor = Cursors.WaitCursor
                        ' myItem starts as a fresh structure for GetSaikenInfo and is not used
                        ' again after the call.
                        Dim myItem As New FK20.typFK20Saiken
                        Call Me.GetSaikenInfo(True, myItem)
                        Threading.Thread.Sleep(1000)
                        Me.Cursor = Cursors.Default
                    Case "伝票設定(&D)"
                        ' Before the dialog changes the layout, the cell editor is hidden and the
                        ' active cell is moved to the delete-check column of the current row.
                        Me.HideEditor(True)

                        spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(fldId.DelChk).Retu)

                        Dim frmD01_005 As New FRM_D01_005
                        ' Settings are applied and written back only when the dialog returns OK;
                        ' on Cancel neither the grid nor the stored usage info is touched here.
                        If frmD01_005.ShowDialog() = DialogResult.OK Then
                            '表示状態をスプレッドに反映
                            Call Me.ChangeFromSettei_Hyoji()

                            ' ChangeFromSettei_Hyoji can make header parent panels visible again,
                            ' so in the three second-stage modes a visible header is shrunk once
                            ' more.
                            If Me.grpHd.Visible = True Then
                                If m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.Delete_2 OrElse m_Mode = MyMode.Edit_2 Then
                                    ' Any text ShrinkHeaderPanel leaves in strErrMsg is shown by
                                    ' Finally, and the next call still runs.
                                    Call ShrinkHeaderPanel(strErrMsg)
                                End If
                            End If

                            '機能状態を反映
                            Call Me.ChangeFromSettei_Kinou()
                        End If
                    Case "フォントサイズ大(&B)"
                        ' The font steps one point from its current size, for example 9 to 10.
                        ' Nothing bounds the step here, so repeated shrinking ends in a size the
                        ' Font constructor rejects, and ChangeFromSettei_FontSize reports that
                        ' error.
                        Call Me.ChangeFromSettei_FontSize(Me.Font.Size + 1.0F)
                    Case "フォントサイズ小(&S)"
                        Call Me.ChangeFromSettei_FontSize(Me.Font.Size - 1.0F)
                    Case "明細列幅クリア(&W)"
                        Call SetspdWidthClear()
                    Case "前伝票(&J)"
                        ' MoveDenpyo takes 0 for the previous estimate and 1 for the next one.
                        Call MoveDenpyo(0)
                    Case "後伝票(&K)"
                        Call MoveDenpyo(1)
                End Select
            End If
        Catch ex As Exception
            ' StackTrace(0) frame 0 is this method, so the message holds the exception text
            ' followed by the declaring type and the method name.
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "表示設定をスプレッドに反映"
    '------------------------------------------------------------------------------------------------------------------------------------
    '　機能：表示設定をスプレッドに反映
    '　引数：
    '　戻値：
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ChangeFromSettei_Hyoji()
        Const THIS_METHOD_NAME As String = "ChangeFromSettei_Hyoji"

        Dim strErrMsg As String = ""

        Try
            Dim myCtrl As System.Windows.Forms.Control '今回対象コントロール

            ' Hyoji_ItemValue is read by the same index as Hyoji_ItemName, so the two lists must
            ' stay the same length and in step.
            With g_Settei
                ' Position i has a fixed meaning in the Select Case below (0 is the address, 17
                ' the check mark), so Hyoji_ItemName must keep that order. Positions above 17
                ' are only saved.
                For i = 0 To .Hyoji_ItemName.Count - 1
                    Dim flag As Boolean = .Hyoji_ItemValue(i)

                    ' myCtrl is reset on each pass so that the parent-panel step below acts only
                    ' for the header cases 0 to 8.
                    myCtrl = Nothing

                    '非表示にするものは非表示構造体が登録されているパネルまでは非表示にしておいて
                    '後でまとめて表示する
                    Select Case i
                        ' Cases 0 to 8 toggle header controls and record one representative
                        ' control whose Parent is the panel that holds the group.
                        Case 0 '住所
                            lblAdr_Title.Visible = flag
                            txtPostNo.Visible = flag
                            txtAdr1.Visible = flag
                            txtAdr2.Visible = flag

                            myCtrl = lblAdr_Title
                        Case 1 '得意先貴社担当
                            lblTokskTno_Title.Visible = flag
                            txtTokskTno.Visible = flag

                            myCtrl = lblTokskTno_Title
                        Case 2 '御担当
                            lblGotantou_Title.Visible = flag
                            lblGotantou_Sama.Visible = flag
                            txtGotantou.Visible = flag

                            myCtrl = lblGotantou_Title
                        Case 3 '件名
                            lblKenmei_Title.Visible = flag
                            txtKenmei.Visible = flag

                            myCtrl = lblKenmei_Title
                        Case 4 '摘要欄
                            lblTekiyou_Title.Visible = flag
                            txtTekiCd.Visible = flag
                            txtTekiNm.Visible = flag

                            myCtrl = lblTekiyou_Title
                        Case 5 'メモボタン
                            btnMemo.Visible = flag
                            lblMemo.Visible = flag

                            myCtrl = btnMemo
                        Case 6 '取引
                            lblTorihiki_Title.Visible = flag
                            txtTorihikiCd.Visible = flag
                            txtTorihikiNm.Visible = flag

                            myCtrl = lblTorihiki_Title
                        Case 7 '有効期限
                            lblYukoKigen_Title.Visible = flag
                            txtYukoKigenCd.Visible = flag
                            txtYukoKigenNm.Visible = flag

                            myCtrl = lblYukoKigen_Title
                        Case 8 '納入期限
                            lblNounyuKigen_Title.Visible = flag
                            txtNounyuKigenCd.Visible = flag
                            txtNounyuKigenNm.Visible = flag

                            myCtrl = lblNounyuKigen_Title

                        ' Here only the header caption is hidden by painting it Transparent; the
                        ' column keeps its width and data. Cases 13 and 16 work the same way.
                        Case 9 '返却予定日
                            Dim myColInfo As SpdComm2.gtypSpdFldInfo = m_SpdInfo.Fld(fldId.HENK_YMD)
                            spd1_Main.ColumnHeader.Cells(myColInfo.Dan, myColInfo.Retu).ForeColor = If(flag = True, Color.Black, Color.Transparent)
                        Case 10 '配達区分
                            ' Cases 10, 11, 12, 14, 15 and 17 hide or show the whole detail column
                            ' rather than just its caption.
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Retu).Visible = flag
                        Case 11 '月数
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.TUKISU).Retu).Visible = flag
                        Case 12 '保証日数
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu).Visible = flag
                        Case 13 '原価
                            ' The cost setting covers four columns at once: cost unit price, cost,
                            ' basic cost unit price and basic cost.
                            Dim lstColInfo As New List(Of SpdComm2.gtypSpdFldInfo)
                            lstColInfo.Add(m_SpdInfo.Fld(fldId.GENTANKA))
                            lstColInfo.Add(m_SpdInfo.Fld(fldId.GENKA))
                            lstColInfo.Add(m_SpdInfo.Fld(fldId.KIHON_GENTANKA))
                            lstColInfo.Add(m_SpdInfo.Fld(fldId.KIHON_GENKA))
                            For j = 0 To lstColInfo.Count - 1
                                Dim myColInfo As SpdComm2.gtypSpdFldInfo = lstColInfo(j)
                                spd1_Main.ColumnHeader.Cells(myColInfo.Dan, myColInfo.Retu).ForeColor = If(flag = True, Color.Black, Color.Transparent)
                            Next
                            If flag = True Then
                            End If
                        Case 14 '基本料単価
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu).Visible = flag
                        Case 15 '基本料金額
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.KIHON_KIN).Retu).Visible = flag
                        Case 16 '仕入先
                            Dim myColInfo As SpdComm2.gtypSpdFldInfo = m_SpdInfo.Fld(fldId.SIRSK_RM)
                            spd1_Main.ColumnHeader.Cells(myColInfo.Dan, myColInfo.Retu).ForeColor = If(flag = True, Color.Black, Color.Transparent)
                        Case 17 'チェック
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.CHECK_MK).Retu).Visible = flag
                    End Select

                    ' A true flag forces the parent container visible. This method never hides the
                    ' parent, so a panel stays visible even when every item in it is switched off.
                    If myCtrl IsNot Nothing Then
                        If flag = True Then
                            myCtrl.Parent.Visible = True
                        End If
                    End If

                    ' The key is the item name and the value is "1" or "0". The owner code follows
                    ' the same rule as ReadUnyo_Settei: the signed-in staff code when per-staff
                    ' settings are allowed, otherwise the shared code "9999".
                    Dim strKey As String = .Hyoji_ItemName(i)
                    If gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari Then
                        Call FK01.FK01_WriteUnyoInfo("D01", gstrInpMan, strKey, If(flag = True, "1", "0"), "", True, True, "", "", "", "")
                    Else
                        Call FK01.FK01_WriteUnyoInfo("D01", "9999", strKey, If(flag = True, "1", "0"), "", True, True, "", "", "", "")
                    End If
                Next

                ' Stepping by DanSuu refreshes each record once, because one record spans DanSuu
                ' physical rows; with DanSuu 2 the calls use rows 0, 2, 4 and so on.
                For i = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                    Call SpdSetCellState_OneLine(i)
                Next
            End With

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "機能設定をスプレッドに反映"
    '------------------------------------------------------------------------------------------------------------------------------------
    '　機能：機能設定をスプレッドに反映
    '　引数：
    '　戻値：
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ChangeFromSettei_Kinou()
        Const THIS_METHOD_NAME As String = "ChangeFromSettei_Kinou"

        Dim strErrMsg As String = ""

        Try

            With g_Settei
                ' Function settings are always saved under gstrInpMan, even when display settings
                ' are shared, which matches the second read in ReadUnyo_Settei.
                For i = 0 To .Kinou_ItemName.Count - 1
                    Dim flag As Boolean = .Kinou_ItemValue(i)
                    Dim strKey As String = .Kinou_ItemName(i)
                    Call FK01.FK01_WriteUnyoInfo("D01", gstrInpMan, strKey, If(flag = True, "1", "0"), "", True, True, "", "", "", "")
                Next
            End With

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "フォントサイズ変更"
    '------------------------------------------------------------------------------------------------------------------------------------
    '　機能：フォントサイズ変更
    '　引数：
    '　戻値：
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)
        Const THIS_METHOD_NAME As String = "ChangeFromSettei_FontSize"

        Dim strErrMsg As String = ""

        Try
            ' The editor is hidden and the active cell moved before the font change, as in the
            ' settings-dialog path.
            Call Me.HideEditor(True)

            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(fldId.DelChk).Retu)

            ' Only the size changes and the font family is kept; child controls that do not set
            ' their own Font inherit the new form font.
            Me.Font = New Font(Me.Font.Name, PI_fontSize)

            ' The size is stored as text under the key FormFontSize, and ReadUnyo_Settei turns it
            ' back with CSng into FromFontSize.
            Call FK01.FK01_WriteUnyoInfo("D01", gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True, True, "", "", "", "")

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "スプレッド列幅をクリア(保存されてる列幅をクリアして初期値に戻す)"
    '------------------------------------------------------------------------------------------------------------------------------------
    '　機能：スプレッド列幅をクリア
    '　引数：
    '　戻値：
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub SetspdWidthClear()
        Const THIS_METHOD_NAME As String = "SetspdWidthClear"

        Dim strErrMsg As String = ""

        Try
            ' The user is told before the reset that the default widths appear only after the
            ' entry screen is closed and reopened.
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbNewLine & "一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            m_saveSpdWidth = False
            ' The spdWidth entry in the program ini section named after this form is blanked, and
            ' m_saveSpdWidth is cleared in the step before.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", "")
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "表示・機能構造体-読み込み"
    '------------------------------------------------------------------------------------------------------------------------------------
    '　機能：表示・機能構造体-読み込み
    '　引数：
    '　戻値：
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ReadUnyo_Settei()
        Const THIS_METHOD_NAME As String = "ReadUnyo_Settei"

        Dim strErrMsg As String = ""
        ' The same list is filled by both reads below.
        Dim strUnyoInf As New List(Of FK01.gtypUnyoInfo)

        Try
            With g_Settei
                'まず表示設定を読み込む
                If gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari Then
                    '担当者毎に設定を保存する
                    Call FK01.FK01_GetUnyoInfo("D01", gstrInpMan, "", strUnyoInf, strErrMsg)
                Else
                    '共通設定として保存する
                    Call FK01.FK01_GetUnyoInfo("D01", "9999", "", strUnyoInf, strErrMsg)
                End If
                ' Keys are matched exactly and only the first matching name takes the value.
                ' Stored keys with no matching name are ignored, and any stored value other than
                ' "1" reads as False.
                For i = 0 To strUnyoInf.Count - 1
                    Dim getKey As String = strUnyoInf(i).UNYO_KEY
                    Dim getValue As Boolean = (strUnyoInf(i).UNYO_VAL = "1")
                    For j = 0 To .Hyoji_ItemName.Count - 1
                        If getKey = .Hyoji_ItemName(j) Then
                            .Hyoji_ItemValue(j) = getValue
                            Exit For
                        End If
                    Next
                Next

                'つぎに機能設定を読み込む
                Call FK01.FK01_GetUnyoInfo("D01", gstrInpMan, "", strUnyoInf, strErrMsg)
                For i = 0 To strUnyoInf.Count - 1
                    Dim getKey As String = strUnyoInf(i).UNYO_KEY
                    Dim getValue As Boolean = (strUnyoInf(i).UNYO_VAL = "1")
                    ' FormFontSize holds a number rather than "1" or "0", so it is taken out
                    ' before the name lookup. CSng throws on non-numeric text, and the Catch
                    ' reports it.
                    If getKey = "FormFontSize" Then
                        .FromFontSize = CSng(strUnyoInf(i).UNYO_VAL)
                    Else
                        For j = 0 To .Kinou_ItemName.Count - 1
                            If getKey = .Kinou_ItemName(j) Then
                                .Kinou_ItemValue(j) = getValue
                                Exit For
                            End If
                        Next
                    End If
                Next
            End With
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                    & stTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "前後伝票へ移動"
    '------------------------------------------------------------------------------------------------------------------------------------
    '　機能：前後伝票へ移動
    '　引数：PI：0:前伝票
    '　　　：　　1:後伝票
    '　戻値：
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub MoveDenpyo(PI_ZengoFl As Integer)
        Const THIS_METHOD_NAME As String = "MoveDenpyo"

        Dim strErrMsg As String = ""
        Dim intRet As Integer

        Dim lstMitHd As New List(Of CLS_D01_Mit.gtypMitHd)
        Dim strSql As New Text.StringBuilder
        Dim dstRead As DataSet = Nothing

        Dim strSrcMitNo As String = ""
        Dim strMitNo As String = ""

        Try
            '現在の伝票は記憶しとく
            strSrcMitNo = Me.txtMitNo.Text
            ' A blank number becomes "999999999", so "previous" finds the highest estimate number
            ' and "next" finds none.
            If strSrcMitNo.Trim = "" Then
                strSrcMitNo = "999999999"
            End If

            '移動する伝票を検索
            If PI_ZengoFl = 0 Then
                '前伝票
                strSql.Length = 0
                strSql.AppendLine("SELECT ")
                strSql.AppendLine("MIT_NO ")
                strSql.AppendLine("FROM ")
                strSql.AppendLine("D01_MIT_HD ")
                strSql.AppendLine("WHERE ")
                ' MIT_NO is compared as a string, so the number is space-padded on the left to
                ' nine characters. For example "45" becomes "       45", which sorts before "
                ' 123" because a space sorts before any digit.
                strSql.AppendLine("MIT_NO < '" & Com06.Com06_ForSql(strSrcMitNo.Trim.PadLeft(9), False) & "' AND ")
                strSql.AppendLine("KAISYA_CD = '" & Com06.Com06_ForSql(gstrKaiCd, False) & "' ")
                strSql.AppendLine("ORDER BY ")
                ' Descending order makes the first row the nearest lower number; the next-estimate
                ' branch uses ascending order for the nearest higher one.
                strSql.AppendLine("MIT_NO DESC ")

                dstRead = New DataSet
                ' Only the first returned row is used. An Inv result is reported as already being
                ' at the first estimate, and any other result as a read failure.
                Select Case gcnnMain.ExecuteAdapter(strSql.ToString, dstRead, "")
                    Case Com01Def.Com01Err.Ok
                        strMitNo = CStr(dstRead.Tables(0).Rows(0).Item("MIT_NO"))
                    Case Com01Def.Com01Err.Inv
                        strErrMsg = "一番前の伝票です。"
                        ' Exit Try jumps straight to Finally, which shows the message set on the
                        ' previous line.
                        Exit Try
                    Case Else
                        strErrMsg = "見積データの読み込みに失敗しました。"
                        Exit Try
                End Select
            Else
                '後伝票
                strSql.Length = 0
                strSql.AppendLine("SELECT ")
                strSql.AppendLine("MIT_NO ")
                strSql.AppendLine("FROM ")
                strSql.AppendLine("D01_MIT_HD ")
                strSql.AppendLine("WHERE ")
                strSql.AppendLine("MIT_NO > '" & Com06.Com06_ForSql(strSrcMitNo.Trim.PadLeft(9), False) & "' AND ")
                strSql.AppendLine("KAISYA_CD = '" & Com06.Com06_ForSql(gstrKaiCd, False) & "' ")
                strSql.AppendLine("ORDER BY ")
                strSql.AppendLine("MIT_NO ASC ")

                dstRead = New DataSet
                Select Case gcnnMain.ExecuteAdapter(strSql.ToString, dstRead, "")
                    Case Com01Def.Com01Err.Ok
                        strMitNo = CStr(dstRead.Tables(0).Rows(0).Item("MIT_NO"))
                    Case Com01Def.Com01Err.Inv
                        strErrMsg = "一番後の伝票です。"
                        Exit Try
                    Case Else
                        strErrMsg = "見積データの読み込みに失敗しました。"
                        Exit Try
                End Select
            End If

            ' In add or edit modes with F5 enabled, the user must confirm discarding the input
            ' first. Edit modes then fall back to Edit_1 and delete modes to Delete_1; any other
            ' mode is left unchanged.
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    If Me.btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            ' Declining leaves strErrMsg empty, so the method ends with no message
                            ' and no screen change.
                            Exit Try
                        End If
                    End If
                    m_Mode = MyMode.Edit_1
                Case MyMode.Delete_1, MyMode.Delete_2
                    m_Mode = MyMode.Delete_1
            End Select

            '---データ読み込み---------->>>
            '検索条件をセット
            With m_clsMit.m_Joken
                ' Setting both bounds to the same number returns only the headers for that
                ' estimate. Several rows are possible, ordered newest DEN_YMD and MDATA_NO first.
                .Initialize()
                .MitNo_Fr = strMitNo
                .MitNo_To = strMitNo
                .OrderBy = "D01.DEN_YMD DESC, D01.MDATA_NO DESC"
            End With
            intRet = m_clsMit.GetDenpyoLst(lstMitHd, strErrMsg, True)
            If intRet = 0 Then
                Dim idx As Integer = 0
                ' With one row, idx stays 0. With several rows, ShowSansyoForMitNo is handed the
                ' list and idx to choose which row is loaded.
                If lstMitHd.Count > 1 Then
                    Call Me.ShowSansyoForMitNo(lstMitHd, idx)
                End If
                Dim myMit As CLS_D01_Mit.gtypMitHd = lstMitHd(idx)
                With myMit
                    Me.txtMitNo.Text = .MIT_NO
                    Me.lblJyuRelayFl.Visible = .JYU_RELAY_FL = genmJyuRelayFl.Ari
                    Me.txtTokskCd.Text = .TOKSK_CD
                    ' Modified is cleared so the customer code just loaded does not count as a
                    ' user edit.
                    Me.txtTokskCd.Modified = False
                    Me.txtTokskNm1.Text = .TOKSK_NM1
                    Me.txtTokskNm2.Text = .TOKSK_NM2

                    Me.SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                End With

                '読み込んだデータをm_Targetに控える
                myMit = Nothing
                ' m_Target keeps the data number, tax processing flag and state of the chosen
                ' header.
                With m_Target
                    .MDATA_NO = lstMitHd(idx).MDATA_NO
                    .TAX_PROC_FL = lstMitHd(idx).TAX_PROC_FL
                    .MIT_STATE = lstMitHd(idx).MIT_STATE
                End With
            Else
                ' On failure the header fields are cleared and the tax processing flag goes back
                ' to SeiqSoto.
                Me.txtMitNo.Text = ""
                Me.lblJyuRelayFl.Visible = False
                Me.txtTokskCd.Text = ""
                Me.txtTokskCd.Modified = False
                Me.txtTokskNm1.Text = ""
                Me.txtTokskNm2.Text = ""
                Me.SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)

                m_Target.Initialize()
                ' A result of 15 clears the screen without a message. Other failures are shown
                ' here, and strErrMsg is then emptied so Finally does not show them again.
                If intRet <> 15 Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    strErrMsg = ""
                End If
            End If
            Me.txtMitNo.Modified = False
            Me.lblMitNo_Title.Text = "見積No"
            '<<<----------データ読み込み---

            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    Call SubModeEdit_2(MyMode.Edit_2, False)
                Case MyMode.Delete_1, MyMode.Delete_2
                    Call SubModeEdit_2(MyMode.Delete_2, False)
            End Select

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                & stTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "得意先問合せへ渡すようの構造体を作成"
    '------------------------------------------------------------------------------------------------------------------------------------
    '　機能：得意先問合せへ渡すようの構造体を作成
    '　引数：
    '　戻値：
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub SetFK08UriTnkArg(ByRef PI_fk08Arg As FK08.gtypFK08UriTnkArg)
        ' The parameter is ByRef, so the caller's structure is reset and then filled from the
        ' current customer in m_Toksk.
        PI_fk08Arg.Initialize()
        PI_fk08Arg.TOKSK_CD = m_Toksk.CD
        PI_fk08Arg.TOKSK_RM = m_Toksk.RM
        PI_fk08Arg.TKA_SYURUI = CType(m_Toksk.TKA_SYURUI, genmTokskTkaSyurui)
        PI_fk08Arg.TKA_KAKE_RATE = CInt(m_Toksk.TKA_KAKE_RATE)
        PI_fk08Arg.TKA_SYURUI_RENT = CType(m_Toksk.TKA_SYURUI_RENT, genmTokskTkaSyurui)
        PI_fk08Arg.TKA_KAKE_RATE_RENT = CInt(m_Toksk.TKA_KAKE_RATE_RENT)
        PI_fk08Arg.TKA_SYURUI_KIHON = CType(m_Toksk.TKA_SYURUI_KIHON, genmTokskTkaSyurui)
        PI_fk08Arg.TKA_KAKE_RATE_KIHON = CInt(m_Toksk.TKA_KAKE_RATE_KIHON)
        PI_fk08Arg.TAX_HSU_FL = CType(m_Toksk.TAX_HSU_FL, genmTaxHsuFl)
        PI_fk08Arg.KNG_HSU_FL = CType(m_Toksk.KNG_HSU_FL, genmKngHsuFl)
        ' Unlike the other fields, this one comes from the global gunyTOKHIN_TANKA_KBN setting and
        ' not from the customer.
        PI_fk08Arg.TOKHIN_TANKA_KBN = CType(gunyTOKHIN_TANKA_KBN, genmTokhinTankaKbn)
    End Sub
#End Region

End Class
