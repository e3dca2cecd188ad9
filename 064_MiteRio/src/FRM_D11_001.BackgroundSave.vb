' Saves, updates or deletes a sales slip on a BackgroundWorker and then finishes the screen on the
' UI thread. It also checks stock and rebuilds lump-tax rows before a save. bgwKousin_DoWork picks
' the m_clsUri call from m_BgKousin.TaskType and stores the outcome in m_BgKousin. The completion
' handler raises AfterBgwKousin, which shows messages, may start immediate delivery and ends in
' SubAfterKousinBtn. A second worker, bgwKick_WithWait, either polls C14_ACTIVE_PG until this
' terminal's program row appears or runs an external executable and waits for it. Errors from both
' paths collect in m_BgKick_WithWait.ErrMsg, and SubAfterKousinBtn shows them after it has reset
' the mode and focus.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlTypes

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "クラス変数"

    '『新規登録』 新規登録処理モード
    '『編集』    変更処理モード
    '『削除』    削除処理モード
    '『参照』    参照モード

    '伝票複写新規登録モード

    '「伝票表示パン」を自動表示するかどうか

    '数量をスレッド更新した後に即時伝票納品起動するか否か

    'バックグラウンドプロセス起動の場合

    '売上日・入荷日、戻り伝票の売上日・入荷日

#End Region

#Region "Windows フォーム デザイナで必要です。"

#End Region

    ''' <summary>在庫チェック（単品登録時の更新処理のうち、数量の更新後に処理が必要）</summary>
    ''' <param name="PI_Bd">明細情報</param>
    ''' <param name="PO_ErrMsg">Out:エラーメッセージ</param>
    ''' <returns>0:正常 、0以外:異常</returns>
    ''' <remarks></remarks>
    Private Function ZaikoCheck(ByRef PI_Bd As CLS_D11_Uri.gtypUriBd, ByRef PO_ErrMsg As String) As Integer

        '返却値
        Dim lngRtn As Integer = -255

        Try

            ' Return codes: 0 passes, 100 means below minimum stock, 200 means above maximum
            ' stock, 300 means stock would go negative, and a negative value is a failure. The
            ' warning codes come with a ready-made message in PO_ErrMsg.
            PO_ErrMsg = ""

            Dim i As Integer

            'エラーメッセージ
            Dim strErrMsg As String

            '重複チェック
            For i = 1 To m_ZaikoChecked.Length - 1
                ' The scan starts at index 1, so slot 0 is never compared. A match on warehouse
                ' and item, plus KANRI_NO when KIKAKU is set, returns 0 at once, so a combination
                ' already recorded is not checked again.
                If PI_Bd.KIKAKU = "" Then
                    '管理Noなしの品目の場合
                    If m_ZaikoChecked(i).SOUKO_CD = PI_Bd.SOUKO_CD AndAlso _
                        m_ZaikoChecked(i).HIN_CD = PI_Bd.HIN_CD Then
                        '前回と同じ場合
                        lngRtn = 0
                        Return lngRtn
                    End If
                Else
                    '管理Noありの品目の場合
                    If m_ZaikoChecked(i).SOUKO_CD = PI_Bd.SOUKO_CD AndAlso _
                        m_ZaikoChecked(i).HIN_CD = PI_Bd.HIN_CD AndAlso _
                        m_ZaikoChecked(i).KANRI_NO = PI_Bd.KIKAKU Then
                        '前回と同じ場合
                        lngRtn = 0
                        Return lngRtn
                    End If
                End If
            Next i

            ' Appending at index Length grows the array by one. m_ZaikoChecked must already be an
            ' array, because Length on Nothing throws into the Catch. The combination is recorded
            ' before the stock test below, so a later call for the same item returns 0 even if
            ' this call reports a shortfall.
            i = m_ZaikoChecked.Length
            ReDim Preserve m_ZaikoChecked(i)
            With m_ZaikoChecked(i)
                .SOUKO_CD = PI_Bd.SOUKO_CD
                .SOUKO_RM = PI_Bd.SOUKO_RM
                .HIN_CD = PI_Bd.HIN_CD
                .KANRI_NO = PI_Bd.KIKAKU
            End With

            If PI_Bd.KIKAKU = "" Then
                '管理Noなしの品目の場合

                '最新貸出可能数量を取得する
                Dim stPZaiko As typGenZaiko

                ' For items without a management number, the available quantity is computed as of
                ' m_KjnDate.ZaikoKjnYmd. A result of -255 is passed up as a failure, while any
                ' other nonzero code means no stock record and counts as passing with 0.
                lngRtn = CalcGenZaiko(PI_Bd.SOUKO_CD, PI_Bd.HIN_CD, m_KjnDate.ZaikoKjnYmd, stPZaiko, PO_ErrMsg)
                If lngRtn = -255 Then
                    Return lngRtn
                ElseIf lngRtn <> 0 Then
                    '該当するデータがない
                    lngRtn = 0
                    Return lngRtn
                End If

                strErrMsg = Format(stPZaiko.JituSur, FK01.gstrFmtSurSyosuDisp)

                ' The minimum is tested before the maximum. For example, SaiteiZai 10 with JituSur
                ' 8 returns 100. Only when the minimum holds is SaidaiZai tested, and a SaidaiZai
                ' of 0 means no upper limit, so JituSur 500 with SaidaiZai 0 passes.
                If stPZaiko.SaiteiZai > stPZaiko.JituSur Then
                    '最低在庫割れ

                    lngRtn = 100
                    PO_ErrMsg = "倉庫＝ " & PI_Bd.SOUKO_RM & " 、商品コード＝ " & PI_Bd.HIN_CD & " の商品の最新貸出可能数量が、" & vbCrLf & _
                        "最低在庫を割り込んでいます。" & vbCrLf & _
                        "（最新貸出可能数量＝ " & strErrMsg & " ）"
                    Return lngRtn

                ElseIf stPZaiko.SaidaiZai <> 0 Then
                    ' For example, SaidaiZai 50 with JituSur 60 returns 200, and the message shows
                    ' 60 in the quantity display format.
                    If stPZaiko.JituSur > stPZaiko.SaidaiZai Then
                        '最大在庫破り

                        lngRtn = 200
                        PO_ErrMsg = "倉庫＝ " & PI_Bd.SOUKO_RM & " 、商品コード＝ " & PI_Bd.HIN_CD & " の商品の最新貸出可能数量が、" & vbCrLf & _
                       "最大在庫を超過しています。" & vbCrLf & _
                       "（最新貸出可能数量＝ " & strErrMsg & " ）"
                        Return lngRtn

                    End If
                End If

            Else
                '管理Noありの品目の場合

                '在庫類計を取得
                Dim stZaiko As New FK11.gtypFK11RuikeiSum
                stZaiko.Initialize()

                ' Items with a management number read accumulated totals for warehouse, item and
                ' KIKAKU, with this slip's DATA_NO passed in. Only a negative result aborts, so a
                ' positive code falls through to the quantity test.
                lngRtn = FK11.GetRuikeiSum(PI_Bd.SOUKO_CD, PI_Bd.HIN_CD, PI_Bd.KIKAKU, m_KjnDate.ZaikoKjnYmd, stZaiko, PO_ErrMsg, "5", m_UriNew.DATA_NO, True, False)

                If lngRtn < 0 Then
                    Return lngRtn
                End If

                '画面入力値反映
                stZaiko.SUR -= PI_Bd.SUR

                ' The row quantity has just been subtracted from the total. For example, a total
                ' SUR of 5 and a row SUR of 7 give -2, which returns 300, while a row SUR of 5
                ' gives 0 and passes.
                If stZaiko.SUR < 0 Then
                    lngRtn = 300
                    PO_ErrMsg = "倉庫＝ " & PI_Bd.SOUKO_RM & " 、商品コード＝ " & PI_Bd.HIN_CD & " 、" & FK01.gstrKIKAKU_TITLE & "＝ " & PI_Bd.KIKAKU & " の在庫がマイナスになります"
                    Return lngRtn

                End If

            End If

            lngRtn = 0

        Catch ue As Exception

            ' The error text is the exception message followed by the declaring type and the
            ' method name from the current stack frame. The same pattern is used by every Catch in
            ' this class.
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ue.Message + vbCrLf + vbCrLf + (currentMethod.GetMethod().ReflectedType.ToString() + (vbCrLf + currentMethod.GetMethod().Name))

        End Try
        Return lngRtn

    End Function

    ''' <summary>
    ''' Prepares m_UriNew for the lump-tax update path. Header fields are refreshed from the form
    ''' and the login user. Each body row is paired with its loaded row in m_UriOld by MEI_SEQ.
    ''' Returns 0 on success, or -255 with PO_ErrMsg set.
    ''' </summary>
    Private Function UpdateUriNewStruct_IkkatuZei(ByRef PO_ErrMsg As String) As Integer

        '返却値
        Dim intRtn As Integer = -255

        Dim stBdNow As New CLS_D11_Uri.gtypUriBd
        Dim stBdOld As New CLS_D11_Uri.gtypUriBd
        Dim blnOldFind As Boolean = False

        Try

            PO_ErrMsg = ""

            '■ヘッダ～

            With m_UriNew

                '備考
                .GENBA_NM1 = txtGenbaNm1.Text
                .GENBA_NM2 = txtGenbaNm2.Text


                '担当者・入力端末
                .INPMAN = FK01.gstrInpMan

                ' When red/black slips are in use and the loaded slip is already marked
                ' transferred, the flag becomes Henko so the slip is transferred again. Otherwise
                ' the loaded flag is carried over unchanged.
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari AndAlso _
                    m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                    '赤黒伝票を採用していて、これから反映する売上伝票が『てんそうしみ』の場合 

                    '→『てんそうへんこう』にして、後に再転送する

                    .TENSO_FL = FKDef.genmTensoFl.Henko

                Else

                    .TENSO_FL = m_UriOld.TENSO_FL

                End If

                .KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

            End With

            '■ボディー～

            With m_UriNew

                'ボディー分ループする
                For intRow As Integer = 0 To .Bd.Count - 1

                    stBdNow.Initialize()
                    stBdOld.Initialize()
                    blnOldFind = False

                    stBdNow = .Bd(intRow)

                    ' Linear search by MEI_SEQ, and the first matching loaded row is used.
                    For intPointer As Integer = 0 To m_UriOld.Bd.Count - 1
                        If stBdNow.MEI_SEQ = m_UriOld.Bd(intPointer).MEI_SEQ Then

                            stBdOld = m_UriOld.Bd(intPointer)
                            blnOldFind = True
                            Exit For

                        End If
                    Next intPointer

                    ' A row with no loaded counterpart stops the method with -255, and the rows
                    ' before it have already been written back. For a matched row, the tax moves
                    ' by the change in the lump-tax figure: old ZEI 1000, old IKKATUZEI 1000 and
                    ' new IKKATUZEI 1080 give ZEI 1080.
                    If blnOldFind = False Then
                        PO_ErrMsg = "読込時のボディデータの取得に失敗しました。(一括税)"

                        Return intRtn
                    End If

                    '税
                    '一括で入力されていた消費税を入力税額分端数処理方法で掛け率計算した後、加減します
                    stBdNow.ZEI = stBdOld.ZEI + (stBdNow.IKKATUZEI - stBdOld.IKKATUZEI)

                    '担当者・入力端末
                    stBdNow.INPMAN = FK01.gstrInpMan

                    '更新カウントをリセット（ロックチェックがされず更新されてしまうため）
                    stBdNow.CNTER = -1

                    ' CNTER -1 and the Upd instruction are set on every row, and the row is then
                    ' stored back at the same index of m_UriNew.Bd.
                    stBdNow.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                    .Bd.Item(intRow) = stBdNow

                Next intRow

            End With

            intRtn = 0

        Catch ue As Exception

            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ue.Message + vbCrLf + vbCrLf + (currentMethod.GetMethod().ReflectedType.ToString() + (vbCrLf + currentMethod.GetMethod().Name))

        End Try
        Return intRtn

    End Function

    ''' <summary>
    ''' Runs on the worker thread and passes its outcome through m_BgKousin, not e.Result. Every
    ''' branch maps the return code the same way: -150 or -100 become Warikomi, any other nonzero
    ''' value becomes Err, and 0 becomes Ok. A TaskType matching no Case leaves Result as it was.
    ''' </summary>
    Private Sub bgwKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        Dim lngRtn As Integer


        Select Case m_BgKousin.TaskType

            Case bgKousinType.DataInsert

                ' Insert writes m_UriNew. In this method only the insert call receives SaiWrnMsg,
                ' which AfterBgwKousin shows as a warning whatever the result.
                lngRtn = m_clsUri.InsertOneDenpyo( _
                    m_UriNew, _
                    m_BgKousin.MntYmd, _
                    True, _
                    m_BgKousin.ErrMsg, _
                    m_BgKousin.SaiWrnMsg, _
                   True, _
                    True, _
                    0, _
                    True _
                     )

                If lngRtn = -150 OrElse _
                    lngRtn = -100 Then
                    '在庫数量オーバーあり

                    m_BgKousin.Result = bgKousinResult.Warikomi
                    Exit Sub

                ElseIf lngRtn <> 0 Then

                    m_BgKousin.Result = bgKousinResult.Err
                    Exit Sub
                Else

                    m_BgKousin.Result = bgKousinResult.Ok

                    ' The registered slip-number text is built only when setting item 1 is on. An
                    ' empty DenNoMsg suppresses that dialog in AfterBgwKousin.
                    If MDL_Main.g_Settei.Kinou_ItemValue(1) = True Then
                        m_BgKousin.DenNoMsg = "売上伝票No[" & m_UriNew.DEN_NO & "]で登録しました。"
                    Else
                        m_BgKousin.DenNoMsg = ""
                    End If

                    Exit Sub
                End If


            Case bgKousinType.DataUpdate

                ' Update sends the edited m_UriNew together with the loaded slip's KEIJO_FL and
                ' SIME_YMD.
                lngRtn = m_clsUri.UpdateOneDenpyo( _
                    m_UriNew, _
                    m_BgKousin.MntYmd, _
                    True, _
                    m_UriOld.KEIJO_FL, _
                    m_UriOld.SIME_YMD, _
                    m_BgKousin.ErrMsg, _
                     True, _
                    True, _
                    True _
                    )

                If lngRtn = -150 OrElse _
                    lngRtn = -100 Then
                    '在庫数量オーバーあり

                    m_BgKousin.Result = bgKousinResult.Warikomi
                    Exit Sub

                ElseIf lngRtn <> 0 Then

                    m_BgKousin.Result = bgKousinResult.Err
                    Exit Sub
                Else

                    m_BgKousin.Result = bgKousinResult.Ok

                    Exit Sub
                End If


            Case bgKousinType.DataUpdate_IkkatuZei

                ' The lump-tax update expects m_UriNew rows prepared by
                ' UpdateUriNewStruct_IkkatuZei, whose ZEI has been shifted by the IKKATUZEI
                ' difference.
                lngRtn = m_clsUri.UpdateOneDenpyo_IkkatuZei( _
                    m_UriNew, _
                    m_BgKousin.MntYmd, _
                    True, _
                    m_BgKousin.ErrMsg, _
                     True _
                    )

                If lngRtn = -150 OrElse _
                    lngRtn = -100 Then
                    '在庫数量オーバーあり

                    m_BgKousin.Result = bgKousinResult.Warikomi
                    Exit Sub

                ElseIf lngRtn <> 0 Then

                    m_BgKousin.Result = bgKousinResult.Err
                    Exit Sub
                Else

                    m_BgKousin.Result = bgKousinResult.Ok

                    Exit Sub
                End If

            Case bgKousinType.DataDelete

                ' Both delete task types pass m_UriOld, the slip as loaded, and not the edited
                ' m_UriNew.
                lngRtn = m_clsUri.DeleteOneDenpyo( _
                    m_UriOld, _
                    m_BgKousin.MntYmd, _
                    True, _
                    m_BgKousin.ErrMsg, _
                    True, _
                    True _
                    )

                If lngRtn = -150 OrElse _
                    lngRtn = -100 Then
                    '在庫数量オーバーあり

                    m_BgKousin.Result = bgKousinResult.Warikomi
                    Exit Sub

                ElseIf lngRtn <> 0 Then
                    m_BgKousin.Result = bgKousinResult.Err
                    Exit Sub
                Else

                    m_BgKousin.Result = bgKousinResult.Ok

                    Exit Sub
                End If


            Case bgKousinType.DataDelete_IkkatuZei

                lngRtn = m_clsUri.DeleteOneDenpyo_IkkatuZei( _
                    m_UriOld, _
                    m_BgKousin.MntYmd, _
                    True, _
                    m_BgKousin.ErrMsg, _
                    True _
                    )

                If lngRtn = -150 OrElse _
                    lngRtn = -100 Then
                    '在庫数量オーバーあり

                    m_BgKousin.Result = bgKousinResult.Warikomi
                    Exit Sub

                ElseIf lngRtn <> 0 Then
                    m_BgKousin.Result = bgKousinResult.Err
                    Exit Sub
                Else

                    m_BgKousin.Result = bgKousinResult.Ok

                    Exit Sub
                End If

        End Select

    End Sub

    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs back on the UI thread. The outcome is read from m_BgKousin later, and here control is
    ''' only handed to the AfterBgwKousin event, which FRM_D11_001_AfterBgwKousin handles.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted

        RaiseEvent_AfterBgwKousin()
    End Sub

    Private Sub FRM_D11_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin

        Dim strErrMsg As String = ""
        Dim blnMibunrui_EntryOk As Boolean = False

        Try

            ' The save warning is shown before the result is examined, so it appears even when the
            ' save failed.
            If m_BgKousin.SaiWrnMsg <> "" Then

                MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

            Select Case m_BgKousin.Result

                Case bgKousinResult.Ok

                Case Else

                    ' A failed result with no message gets a generic one and cancels immediate
                    ' delivery. Exit Sub still runs the Finally block, which calls
                    ' SubAfterKousinBtn, and that method shows m_BgKousin.ErrMsg.
                    If m_BgKousin.ErrMsg = "" Then
                        '＊＊＊発生せず＊＊

                        m_bLetSokudenNouhin = False
                        m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"

                    End If

                    Exit Sub

            End Select

            ' Reached only on Ok, so the slip-number message and immediate delivery never follow a
            ' failed save.
            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If m_bLetSokudenNouhin Then

                Sokuden_Nhn_NoWait()

            End If

        Catch ue As Exception

            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ue.Message + vbCrLf + vbCrLf + (currentMethod.GetMethod().ReflectedType.ToString() + (vbCrLf + currentMethod.GetMethod().Name))

        Finally

            ' An exception here is appended to m_BgKick_WithWait.ErrMsg after a blank line instead
            ' of being shown, because SubAfterKousinBtn merges that buffer into its final error
            ' dialog.
            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg += vbCrLf + vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg += strErrMsg
            End If

            ' SubAfterKousinBtn runs on every exit from this handler, including the early Exit Sub
            ' for failures and the exception path.
            If blnMibunrui_EntryOk = False Then

                SubAfterKousinBtn()

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Loops until the target program is no longer shown. A status of 0 ends the loop with a return
    ''' of 0. PG_Hyoji brings that window to the front and asks the user to close it, and OK checks
    ''' again. Cancel, a failed bring-to-front call or any other status returns -255.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer

        '返却値
        Dim lngRtn As Integer = -255

        Dim lngHwnd As IntPtr


        Try

            PO_ErrMsg = ""

            ' The loop has no condition of its own, and it ends only through the Exit Do and
            ' Return statements in the Select.
            Do

                Select Case FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, lngHwnd, PO_ErrMsg)

                    Case 0
                        Exit Do

                    Case genmKidoSts.PG_Hyoji
                        '表示中の場合 リトライ

                        If FK01.FK01_FncToTopGamen(lngHwnd, PO_ErrMsg) < 0 Then

                            Return lngRtn

                        End If

                        If MessageBox.Show( _
                                PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                                PI_SyoriNm _
                                & "をしない場合は「キャンセル」をクリックしてください", _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.OKCancel, _
                                MessageBoxIcon.Warning _
                                 ) = Windows.Forms.DialogResult.Cancel Then

                            Return lngRtn

                        End If

                    Case Else
                        Return lngRtn

                End Select

            Loop

            lngRtn = 0

        Catch ue As Exception

            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ue.Message + vbCrLf + vbCrLf + (currentMethod.GetMethod().ReflectedType.ToString() + (vbCrLf + currentMethod.GetMethod().Name))

        End Try
        Return lngRtn

    End Function

    ''' <summary>
    ''' Queries C14_ACTIVE_PG for a row with this program ID, terminal and company and a nonzero
    ''' HWND. The selected HWND is not returned; only the status is. The result is 0 when the query
    ''' succeeds, 15 when ExecuteAdapter returns Com01Err.Inv (the polling loop treats this as no
    ''' row yet), and -255 for a blank ID or any other failure.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        '返却値
        Dim lngRtn As Integer = -255

        Dim lngSts As Com01Def.Com01Err
        Dim strSQL As String


        Dim ds As DataSet = Nothing


        Try

            PO_ErrMsg = ""

            ' The ID is trimmed first, so an ID of only spaces is rejected as unspecified.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"

                Return lngRtn
            End If

            strSQL = ""

            '起動PGテーブル
            strSQL += "SELECT HWND "
            strSQL += "FROM C14_ACTIVE_PG "
            ' Each value added below has its single quotes doubled so it stays inside its SQL
            ' string literal. The conditions are joined with AND, and the company condition is
            ' last, with no trailing AND.
            strSQL += "WHERE "

            'ハンドルを保持している
            strSQL += " HWND <> 0 AND "


            '===========================
            '引数で指定された条件
            strSQL += " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            '===========================


            '===========================
            '排他条件
            strSQL += " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            '===========================

            '会社条件
            strSQL += " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            '===========================

            ds = New DataSet

            lngSts = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")

            If lngSts <> 0 Then

                If lngSts = Com01Def.Com01Err.Inv Then
                    lngRtn = 15

                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"

                End If

                Return lngRtn

            End If

            lngRtn = 0

        Catch ue As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ue.Message + vbCrLf + vbCrLf + (currentMethod.GetMethod().ReflectedType.ToString() + (vbCrLf + currentMethod.GetMethod().Name))
        Finally

            ' Disposal has its own Try so that an error while disposing cannot replace the return
            ' code set above.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

        Return lngRtn

    End Function

    ''' <summary>
    ''' Worker for two jobs. ID_Get_Mibunrui and Kick poll ReadPgHandle until this terminal's row
    ''' exists. Every other task type starts an external executable and blocks until it exits.
    ''' Errors are appended to m_BgKick_WithWait.ErrMsg in Finally.
    ''' </summary>
    Private Sub bgwKick_WithWait_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork

        'errmsg
        Dim strErrMsg As String = ""

        Try

            Dim strCmdLine As String
            Select Case m_BgKick_WithWait.TaskType

                Case bgKickType.ID_Get_Mibunrui, bgKickType.Kick

                    '起動パラメータセット

                    '返却値を先に設定しておく（まだ起動出来ていない)
                    e.Result = -255

                    '任意の空IDの取得
                    Dim i As Integer

                    ' Polls up to 501 times (i = 0 to 500), calling Sleep(100) before each read.
                    ' e.Result stays -255 only when an error exits the Sub; leaving the loop,
                    ' whether by a 0 or by running out of tries, reaches the line that sets it to
                    ' 0.
                    For i = 0 To 500

                        Sleep(100)

                        Select Case ReadPgHandle(m_BgKick_WithWait.TargetPgId, strErrMsg)

                            ' Code 15 means the row is not registered yet, so polling continues.
                            Case 15
                                '該当なし

                                '空IDを取得できていない
                                Continue For

                            Case 0
                                '正常同字

                                '空IDを取得できた
                                Exit For

                            ' Exit Sub still runs Finally, which appends the ReadPgHandle message
                            ' to the shared buffer.
                            Case Else
                                'エラー

                                Exit Sub

                        End Select

                    Next i

                    e.Result = 0

                Case Else

                    '起動パラメータセット

                    strCmdLine = m_BgKick_WithWait.ExeCmdLine

                    '任意のPGが呼ばれる処理
                    Dim p As Process

                    ' IsKickOk is True only while the started process is running. Once it exits,
                    ' both IsKickOk and IsEntryOk are cleared before AfterBgwKick reads them.
                    p = System.Diagnostics.Process.Start( _
                                    m_BgKick_WithWait.ExeFullPath, _
                                    strCmdLine _
                                    )

                    m_BgKick_WithWait.IsKickOk = True
                    p.WaitForExit()
                    p.Dispose()
                    m_BgKick_WithWait.IsKickOk = False
                    m_BgKick_WithWait.IsEntryOk = False

            End Select

        Catch ue As Exception

            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ue.Message + vbCrLf + vbCrLf + (currentMethod.GetMethod().ReflectedType.ToString() + (vbCrLf + currentMethod.GetMethod().Name))

        Finally

            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg += vbCrLf + vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg += strErrMsg
            End If

        End Try

    End Sub

    Private Sub bgwKick_WithWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged

    End Sub

    Private Sub bgwKick_WithWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted

        Select Case m_BgKick_WithWait.TaskType

            Case bgKickType.ID_Get_Mibunrui, bgKickType.Kick
                Dim strErrMsg As String = ""

                ' For the polling tasks, a nonzero result shows the accumulated buffer, or a
                ' generic message when the buffer is empty. The form is re-enabled in either case,
                ' and SubAfterKousinBtn is not called on this path.
                If CType(e.Result, Integer) <> 0 Then

                    If m_BgKick_WithWait.ErrMsg <> "" Then

                        strErrMsg = m_BgKick_WithWait.ErrMsg

                    Else

                        strErrMsg = "バックグラウンド処理でエラーが発生しました。"

                    End If
                End If

                Me.Enabled = True

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            ' Other task types, which ran an external process, continue in
            ' FRM_D11_001_AfterBgwKick through the AfterBgwKick event.
            Case Else
                RaiseEvent_AfterBgwKick()

        End Select

    End Sub

    Private Sub FRM_D11_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        Dim strErrMsg As String = ""
        Dim blnMibunrui_EntryOk As Boolean = False

        Try

            '新規に登録成功のままで
            'kickが成功していない場合
            If m_BgKick_WithWait.IsEntryOk AndAlso _
                (Not m_BgKick_WithWait.IsKickOk) Then

                m_BgKick_WithWait.IsKickOk = False
                m_BgKick_WithWait.IsEntryOk = False

                'BG用IDを解放して入力不可を解除する

                FK01.FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, strErrMsg)
                If strErrMsg <> "" Then
                    If m_BgKick_WithWait.ErrMsg <> "" Then
                        m_BgKick_WithWait.ErrMsg += vbCrLf + vbCrLf
                    End If
                    m_BgKick_WithWait.ErrMsg += strErrMsg
                    strErrMsg = ""
                End If

            End If

            Select Case m_BgKick_WithWait.TaskType

                Case bgKickType.Normal


            End Select

        Catch ue As Exception

            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ue.Message + vbCrLf + vbCrLf + (currentMethod.GetMethod().ReflectedType.ToString() + (vbCrLf + currentMethod.GetMethod().Name))

        Finally

            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg += vbCrLf + vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg += strErrMsg
            End If

            ' SubAfterKousinBtn runs on every exit from this handler, so the screen is restored
            ' after each external run.
            If blnMibunrui_EntryOk = False Then

                SubAfterKousinBtn()

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Shared wrap-up after a background save or kick. It picks the next mode and focus target from
    ''' m_BgKousin. Its Finally block then restores the form, applies focus, shows the save error
    ''' and the accumulated kick errors, and may reopen the slip box.
    ''' </summary>
    Private Sub SubAfterKousinBtn()

        Dim strErrMsg As String = ""

        Try

            Select Case m_BgKousin.Result

                Case bgKousinResult.Ok, bgKousinResult.Warikomi

                    ' Only a successful insert in copy-add mode offers to delete the source slip.
                    ' Yes loads the source DATA_NO in delete mode and returns early, which skips
                    ' the mode reset below while Finally still runs.
                    If m_BgKousin.TaskType = bgKousinType.DataInsert AndAlso _
                        m_bCopyAddExMode AndAlso _
                        m_BgKousin.Result = bgKousinResult.Ok Then
                        '複写元の伝票削除確認

                        If MessageBox.Show( _
                            "複写元の伝票を削除しますか？" & vbCrLf & vbCrLf & _
                            "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & vbCrLf & _
                            "　しますので、そこで[更新]ボタンを押せば削除されます。）", _
                            C_GAMEN_NAME, _
        MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                            '複写元の伝票を表示（削除モード 1）
                            SubChangeMode(MyMode.Delete_1)

                            '複写元の伝票事前準備
                            m_Target.DATA_NO = MDL_Main.g_CopySetting.Old_DATA_NO


                            '詳細画面へ伝票明細事後処理（CALLEV)
                            SubModeEdit_2(MyMode.Delete_2, True, False)

                            Exit Sub

                        End If

                    End If

                    ' Warikomi results reach this point as well, so the screen also resets after a
                    ' stock-overflow warning. The default date, DATA_NO reset and next number are
                    ' applied only on Ok.
                    Select Case m_BgKousin.TaskType

                        Case bgKousinType.DataInsert

                            SubChangeMode(MyMode.Add_1)

                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                ' The saved slip date becomes the default for the next slip.
                                ' DATA_NO 0 makes the next save a fresh record rather than an edit
                                ' of the one just saved.
                                m_KjnDate.DefaultDenYmd = m_UriNew.DEN_YMD
                                '戻りの場合でも登録成功している場合
                                '修正を考慮し伝票Noは0にする
                                m_Target.DATA_NO = 0

                            End If

                            ' Unless numbering is Nyuryoku, the next slip number is suggested as
                            ' the saved DEN_NO plus one (1204 gives 1205), Modified is cleared,
                            ' and focus goes to txtTokskCd. With Nyuryoku, focus returns to
                            ' txtDenNo.
                            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                                'よみこみ以外なら

                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    txtDenNo.Text = CStr(m_UriNew.DEN_NO + 1)
                                    txtDenNo.Modified = False
                                End If

                                m_BgKousin.FocusCtl = txtTokskCd

                            Else
                                'よみこみ

                                m_BgKousin.FocusCtl = txtDenNo
                            End If

                        Case bgKousinType.DataUpdate, _
                                bgKousinType.DataUpdate_IkkatuZei

                            SubChangeMode(MyMode.Edit_1)
                            m_BgKousin.FocusCtl = txtDenNo

                        Case bgKousinType.DataDelete, _
                                bgKousinType.DataDelete_IkkatuZei

                            SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = txtDenNo

                    End Select

                ' Err changes neither mode nor focus. The error text is shown in Finally.
                Case bgKousinResult.Err

            End Select

        Catch ue As Exception

            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ue.Message + vbCrLf + vbCrLf + (currentMethod.GetMethod().ReflectedType.ToString() + (vbCrLf + currentMethod.GetMethod().Name))

        Finally

            'だったら、FocusCtlされているコントロールにセット
            'じゃないなら、終てんﾎﾞﾀﾝにセット
            'でも、終てんボタンは一番下なので、画面遷移には伝票検索コントロールを
            '再度セットしないとダメ    

            FK01.FK01_FncToTopGamenEx(Me.Handle, "")

            ' The form is brought forward, shown and enabled before any focus is set.
            MyBase.Show()
            Me.Enabled = True
            Try
                ' A grid cell target (FocusRow not -1) takes priority over FocusCtl. FocusCtl is
                ' cleared afterwards, and focus errors are swallowed so the messages below still
                ' appear.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    spd1.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                ElseIf Not m_BgKousin.FocusCtl Is Nothing Then
                    If m_BgKousin.FocusCtl.Enabled Then
                        m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception

            End Try


            ' The save error is shown first. Then the kick buffer and any exception from this
            ' method are shown together in one dialog, with the kick errors first.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If strErrMsg = "" Then
                strErrMsg = m_BgKick_WithWait.ErrMsg
            Else
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    strErrMsg = m_BgKick_WithWait.ErrMsg + vbCrLf + vbCrLf + strErrMsg
                End If
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' With automatic slip-box display on, an Ok save that leaves the screen in edit or
            ' delete mode simulates F4 on txtDenNo through its KeyDown handler.
            If m_bAutoDenpyoBox AndAlso _
                m_BgKousin.Result = bgKousinResult.Ok Then
                If m_Mode = MyMode.Edit_1 OrElse _
                    m_Mode = MyMode.Delete_1 Then
                    txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                End If
            End If

        End Try

    End Sub
End Class
