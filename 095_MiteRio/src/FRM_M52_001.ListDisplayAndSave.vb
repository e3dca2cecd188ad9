' Loads the product master into the spreadsheet list on a background thread, and starts the save
' that F5 triggers. FncShowItiran asks before discarding unsaved edits, puts the form into a busy
' state, clears the grid and starts bgWorkerHyoji. Its DoWork handler copies the search controls
' into the shared condition object MDL_M52_Main.m_clsHin.m_Joken and fills m_hinData through
' GetHin. RunWorkerCompleted then writes m_hinData into spdMaster, locks cells, appends a blank
' row and frees the form. SubF5Syori validates the list or single-record view, then starts
' bgWorkerKousin and leaves the form disabled once that worker is started.
Imports System.ComponentModel
Imports System.Collections.Generic
Imports FarPoint.Win.Spread
Imports MiteRio.MstDef

Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

#Region "コントロール"

#End Region

#Region "定数"

#End Region

#Region "変数"

#End Region

#Region "Private Function"

    ''' <summary>
    ''' Returns 0 only when the search worker has been started, not when data has been loaded; the
    ''' grid is filled later in bgWorkerHyoji_RunWorkerCompleted. The result stays -255 if the user
    ''' keeps the unsaved input or if the preparation throws.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Dim strErr As String = ""
        Dim strFncName As String = ""
        Dim strEventName As String = ""
        Dim lngImeMode As Long
        Dim typError As CLS_M52_Hin.gtypHin = Nothing
        ' -255 is the default result, so every early exit reports failure unless the end of the
        ' Try is reached.
        FncShowItiran = -255

        Try

            '入力内容は登録されていません。破棄してもよろしいですか？
            If btnF5.Enabled = True Then
                ' btnF5 being enabled is taken to mean there are unsaved edits. Button2 makes "No"
                ' the default, so pressing Enter keeps the input rather than discarding it.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    'ShowEditorで編集モードにしないと入力内容が消えないが、enter,click以外で編集モードにするとぐはでな挙動になる
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    ' Leaves before the grid is cleared or the worker started, so the user's edits
                    ' and the form state stay untouched and the caller gets -255.
                    Exit Function
                End If
            End If

            'ログ更新
            FK01_WriteOpeLog("一覧表示", "事業所コード: " & cboItiranJigyou.Text)

            'エディタは閉じておく
            HideEditor(True)

            'セッティング項目のゴミが残るとマズいので初期化
            lblSetumei.Text = ""

            ' The form stays disabled and the progress animation runs until RunWorkerCompleted
            ' restores them, which blocks input while the worker reads controls and m_hinData is
            ' rebuilt.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Call Ani_ProgressRev1.StartDsp()

            '一旦クリア
            spdMaster.ActiveSheet.RowCount = 0

            'データ検索
            bgWorkerHyoji.RunWorkerAsync()

            ' Reaching here only means RunWorkerAsync returned; the result of the search arrives
            ' asynchronously through e.Result of the worker.
            FncShowItiran = 0
        Catch ex As Exception
            ' A new StackTrace taken here has this method as frame 0, so the message names
            ' FncShowItiran and its class rather than the place the exception was thrown.
            Dim stTrace As StackTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
            ' The busy state must be undone here because no worker was started, so
            ' RunWorkerCompleted will never run to restore it.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call Ani_ProgressRev1.EndDsp()

        Finally
            ' Any error text causes a message box and a switch to the InitErr mode, so a failed
            ' preparation always leaves the screen in its error mode.
            If strErr <> "" Then '前処理でエラー発生
                MessageBox.Show(strErr, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Function

#End Region

#Region "ボタン関連処理"

    ''' <summary>
    ''' Runs on the worker thread, builds the search condition from the form's controls and fills
    ''' m_hinData. e.Result carries -255 or 0 to RunWorkerCompleted, which decides from it whether
    ''' to fill the grid.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim wstrErr As String = ""
        Dim strFncName As String = ""
        Dim strEventName As String = ""

        Try
            ' Set first so that any exit before the end, including the exception path, is seen as
            ' a failure by RunWorkerCompleted.
            e.Result = -255

            ' m_Joken is shared state read by GetHin, so Initialize clears the previous search
            ' before every field is set again.
            With MDL_M52_Main.m_clsHin.m_Joken

                '検索条件
                .Initialize()
                ' This All is only a starting value; the 試用 checkbox pair further down overwrites
                ' it when either box is checked.
                .SiyoKbn = defFindSiyoKbn.All
                .HinBnrCd1 = txtFindHinBnrCd1.Text
                .HinBnrCd2 = txtFindHinBnrCd2.Text
                .HinBnrCd3 = txtFindHinBnrCd3.Text
                .SeibiBnrCd = txtFindSeibiBnrCd.Text
                'タンピン種別検索
                If chkFindTanpinFl_On.Checked And chkFindTanpinFl_Off.Checked Then
                    ' Each checkbox pair maps both checked to All and a single check to that side.
                    ' With neither checked no branch runs, and the field keeps whatever Initialize
                    ' gave it.
                    .TanpinFl = genmFindTapinFl.All
                ElseIf chkFindTanpinFl_On.Checked Then
                    .TanpinFl = genmFindTapinFl.Need
                ElseIf chkFindTanpinFl_Off.Checked Then
                    .TanpinFl = genmFindTapinFl.NotNeed
                End If

                '機材検索
                If chkFindKizaiFl_Sonota.Checked And chkFindKizaiFl_Car.Checked Then
                    .KizaiFl = genmFindKizaiFl.All
                ElseIf chkFindKizaiFl_Sonota.Checked Then
                    .KizaiFl = genmFindKizaiFl.Sonota
                ElseIf chkFindKizaiFl_Car.Checked Then
                    .KizaiFl = genmFindKizaiFl.Car
                End If

                .SirskCd = txtFindSirskCd.Text
                ' Relies on the combo having a selected item whose Tag holds the code; with
                ' nothing selected the access throws and the worker reports an error.
                .HinSyuCd = CStr(cboFindHinSyuCd.SelectedItem.Tag)

                '在庫検索
                If chkFindZaikoYou.Checked And chkFindZaikoHi.Checked Then
                    .ZaikoYouhi = genmFindZaikoYouhi.All
                ElseIf chkFindZaikoYou.Checked Then
                    .ZaikoYouhi = genmFindZaikoYouhi.Need
                ElseIf chkFindZaikoHi.Checked Then
                    .ZaikoYouhi = genmFindZaikoYouhi.NotNeed
                End If

                '自社他社検索
                If chkFindJisyaTasya_Jisya.Checked And chkFindJisyaTasya_Tasya.Checked Then
                    .JisyaTasyaFl = genmFindJisyaTasyaFl.All
                ElseIf chkFindJisyaTasya_Jisya.Checked Then
                    .JisyaTasyaFl = genmFindJisyaTasyaFl.Jisya
                ElseIf chkFindJisyaTasya_Tasya.Checked Then
                    .JisyaTasyaFl = genmFindJisyaTasyaFl.Tasya
                End If

                '有効無効検索
                If chkFindIdleValid.Checked And chkFindIdleInValid.Checked Then
                    .IdleValidKbn = genmFindIdleValidKbn.All
                ElseIf chkFindIdleValid.Checked Then
                    .IdleValidKbn = genmFindIdleValidKbn.Valid
                ElseIf chkFindIdleInValid.Checked Then
                    .IdleValidKbn = genmFindIdleValidKbn.InValid
                End If

                '試用フラグ検索
                If chkFindSiyoOn.Checked And chkFindSiyoOff.Checked Then
                    ' Second assignment of SiyoKbn; with both 試用 boxes unchecked the All set at
                    ' the top of the block remains.
                    .SiyoKbn = defFindSiyoKbn.All
                ElseIf chkFindSiyoOn.Checked Then
                    .SiyoKbn = defFindSiyoKbn.SiyoOn
                ElseIf chkFindSiyoOff.Checked Then
                    .SiyoKbn = defFindSiyoKbn.SiyoOff
                End If

                '事業所は1つしか入ってない
                If CStr(cboItiranJigyou.SelectedItem.Tag).Trim <> "" Then
                    ' A blank Tag leaves JigyouCd as Initialize set it, so the office condition is
                    ' only applied when a real code is selected.
                    .JigyouCd = CStr(cboItiranJigyou.SelectedItem.Tag)
                End If

                ' The trim runs through Invoke on the UI thread and is written back into the
                ' textbox, so the check below and the Like value both see the trimmed text; for
                ' example "  AB " becomes "AB".
                Me.Invoke(New MethodInvoker(Sub() txtJoken.Text = Trim(txtJoken.Text)))
                If txtJoken.Text <> "" Then
                    ' The radio buttons choose which single Like field gets the text. If neither
                    ' the code nor the Km radio is checked, the text always goes to Nm_Like.
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text
                    ElseIf radSearchKm.Checked = True Then
                        .Km_Like = txtJoken.Text
                    Else
                        .Nm_Like = txtJoken.Text
                    End If
                End If

            End With

            '商品マスタ情報取得
            If MDL_M52_Main.m_clsHin.GetHin(m_hinData, wstrErr) < 0 Then
                ' e.Result is still -255 here, so RunWorkerCompleted takes its error path. Any
                ' message GetHin put into wstrErr is shown by the Finally block below.
                Exit Sub
            End If

            ' The only place the worker reports success, after m_hinData has been filled.
            e.Result = 0

        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            ' Frame 0 is this handler, so the message names DoWork rather than the failing call
            ' inside GetHin.
            wstrErr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name

        Finally
            ' This message box is shown from the worker thread, before RunWorkerCompleted runs.
            If wstrErr <> "" Then '前処理でエラー発生
                MessageBox.Show(wstrErr, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Progress is never reported, so this handler has no work.
    ''' </summary>
    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs after DoWork to write m_hinData into spdMaster: styles by column range, then values row
    ''' by row, then cell locks and a trailing new row. Finally re-enables the form on every path.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim wstrErr As String = ""
        Dim hWnd As IntPtr

        Try
            ' DoWork catches its own exceptions and always sets e.Result, so a negative value is
            ' how a failed search is detected here. The screen goes to InitErr and
            ' FK01_FncToTopGamenEx is called with this form's handle.
            If CInt(e.Result) < 0 Then
                Call SubChangeMode(MyMode.InitErr)
                hWnd = Me.Handle
                FK01_FncToTopGamenEx(hWnd, wstrErr)
                Exit Sub
            End If

            ' Grid rows match m_hinData one to one: row i shows m_hinData(i).
            With spdMaster.ActiveSheet

                '1始まりのスプレッドに修正
                .RowCount = m_hinData.Count


                ' With zero rows, styling, filling and locking are skipped, but the blank new row
                ' is still appended below.
                If .RowCount <> 0 Then
                    ' Styles are applied to whole column ranges for all rows at once rather than
                    ' per cell inside the loop.
                    .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK '行削除チェック

                    ' Gives every column from Cd to the last one the plain text style. The
                    ' per-column calls after it must come later so that their styles replace this
                    ' one for those columns.
                    .Cells(0, enmCol.Cd, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                    .Cells(0, enmCol.Comment, .RowCount - 1, enmCol.Comment).StyleName = C_STYLENAME_TEXT_MULTILINE
                    .Cells(0, enmCol.TaniJur, .RowCount - 1, enmCol.TaniJur).StyleName = C_STYLENAME_JUR
                    .Cells(0, enmCol.SeibiNissu, .RowCount - 1, enmCol.SeibiNissu).StyleName = C_STYLENAME_INTEGER

                    .Cells(0, enmCol.HosyoNissu, .RowCount - 1, enmCol.HosyoNissu).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.SyokeihiFl, .RowCount - 1, enmCol.SyokeihiFl).StyleName = C_STYLENAME_DELCHK

                    .Cells(0, enmCol.BugyoKariKmk, .RowCount - 1, enmCol.BugyoKariKmk).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, enmCol.DaijinKariKmk, .RowCount - 1, enmCol.DaijinKariKmk).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, enmCol.KariHjoFl, .RowCount - 1, enmCol.KariHjoFl).StyleName = C_STYLENAME_DELCHK

                    .Cells(0, enmCol.BugyoKariHjo, .RowCount - 1, enmCol.BugyoKariHjo).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, enmCol.DaijinKariHjo, .RowCount - 1, enmCol.DaijinKariHjo).StyleName = C_STYLENAME_TEXT_RIGHT
                    ' One range from HgenTnkNuki through ZaikoTnkNuki, so every column placed
                    ' between these two in enmCol gets the unit-price style.
                    .Cells(0, enmCol.HgenTnkNuki, .RowCount - 1, enmCol.ZaikoTnkNuki).StyleName = C_STYLENAME_TANKA
                    .Cells(0, enmCol.Cnter, .RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

                    ' String fields are trimmed before display, while numeric fields are set
                    ' through Value so the numeric cell styles format them.
                    For rowIdx As Integer = 0 To m_hinData.Count - 1
                        .Cells(rowIdx, enmCol.denCount).Value = m_hinData(rowIdx).denCount
                        .Cells(rowIdx, enmCol.Cd).Text = Trim(m_hinData(rowIdx).CD)

                        .Cells(rowIdx, enmCol.Nm1).Text = Trim(m_hinData(rowIdx).NM1)
                        .Cells(rowIdx, enmCol.Km).Text = Trim(m_hinData(rowIdx).KM)
                        .Cells(rowIdx, enmCol.Rm).Text = Trim(m_hinData(rowIdx).RM)
                        .Cells(rowIdx, enmCol.HinSyuCd).Text = Trim(m_hinData(rowIdx).HIN_SYU_CD)
                        .Cells(rowIdx, enmCol.HinSyuCdNm).Text = Trim(m_hinData(rowIdx).HIN_SYU_RM)
                        .Cells(rowIdx, enmCol.HinBnrCd1).Text = Trim(m_hinData(rowIdx).HIN_BNR_CD1)
                        .Cells(rowIdx, enmCol.HinBnrNm1).Text = Trim(m_hinData(rowIdx).HIN_BNR_NM1)
                        .Cells(rowIdx, enmCol.HinBnrCd2).Text = Trim(m_hinData(rowIdx).HIN_BNR_CD2)
                        .Cells(rowIdx, enmCol.HinBnrNm2).Text = Trim(m_hinData(rowIdx).HIN_BNR_NM2)
                        .Cells(rowIdx, enmCol.HinBnrCd3).Text = Trim(m_hinData(rowIdx).HIN_BNR_CD3)
                        .Cells(rowIdx, enmCol.HinBnrNm3).Text = Trim(m_hinData(rowIdx).HIN_BNR_NM3)
                        .Cells(rowIdx, enmCol.SeibiBnrCd).Text = Trim(m_hinData(rowIdx).SEIBI_BNR_CD)
                        .Cells(rowIdx, enmCol.SeibiBnrNm).Text = Trim(m_hinData(rowIdx).SEIBI_BNR_NM)
                        .Cells(rowIdx, enmCol.TaniNm).Text = Trim(m_hinData(rowIdx).TANI_NM)
                        .Cells(rowIdx, enmCol.TaniJur).Value = m_hinData(rowIdx).TANI_JUR
                        .Cells(rowIdx, enmCol.GazoPath).Text = Trim(m_hinData(rowIdx).GAZO_PATH)
                        .Cells(rowIdx, enmCol.Comment).Text = Trim(m_hinData(rowIdx).COMMENT)
                        ' The boolean is turned into the code text "1" or "0". That same code is
                        ' passed to GetValListNm to fill the display name in the column beside it.
                        .Cells(rowIdx, enmCol.TanpinFl).Text = If(m_hinData(rowIdx).TANPIN_FL, "1", "0")
                        .Cells(rowIdx, enmCol.TanpinFlNm).Text = GetValListNm(m_listTanpinFl, If(m_hinData(rowIdx).TANPIN_FL, "1", "0"))
                        .Cells(rowIdx, enmCol.KizaiFl).Text = m_hinData(rowIdx).KIZAI_FL
                        ' Coded fields fill a pair of cells: the raw code, and the name looked up
                        ' from the matching value list through GetValListNm.
                        .Cells(rowIdx, enmCol.KizaiFlNm).Text = GetValListNm(m_listKizaiFl, m_hinData(rowIdx).KIZAI_FL)
                        .Cells(rowIdx, enmCol.NouhinPrinFl).Text = m_hinData(rowIdx).NOUHIN_PRIN_FL
                        .Cells(rowIdx, enmCol.NouhinPrinFlNm).Text = GetValListNm(m_listNouhinPrinFl, m_hinData(rowIdx).NOUHIN_PRIN_FL)

                        .Cells(rowIdx, enmCol.HinKbn1).Text = Trim(m_hinData(rowIdx).HIN_KBN1)
                        .Cells(rowIdx, enmCol.HinKbn2).Text = Trim(m_hinData(rowIdx).HIN_KBN2)
                        .Cells(rowIdx, enmCol.HinKbn3).Text = Trim(m_hinData(rowIdx).HIN_KBN3)
                        .Cells(rowIdx, enmCol.HinKbn4).Text = Trim(m_hinData(rowIdx).HIN_KBN4)
                        .Cells(rowIdx, enmCol.HinKbn5).Text = Trim(m_hinData(rowIdx).HIN_KBN5)

                        .Cells(rowIdx, enmCol.JigyouCd).Text = Trim(m_hinData(rowIdx).JIGYOU_CD)
                        .Cells(rowIdx, enmCol.JigyouRm).Text = Trim(m_hinData(rowIdx).JIGYOU_RM)
                        .Cells(rowIdx, enmCol.ZaikoYouhi).Text = m_hinData(rowIdx).ZAIKO_YOUHI
                        .Cells(rowIdx, enmCol.ZaikoYouhiNm).Text = GetValListNm(m_listZaikoYouhi, m_hinData(rowIdx).ZAIKO_YOUHI)
                        .Cells(rowIdx, enmCol.KazeiUriCd).Text = Trim(m_hinData(rowIdx).KAZEI_URICD)
                        .Cells(rowIdx, enmCol.KazeiUriRm).Text = Trim(m_hinData(rowIdx).KAZEI_URIRM)

                        .Cells(rowIdx, enmCol.KazeiSirCd).Text = Trim(m_hinData(rowIdx).KAZEI_SIRCD)
                        .Cells(rowIdx, enmCol.KazeiSirRm).Text = Trim(m_hinData(rowIdx).KAZEI_SIRRM)

                        .Cells(rowIdx, enmCol.KngHsuFl).Text = m_hinData(rowIdx).KNG_HSU_FL
                        .Cells(rowIdx, enmCol.KngHsuFlNm).Text = GetValListNm(m_listKngHsuFl, m_hinData(rowIdx).KNG_HSU_FL)

                        .Cells(rowIdx, enmCol.KakerituYouhi).Text = m_hinData(rowIdx).KAKERITU_YOUHI
                        .Cells(rowIdx, enmCol.KakerituYouhiNm).Text = GetValListNm(m_listKakerituYouhi, m_hinData(rowIdx).KAKERITU_YOUHI)
                        .Cells(rowIdx, enmCol.GenkaHou).Text = m_hinData(rowIdx).GENKA_HOU
                        .Cells(rowIdx, enmCol.GenkaHouNm).Text = GetValListNm(m_listGenkaHou, m_hinData(rowIdx).GENKA_HOU)
                        .Cells(rowIdx, enmCol.TanaHou).Text = m_hinData(rowIdx).TANA_HOU
                        .Cells(rowIdx, enmCol.TanaHouNm).Text = GetValListNm(m_listTanaHou, m_hinData(rowIdx).TANA_HOU)

                        .Cells(rowIdx, enmCol.JisyaTasyaFl).Text = m_hinData(rowIdx).JISYA_TASYA_FL
                        .Cells(rowIdx, enmCol.JisyaTasyaFlNm).Text = GetValListNm(m_listJisyaTasyaFl, m_hinData(rowIdx).JISYA_TASYA_FL)
                        .Cells(rowIdx, enmCol.HosyoNissu).Value = m_hinData(rowIdx).HOSYO_NISSU
                        .Cells(rowIdx, enmCol.IdleValidKbn).Text = m_hinData(rowIdx).IDLE_VALID_FL
                        .Cells(rowIdx, enmCol.IdleValidKbnNm).Text = GetValListNm(m_listIdleValidKbn, m_hinData(rowIdx).IDLE_VALID_FL)

                        .Cells(rowIdx, enmCol.SeibiNissu).Value = m_hinData(rowIdx).SEIBI_NISSU
                        .Cells(rowIdx, enmCol.TokskCd).Text = Trim(m_hinData(rowIdx).TOKSK_CD)
                        .Cells(rowIdx, enmCol.TokskRm).Text = Trim(m_hinData(rowIdx).TOKSK_RM)
                        .Cells(rowIdx, enmCol.SirskCd).Text = Trim(m_hinData(rowIdx).SIRSK_CD)
                        .Cells(rowIdx, enmCol.SirskRm).Text = Trim(m_hinData(rowIdx).SIRSK_RM)
                        .Cells(rowIdx, enmCol.Bikou).Text = Trim(m_hinData(rowIdx).BIKOU)
                        .Cells(rowIdx, enmCol.Bikou2).Text = Trim(m_hinData(rowIdx).BIKOU2)
                        .Cells(rowIdx, enmCol.Bikou3).Text = Trim(m_hinData(rowIdx).BIKOU3)

                        .Cells(rowIdx, enmCol.SyokeihiFl).Value = m_hinData(rowIdx).SYOKEIHI_FL
                        .Cells(rowIdx, enmCol.BugyoKariKmk).Text = Trim(m_hinData(rowIdx).BUGYO_KARI_KMK)
                        .Cells(rowIdx, enmCol.DaijinKariKmk).Text = Trim(m_hinData(rowIdx).DAIJIN_KARI_KMK)
                        .Cells(rowIdx, enmCol.YayoiKariKmk).Text = Trim(m_hinData(rowIdx).YAYOI_KARI_KMK)
                        .Cells(rowIdx, enmCol.KariHjoFl).Value = m_hinData(rowIdx).YAYOI_KARI_HJO_FL
                        .Cells(rowIdx, enmCol.BugyoKariHjo).Text = Trim(m_hinData(rowIdx).BUGYO_KARI_HJO)
                        .Cells(rowIdx, enmCol.DaijinKariHjo).Text = Trim(m_hinData(rowIdx).DAIJIN_KARI_HJO)
                        .Cells(rowIdx, enmCol.YayoiKariHjo).Text = Trim(m_hinData(rowIdx).YAYOI_KARI_HJO)


                        .Cells(rowIdx, enmCol.HgenTnkNuki).Value = m_hinData(rowIdx).HGEN_TNK_NUKI
                        .Cells(rowIdx, enmCol.HuriTnkNuki).Value = m_hinData(rowIdx).HURI_TNK_NUKI
                        .Cells(rowIdx, enmCol.UriTnk1_Nuki).Value = m_hinData(rowIdx).URI_TNK1_NUKI
                        .Cells(rowIdx, enmCol.UriTnk2_Nuki).Value = m_hinData(rowIdx).URI_TNK2_NUKI
                        .Cells(rowIdx, enmCol.UriTnk3_Nuki).Value = m_hinData(rowIdx).URI_TNK3_NUKI
                        .Cells(rowIdx, enmCol.UriTnk4_Nuki).Value = m_hinData(rowIdx).URI_TNK4_NUKI
                        .Cells(rowIdx, enmCol.HsirTnkNuki).Value = m_hinData(rowIdx).HSIR_TNK_NUKI

                        .Cells(rowIdx, enmCol.HgenTnkNukiKihon).Value = m_hinData(rowIdx).HGEN_TNK_NUKI_KIHON
                        .Cells(rowIdx, enmCol.HuriTnkNukiKihon).Value = m_hinData(rowIdx).HURI_TNK_NUKI_KIHON
                        .Cells(rowIdx, enmCol.UriTnk1_NukiKihon).Value = m_hinData(rowIdx).URI_TNK1_NUKI_KIHON
                        .Cells(rowIdx, enmCol.UriTnk2_NukiKihon).Value = m_hinData(rowIdx).URI_TNK2_NUKI_KIHON
                        .Cells(rowIdx, enmCol.UriTnk3_NukiKihon).Value = m_hinData(rowIdx).URI_TNK3_NUKI_KIHON
                        .Cells(rowIdx, enmCol.UriTnk4_NukiKihon).Value = m_hinData(rowIdx).URI_TNK4_NUKI_KIHON

                        .Cells(rowIdx, enmCol.HgenTnkNukiRent).Value = m_hinData(rowIdx).HGEN_TNK_NUKI_RENT
                        .Cells(rowIdx, enmCol.HuriTnkNukiRent).Value = m_hinData(rowIdx).HURI_TNK_NUKI_RENT
                        .Cells(rowIdx, enmCol.UriTnk1_NukiRent).Value = m_hinData(rowIdx).URI_TNK1_NUKI_RENT
                        .Cells(rowIdx, enmCol.UriTnk2_NukiRent).Value = m_hinData(rowIdx).URI_TNK2_NUKI_RENT
                        .Cells(rowIdx, enmCol.UriTnk3_NukiRent).Value = m_hinData(rowIdx).URI_TNK3_NUKI_RENT
                        .Cells(rowIdx, enmCol.UriTnk4_NukiRent).Value = m_hinData(rowIdx).URI_TNK4_NUKI_RENT

                        ' The five price groups (plain, Kihon, Rent, Hi, Tuki) each fill the same
                        ' seven unit-price columns from the matching fields of the record.
                        .Cells(rowIdx, enmCol.HgenTnkNukiHi).Value = m_hinData(rowIdx).HGEN_TNK_NUKI_HI 'ＮＹデフォルトで初期表示用
                        .Cells(rowIdx, enmCol.HuriTnkNukiHi).Value = m_hinData(rowIdx).HURI_TNK_NUKI_HI
                        .Cells(rowIdx, enmCol.UriTnk1_NukiHi).Value = m_hinData(rowIdx).URI_TNK1_NUKI_HI
                        .Cells(rowIdx, enmCol.UriTnk2_NukiHi).Value = m_hinData(rowIdx).URI_TNK2_NUKI_HI
                        .Cells(rowIdx, enmCol.UriTnk3_NukiHi).Value = m_hinData(rowIdx).URI_TNK3_NUKI_HI
                        .Cells(rowIdx, enmCol.UriTnk4_NukiHi).Value = m_hinData(rowIdx).URI_TNK4_NUKI_HI

                        .Cells(rowIdx, enmCol.HgenTnkNukiTuki).Value = m_hinData(rowIdx).HGEN_TNK_NUKI_TUKI
                        .Cells(rowIdx, enmCol.HuriTnkNukiTuki).Value = m_hinData(rowIdx).HURI_TNK_NUKI_TUKI
                        .Cells(rowIdx, enmCol.UriTnk1_NukiTuki).Value = m_hinData(rowIdx).URI_TNK1_NUKI_TUKI
                        .Cells(rowIdx, enmCol.UriTnk2_NukiTuki).Value = m_hinData(rowIdx).URI_TNK2_NUKI_TUKI
                        .Cells(rowIdx, enmCol.UriTnk3_NukiTuki).Value = m_hinData(rowIdx).URI_TNK3_NUKI_TUKI
                        .Cells(rowIdx, enmCol.UriTnk4_NukiTuki).Value = m_hinData(rowIdx).URI_TNK4_NUKI_TUKI


                        .Cells(rowIdx, enmCol.MessonTnkNuki).Value = m_hinData(rowIdx).MESSON_TNK_NUKI
                        .Cells(rowIdx, enmCol.MessonGenTnkNuki).Value = m_hinData(rowIdx).MESSON_GEN_TNK_NUKI
                        .Cells(rowIdx, enmCol.ZaikoTnkNuki).Value = m_hinData(rowIdx).ZAIKO_TNK_NUKI
                        .Cells(rowIdx, enmCol.SiyoKbn).Text = m_hinData(rowIdx).SIYO_KBN
                        .Cells(rowIdx, enmCol.SiyoKbnNm).Text = GetValListNm(m_listSiyoKbn, m_hinData(rowIdx).SIYO_KBN)

                        ' Accessory codes are written without Trim, unlike most text fields above,
                        ' and the accessory quantities are written as values.
                        .Cells(rowIdx, enmCol.HinCd_Accessory_1).Text = m_hinData(rowIdx).HIN_CD_ACCESSORY_1
                        .Cells(rowIdx, enmCol.HinCd_Accessory_2).Text = m_hinData(rowIdx).HIN_CD_ACCESSORY_2
                        .Cells(rowIdx, enmCol.HinCd_Accessory_3).Text = m_hinData(rowIdx).HIN_CD_ACCESSORY_3
                        .Cells(rowIdx, enmCol.HinCd_Accessory_4).Text = m_hinData(rowIdx).HIN_CD_ACCESSORY_4
                        .Cells(rowIdx, enmCol.HinCd_Accessory_5).Text = m_hinData(rowIdx).HIN_CD_ACCESSORY_5
                        .Cells(rowIdx, enmCol.HinCd_Accessory_6).Text = m_hinData(rowIdx).HIN_CD_ACCESSORY_6
                        .Cells(rowIdx, enmCol.HinCd_Accessory_7).Text = m_hinData(rowIdx).HIN_CD_ACCESSORY_7
                        .Cells(rowIdx, enmCol.HinCd_Accessory_8).Text = m_hinData(rowIdx).HIN_CD_ACCESSORY_8
                        .Cells(rowIdx, enmCol.HinCd_Accessory_9).Text = m_hinData(rowIdx).HIN_CD_ACCESSORY_9
                        .Cells(rowIdx, enmCol.HinCd_Accessory_10).Text = m_hinData(rowIdx).HIN_CD_ACCESSORY_10
                        .Cells(rowIdx, enmCol.Sur_Accessory_1).Value = m_hinData(rowIdx).SUR_ACCESSORY_1
                        .Cells(rowIdx, enmCol.Sur_Accessory_2).Value = m_hinData(rowIdx).SUR_ACCESSORY_2
                        .Cells(rowIdx, enmCol.Sur_Accessory_3).Value = m_hinData(rowIdx).SUR_ACCESSORY_3
                        .Cells(rowIdx, enmCol.Sur_Accessory_4).Value = m_hinData(rowIdx).SUR_ACCESSORY_4
                        .Cells(rowIdx, enmCol.Sur_Accessory_5).Value = m_hinData(rowIdx).SUR_ACCESSORY_5
                        .Cells(rowIdx, enmCol.Sur_Accessory_6).Value = m_hinData(rowIdx).SUR_ACCESSORY_6
                        .Cells(rowIdx, enmCol.Sur_Accessory_7).Value = m_hinData(rowIdx).SUR_ACCESSORY_7
                        .Cells(rowIdx, enmCol.Sur_Accessory_8).Value = m_hinData(rowIdx).SUR_ACCESSORY_8
                        .Cells(rowIdx, enmCol.Sur_Accessory_9).Value = m_hinData(rowIdx).SUR_ACCESSORY_9
                        .Cells(rowIdx, enmCol.Sur_Accessory_10).Value = m_hinData(rowIdx).SUR_ACCESSORY_10
                        .Cells(rowIdx, enmCol.TrkYmd).Text = m_hinData(rowIdx).TRK_YMD
                        .Cells(rowIdx, enmCol.MntYmd).Text = m_hinData(rowIdx).MNT_YMD
                        .Cells(rowIdx, enmCol.Inpman).Text = m_hinData(rowIdx).INPMAN
                        .Cells(rowIdx, enmCol.Cnter).Value = m_hinData(rowIdx).CNTER

                        ' The office code is written a second time into a hidden column, so the
                        ' loaded value stays there even if the visible JigyouCd cell is edited.
                        .Cells(rowIdx, enmCol.PreJigyouCd).Value = m_hinData(rowIdx).JIGYOU_CD '隠し項目の事業所コードを退避

                    Next
                    ' Locking runs after all values are written, over rows 0 to RowCount-1. On
                    ' failure the Finally block still re-enables the form and shows wstrErr.
                    If SetSpdCellLock(0, .RowCount - 1, wstrErr) < 0 Then Exit Sub

                End If
            End With

            '最終行に新規行追加
            If SpdAddRow() < 0 Then
                ' Leaving here skips the mode change to ItiranInit, but the Finally block still
                ' restores the form and cursor.
                Exit Sub
            End If

            ' The Finally block repeats these three steps, so the form is restored even on the
            ' early exits above.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            ' Scrolls to the top-left cell past the frozen columns, then moves the active cell to
            ' row 0, column 2, and opens the editor at row 0, column 3.
            SetCurrentName(spdMaster.ActiveSheet.ActiveRowIndex)
            spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount)
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 2)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ShowEditor(0, 3)

            ' Only a fully loaded list reaches ItiranInit; the error paths leave the mode
            ' unchanged or set InitErr.
            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            wstrErr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name

        Finally
            ' Runs on every path, success, early exit or exception, so the busy state set in
            ' FncShowItiran is always cleared here.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If wstrErr <> "" Then '前処理でエラー発生
                MessageBox.Show(wstrErr, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The F5 handler: closes the editor, enters the busy state, validates the current target, and
    ''' starts bgWorkerKousin only if validation passes.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim wstrErr As String = ""
        Dim bLocK As Boolean = False

        Try
            'エディタは閉じておく
            HideEditor(True)

            'セッティング項目のゴミが残るとマズいので初期化
            lblSetumei.Text = ""

            '処理中
            Me.Enabled = False
            ' The busy state set here must be cleared again by the Finally block unless the update
            ' worker has been started.
            Me.Cursor = Cursors.WaitCursor
            Call Ani_ProgressRev1.StartDsp()

            '一覧入力チェック
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    ' m_curTaisyo decides which check runs: the list check or the single-record
                    ' check. A value matching neither case skips validation entirely.
                    If FncErrCheckItiran() < 0 Then Exit Sub '入力合チェック 失敗
                Case enmTaisyo.Kobetu
                    If FncErrCheckKobetu() < 0 Then Exit Sub '入力合チェック 失敗

            End Select


            ' Setting bLocK just before RunWorkerAsync tells the Finally block to leave the form
            ' disabled, so it stays busy while the update worker runs.
            bLocK = True
            '更新開始
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            wstrErr = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name

        Finally
            If wstrErr <> "" Then '前処理でエラー発生
                MessageBox.Show(wstrErr, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Restores the form only when the update worker was not reached, for example after a
            ' failed input check or an exception before that point.
            If bLocK = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Call Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub


#End Region


End Class
