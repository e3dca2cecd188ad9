' Maintains a supplier master on a form with a grid list view and an individual entry view,
' switched by m_curTaisyo. When the display worker finishes, its handler copies m_sirskData into
' the grid, styles and locks cells, appends a blank entry row at the end, then sets focus and
' mode. The function keys act on whichever view is current: F5 validates and starts the update
' worker, F6 discards and resets, F8 switches views, F9 deletes the shown supplier, and F10 and
' F11 open dialogs. Several keys treat an enabled btnF5 as the sign that edits are unsaved.
' Handlers with a Try block put any exception text into strMsg and show it once in Finally, where
' most also re-enable the form and stop the progress animation.
Option Strict Off
Partial Public Class FRM_M42_001

    Inherits FRM_COM01_001

    '-------------------------------------------------------------------------------
    '   クラス変数定義
    '-------------------------------------------------------------------------------

    '************************************************************************************************
    '　機能：マスタの内容を表示する
    '　引数：sender
    '　　　：e
    '　戻値：
    '************************************************************************************************
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        ' Stays empty on success. Finally shows a message box only when this string is non-empty,
        ' so every early exit below relies on it to report, or not report, a problem.
        Dim strMsg As String = ""
        'エラーメッセージのセット
        'バックグランドの処理でエラーが発生した時には、e.ResultにMyErの値が返ってくる
        Try
            ' The worker's result is converted to Integer, and a negative value marks a failed
            ' load. A Nothing result converts to 0 and is treated as success. If the worker itself
            ' threw, reading e.Result raises an exception that lands in Catch and is reported as a
            ' message.
            If CInt(e.Result) < 0 Then
                '初期処理エラーならば、他の処理は行わない
                SubChangeMode(MyMode.InitErr)
                'ヘッダー画面に遷移する
                FK01.FK01_FncToTopGamenEx(Me.Handle, strMsg)
                ' Leaving here still runs Finally, so the form is re-enabled and the animation
                ' stopped even on the initial-error path.
                Exit Sub
            End If

            Dim spdObject As FarPoint.Win.Spread.SheetView  'spd表示部アクティブシート
            ' The sheet's row count is set from m_sirskData.Count, so grid row i always
            ' corresponds to list item i in the loop below.
            spdObject = spdMaster.ActiveSheet

            '画面上に表示する
            spdObject.RowCount = m_sirskData.Count

            ' Range styling uses RowCount - 1 as the last row, which would be -1 on an empty list,
            ' so styles and cell locks are applied only when rows exist.
            If spdObject.RowCount <> 0 Then
                '読み取り専用を解除
                spdObject.Cells(0, enmCol.DelBtn, spdObject.RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                ' Sets the text style from the code column through the last column first. The
                ' integer and right-aligned styles that follow must come after it, or this wide
                ' range would overwrite them.
                spdObject.Cells(0, enmCol.Cd, spdObject.RowCount - 1, spdObject.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' These numeric columns get the integer style and are later filled through Value
                ' rather than Text.
                spdObject.Cells(0, enmCol.TegataSite, spdObject.RowCount - 1, enmCol.TegataSite).StyleName = C_STYLENAME_INTEGER
                spdObject.Cells(0, enmCol.FbTesuryo, spdObject.RowCount - 1, enmCol.FbTesuryo).StyleName = C_STYLENAME_INTEGER
                spdObject.Cells(0, enmCol.TkaKakeRate, spdObject.RowCount - 1, enmCol.TkaKakeRate).StyleName = C_STYLENAME_INTEGER
                spdObject.Cells(0, enmCol.Cnter, spdObject.RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER
                ' These two columns keep text content but use the right-aligned text style.
                spdObject.Cells(0, enmCol.BugyoTorisk, spdObject.RowCount - 1, enmCol.BugyoTorisk).StyleName = C_STYLENAME_TEXT_RIGHT
                spdObject.Cells(0, enmCol.DaijinHjo, spdObject.RowCount - 1, enmCol.DaijinHjo).StyleName = C_STYLENAME_TEXT_RIGHT

                ' Fills one grid row per list item. Most string fields go through the VB Trim
                ' function, which returns an empty string for Nothing, so a missing value shows as
                ' a blank cell instead of failing.
                For i As Integer = 0 To m_sirskData.Count - 1
                    spdObject.Cells(i, enmCol.Cd).Text = Trim(m_sirskData(i).CD)                             'コード
                    spdObject.Cells(i, enmCol.Nm1).Text = Trim(m_sirskData(i).NM1)                            '名称１
                    spdObject.Cells(i, enmCol.Nm2).Text = Trim(m_sirskData(i).NM2)                            '名称２
                    spdObject.Cells(i, enmCol.KeisyoNm).Text = Trim(m_sirskData(i).KEISYO_NM)                      '敬称表示名
                    spdObject.Cells(i, enmCol.Rm).Text = Trim(m_sirskData(i).RM)                             '略称
                    spdObject.Cells(i, enmCol.PostNo).Text = Trim(m_sirskData(i).POST_NO)                        '郵便番号
                    spdObject.Cells(i, enmCol.Adr1).Text = Trim(m_sirskData(i).ADR1)                           '住所1
                    spdObject.Cells(i, enmCol.Adr2).Text = Trim(m_sirskData(i).ADR2)                           '住所2
                    spdObject.Cells(i, enmCol.Telno).Text = Trim(m_sirskData(i).TELNO)                         '電話番号
                    spdObject.Cells(i, enmCol.Faxno).Text = Trim(m_sirskData(i).FAXNO)                         'FAX番号
                    spdObject.Cells(i, enmCol.Mail).Text = Trim(m_sirskData(i).MAIL)                          'メール
                    spdObject.Cells(i, enmCol.Url).Text = Trim(m_sirskData(i).URL)                           'URL
                    spdObject.Cells(i, enmCol.Bikou).Text = Trim(m_sirskData(i).BIKOU)                         '備考
                    spdObject.Cells(i, enmCol.Bikou2).Text = Trim(m_sirskData(i).BIKOU2)                        '備考2
                    spdObject.Cells(i, enmCol.Bikou3).Text = Trim(m_sirskData(i).BIKOU3)                        '備考3
                    spdObject.Cells(i, enmCol.Km).Text = Trim(m_sirskData(i).KM)                            '仮名
                    spdObject.Cells(i, enmCol.Gotantou).Text = Trim(m_sirskData(i).GOTANTOU)                      '御担当
                    spdObject.Cells(i, enmCol.JigyouCd).Text = Trim(m_sirskData(i).JIGYOU_CD)                     '事業所コード
                    spdObject.Cells(i, enmCol.JigyouRm).Text = Trim(m_sirskData(i).JIGYOU_RM)                     '事業所名略称
                    spdObject.Cells(i, enmCol.EigTntCd).Text = Trim(m_sirskData(i).EIG_TNT_CD)                    '営業担当者CD
                    spdObject.Cells(i, enmCol.EigTntRm).Text = Trim(m_sirskData(i).EIG_TNT_RM)                    '営業担当者名
                    ' Code columns are paired with a name column. The name is looked up from the
                    ' value list held in MDL_M42_Main for that field, and the raw code stays in
                    ' its own cell so it can be read back later.
                    spdObject.Cells(i, enmCol.SirskSyubetu).Text = m_sirskData(i).SIRSK_SYUBETU                       '仕入先種別
                    spdObject.Cells(i, enmCol.SirskSyubetuNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listSirskSyubetu, m_sirskData(i).SIRSK_SYUBETU) '仕入先種別
                    spdObject.Cells(i, enmCol.OyaFl).Text = m_sirskData(i).OYA_FL                              '親相手区分
                    spdObject.Cells(i, enmCol.OyaFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listSihSiyoKbn, m_sirskData(i).OYA_FL) '親相手区分の表示
                    spdObject.Cells(i, enmCol.SihskCd).Text = Trim(m_sirskData(i).SIHSK_CD)                      '親仕入先CD
                    ' Numeric fields such as the closing type and closing day are assigned through
                    ' Value so the cell keeps the number, not a formatted string.
                    spdObject.Cells(i, enmCol.SimeType).Value = m_sirskData(i).SIME_TYPE                          '締日タイプ
                    ' Unlike the Trim(...) calls, these use the String.Trim method, so a Nothing
                    ' value in any of these four fields throws, and the whole display ends in
                    ' Catch with a message.
                    spdObject.Cells(i, enmCol.KaisyuCdTudo).Text = m_sirskData(i).KAISYU_CD_TUDO.Trim                 '回収CD通常
                    spdObject.Cells(i, enmCol.KaisyuNmTudo).Text = m_sirskData(i).KAISYU_NM_TUDO.Trim                 '回収名通常
                    spdObject.Cells(i, enmCol.SimeYmd1).Value = m_sirskData(i).SIME_YMD1                          '月次締日
                    spdObject.Cells(i, enmCol.KaisyuCd1).Text = m_sirskData(i).KAISYU_CD1.Trim                     '回収CD1？
                    spdObject.Cells(i, enmCol.KaisyuNm1).Text = m_sirskData(i).KAISYU_NM1.Trim                     '回収名1？
                    ' Receives the row index instead of a field, so the closing-type text is built
                    ' from that row's data inside CreateSimeTypeString.
                    spdObject.Cells(i, enmCol.SimeTypeNm).Text = CreateSimeTypeString(i)                            '締区分
                    spdObject.Cells(i, enmCol.GenkakeFl).Text = m_sirskData(i).GENKAKE_FL                          '減掛区分
                    spdObject.Cells(i, enmCol.GenkakeFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listGenkakeFl, m_sirskData(i).GENKAKE_FL) '減掛区分の表示
                    spdObject.Cells(i, enmCol.TesuuryoFl).Text = m_sirskData(i).TESUURYO_FL                         '手数料区分
                    spdObject.Cells(i, enmCol.TesuuryoFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTesuuryoFl, m_sirskData(i).TESUURYO_FL) '手数料区分の表示
                    spdObject.Cells(i, enmCol.TegataSite).Value = m_sirskData(i).TEGATA_SITE                        '手形サイト
                    spdObject.Cells(i, enmCol.KngHsuFl).Text = m_sirskData(i).KNG_HSU_FL                          '金額端数
                    spdObject.Cells(i, enmCol.KngHsuFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listKngHsuFL, m_sirskData(i).KNG_HSU_FL) '金額端数の表示
                    spdObject.Cells(i, enmCol.TaxProcFl).Text = m_sirskData(i).TAX_PROC_FL                         '税計算区分
                    spdObject.Cells(i, enmCol.TaxProcFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTaxProcFl, m_sirskData(i).TAX_PROC_FL) '税計算区分の表示
                    spdObject.Cells(i, enmCol.TaxHsuFl).Text = m_sirskData(i).TAX_HSU_FL                          '消費税端数区分
                    spdObject.Cells(i, enmCol.TaxHsuFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTaxHsuFl, m_sirskData(i).TAX_HSU_FL) '消費税端数区分の表示
                    spdObject.Cells(i, enmCol.KozaCd).Text = Trim(m_sirskData(i).KOZA_CD)                       '銀行口座コード
                    spdObject.Cells(i, enmCol.KozaNm).Text = Trim(m_sirskData(i).KOZA_NM)                       '銀行口座名
                    spdObject.Cells(i, enmCol.YayoiHjo).Text = m_sirskData(i).YAYOI_HJO                           '弥生補助
                    spdObject.Cells(i, enmCol.BugyoTorisk).Text = Trim(m_sirskData(i).BUGYO_TORISK)                  '部課取引先
                    spdObject.Cells(i, enmCol.DaijinHjo).Text = Trim(m_sirskData(i).DAIJIN_HJO)                    '大人名補助科目
                    spdObject.Cells(i, enmCol.SousaiTokskCd).Text = Trim(m_sirskData(i).SOUSAI_TOKSK_CD)               '相殺先取引先コード
                    spdObject.Cells(i, enmCol.SousaiTokskRm).Text = Trim(m_sirskData(i).SOUSAI_TOKSK_RM)               '相殺先取引先名
                    spdObject.Cells(i, enmCol.TkaSyurui).Text = m_sirskData(i).TKA_SYURUI                          '単価種類
                    spdObject.Cells(i, enmCol.TkaSyuruiNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTkaSyurui, m_sirskData(i).TKA_SYURUI) '単価種類
                    spdObject.Cells(i, enmCol.TkaKakeRate).Value = m_sirskData(i).TKA_KAKE_RATE                      '単価掛率
                    spdObject.Cells(i, enmCol.ChuPrnFl).Text = m_sirskData(i).CHU_PRN_FL                          '注文書印刷区分
                    spdObject.Cells(i, enmCol.ChuPrnFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listChuPrnFl, m_sirskData(i).CHU_PRN_FL) '注文書印刷区分の表示
                    spdObject.Cells(i, enmCol.SirskBnrCd).Text = Trim(m_sirskData(i).SIRSK_BNR_CD)                  '仕入先分類コード
                    spdObject.Cells(i, enmCol.SirskBnrNm).Text = Trim(m_sirskData(i).SIRSK_BNR_NM)                  '仕入先分類名
                    spdObject.Cells(i, enmCol.SirskKbn1).Text = Trim(m_sirskData(i).SIRSK_KBN1)                    '仕入先区分1
                    spdObject.Cells(i, enmCol.SirskKbn2).Text = Trim(m_sirskData(i).SIRSK_KBN2)                    '仕入先区分2
                    spdObject.Cells(i, enmCol.SirskKbn3).Text = Trim(m_sirskData(i).SIRSK_KBN3)                    '仕入先区分3
                    spdObject.Cells(i, enmCol.SirskKbn4).Text = Trim(m_sirskData(i).SIRSK_KBN4)                    '仕入先区分4
                    spdObject.Cells(i, enmCol.SirskKbn5).Text = Trim(m_sirskData(i).SIRSK_KBN5)                    '仕入先区分5
                    spdObject.Cells(i, enmCol.SiyoKbn).Text = m_sirskData(i).SIYO_KBN                            '使用区分
                    spdObject.Cells(i, enmCol.SiyoKbnNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listSiyoKbn, m_sirskData(i).SIYO_KBN) '使用区分の表示
                    spdObject.Cells(i, enmCol.FbFl).Text = m_sirskData(i).FB_FL                               'FB区分
                    spdObject.Cells(i, enmCol.FbFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbFl, m_sirskData(i).FB_FL) 'FB区分の表示
                    spdObject.Cells(i, enmCol.FbBankCd).Text = Trim(m_sirskData(i).FB_BANK_CD)                   '振込元銀行CD
                    spdObject.Cells(i, enmCol.FbBankNm).Text = Trim(m_sirskData(i).FB_BANK_NM)                   '振込元銀行名
                    spdObject.Cells(i, enmCol.FbBankKn).Text = Trim(m_sirskData(i).FB_BANK_KN)                   '振込元銀行名カナ
                    spdObject.Cells(i, enmCol.FbSitenCd).Text = Trim(m_sirskData(i).FB_SITEN_CD)                  '振込元支店CD
                    spdObject.Cells(i, enmCol.FbSitenNm).Text = Trim(m_sirskData(i).FB_SITEN_NM)                  '振込元支店名
                    spdObject.Cells(i, enmCol.FbSitenKn).Text = Trim(m_sirskData(i).FB_SITEN_KN)                   '振込元支店カナ
                    spdObject.Cells(i, enmCol.FbKozaNo).Text = Trim(m_sirskData(i).FB_KOZA_NO)                   '振込元口座番号
                    spdObject.Cells(i, enmCol.FbKozaSyu).Text = m_sirskData(i).FB_KOZA_SYU                         '振込元口座種別
                    spdObject.Cells(i, enmCol.FbKozaSyuNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbKozaSyu, m_sirskData(i).FB_KOZA_SYU) '振込元口座種別の表示
                    spdObject.Cells(i, enmCol.FbKozaKn).Text = Trim(m_sirskData(i).FB_KOZA_KN)                   '振込元口座名
                    spdObject.Cells(i, enmCol.FbTakoFl).Text = m_sirskData(i).FB_TAKO_FL                          '他行手数料負担区分
                    spdObject.Cells(i, enmCol.FbTakoFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbTakoFl, m_sirskData(i).FB_TAKO_FL) '他行手数料負担の表示
                    spdObject.Cells(i, enmCol.FbTesuryoFl).Text = m_sirskData(i).FB_TESURYO_FL                         '振込手数料負担区分
                    spdObject.Cells(i, enmCol.FbTesuryoFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbTesuryoFl, m_sirskData(i).FB_TESURYO_FL) '振込手数料負担の表示
                    ' The transfer fee is converted to a string before being stored in Value,
                    ' unlike the other integer-styled columns, which receive their numbers
                    ' directly.
                    spdObject.Cells(i, enmCol.FbTesuryo).Value = CStr(m_sirskData(i).FB_TESURYO)                   '振込手数料
                    spdObject.Cells(i, enmCol.FbFuriHouFl).Text = m_sirskData(i).FB_FURI_HOU_FL                      '振込方法区分
                    spdObject.Cells(i, enmCol.FbFuriHouFlNm).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbFuriHouFl, m_sirskData(i).FB_FURI_HOU_FL) '振込方法の表示
                    ' The payment closing date is turned into display text by CreateSeiqSimString
                    ' rather than copied as is.
                    spdObject.Cells(i, enmCol.ShaSimYmd).Text = CreateSeiqSimString(m_sirskData(i).SHA_SIM_YMD)     '支払締日
                    spdObject.Cells(i, enmCol.TrkYmd).Text = m_sirskData(i).TRK_YMD                              '登録日
                    spdObject.Cells(i, enmCol.MntYmd).Text = m_sirskData(i).MNT_YMD                              '最終登録日
                    spdObject.Cells(i, enmCol.Inpman).Text = m_sirskData(i).INPMAN                               '入力者
                    ' The update counter is written last. The registration date, maintenance date
                    ' and inputter are copied without trimming or lookup.
                    spdObject.Cells(i, enmCol.Cnter).Value = m_sirskData(i).CNTER                               'カウンタ値
                Next

                '商品区分，消費税率，消費税区分，特定税率適用可否　入力セルロック
                If SetSpdCellLock(0, spdObject.RowCount - 1, strMsg) < 0 Then
                    ' A failed lock setup skips adding the entry row, setting focus and changing
                    ' mode. Finally still restores the form and shows any message left in strMsg.
                    Exit Sub
                End If

            End If
            ' Only clears the local reference; the sheet itself is unaffected.
            spdObject = Nothing


            '仕入先行追加
            If SpdAddRow() < 0 Then Exit Sub

            ' Re-enabled here as well as in Finally because controls on a disabled form cannot
            ' take focus, and the focus and editor calls below need it enabled.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            'アニメーション停止
            Ani_ProgressRev1.EndDsp()

            'フォーカスセット時に商品名カナも設定する
            Dim spdObjSirsk As FarPoint.Win.Spread.SheetView
            spdObjSirsk = spdMaster.ActiveSheet
            ' Shows the name for whichever row is active after loading, so the name label matches
            ' the starting row.
            Call SetCurrentName(spdObjSirsk.ActiveRowIndex)
            spdObjSirsk = Nothing

            'フォーカス位置をセット
            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Nm2)
            ' Makes the active cell row 0, name-2 column, and scrolls it to the top-left so the
            ' grid starts at its origin. The second move to the delete-button column uses Nearest,
            ' so the view does not scroll again.
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            'エディタと説明をセット
            ShowEditor(0, enmCol.DelBtn)
            ' Row 0 exists here even with no data, because SpdAddRow has already appended the
            ' blank entry row.
            ShowSetumei(0, enmCol.DelBtn)

            ' The list-initial mode is set only when every step above succeeded; early exits leave
            ' the mode unchanged.
            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler itself, so the message names the handler
            ' that caught the exception, not the method that threw it.
            Dim STrack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & STrack.GetMethod().ReflectedType.ToString() & vbCrLf & STrack.GetMethod().Name
        Finally
            ' Repeats the restore steps so every exit path, including exceptions and early
            ' returns, leaves the form usable and the animation stopped.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            'アニメーション停止
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F5処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        ' Collects exception text for the single message box in Finally.
        Dim strMsg As String = "" 'エラーメッセージ
        ' Becomes True only after validation passes and the update worker is launched. While True,
        ' Finally leaves the form disabled with the wait cursor, because the update is still
        ' running in the background.
        Dim bSts As Boolean = False 'F5ボタンロック状態

        Try
            '編集エディタ非表示
            HideEditor(True)

            ' The form is disabled before validation. Any failed check exits with bSts still
            ' False, so Finally re-enables it.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            'アニメーション停止
            Ani_ProgressRev1.EndDsp()

            '登録前チェック
            Select Case m_curTaisyo

                ' List view: the whole grid is checked. A negative result means the check failed
                ' and the update is not started.
                Case enmTaisyo.Itiran '一覧の場合
                    If FncErrCheckItiran() < 0 Then
                        Exit Sub
                    End If

                ' Individual view: only the entry controls are checked. A value of m_curTaisyo
                ' matching neither case skips validation and goes straight to the update.
                Case enmTaisyo.Kobetu '個別入力画面の場合
                    If FncErrCheckKobetu() < 0 Then
                        Exit Sub
                    End If

            End Select

            ' Set before the worker starts so Finally knows the background update owns the form's
            ' disabled state from here on.
            bSts = True
            'DBの更新処理（バックグラウンドで実行）
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim STrack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & STrack.GetMethod().ReflectedType.ToString() & vbCrLf & STrack.GetMethod().Name
        Finally
            ' The error message is shown before the form is re-enabled.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
            If bSts = False Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                'アニメーション停止
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F6キー押下処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        ' Any exception message is shown once in Finally, which always re-enables the form and
        ' stops the animation.
        Dim strMsg As String = ""

        Try

            ' The list and individual views discard and reset in different ways.
            Select Case m_curTaisyo

                Case enmTaisyo.Itiran '一覧の場合

                    '編集エディタ非表示
                    HideEditor(True)

                    'データの更新がある場合、注意メッセージを表示する
                    If btnF5.Enabled = True Then
                        ' The default button is Yes, so pressing Enter discards. On No, the grid
                        ' editor is put back on the remembered cell, or on row 0's code cell when
                        ' no current row is recorded (m_curRow below 0).
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                            '編集エディタ表示
                            If m_curRow < 0 Then
                                ShowEditor(0, enmCol.Cd)
                            Else
                                ShowEditor(m_curRow, m_curCol)
                            End If
                            ' Leaving here still runs Finally; nothing in the grid has been
                            ' changed yet.
                            Exit Sub
                        End If
                    End If

                    '登録処理
                    spdMaster.ActiveSheet.RowCount = 0

                    ' After all rows are cleared, this leaves the single blank entry row at index
                    ' 0. Its return value is not checked here.
                    SpdAddRow()

                    'フォーカス位置をセット
                    '商品区分列に移動する
                    spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount + 1)
                    spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                    spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
                    spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                    'エディタと説明をセット
                    ShowEditor(0, enmCol.DelBtn)

                    '説明をクリア
                    lblSetumei.Text = ""
                    ' Clears the description and current-name labels so nothing from the discarded
                    ' rows remains.
                    lblCurrentName.Text = ""

                    'ツールバーボタンのセット
                    txtJoken.Text = ""
                    ' Clears the search condition box and gives it focus, so the user can enter a
                    ' new condition.
                    Me.ActiveControl = txtJoken

                    ' Returns to the same list-initial mode used after a fresh load.
                    SubChangeMode(FRM_M42_001.MyMode.ItiranInit)


                ' Individual view: unsaved input is detected the same way, by whether F5 is
                ' enabled.
                Case enmTaisyo.Kobetu '個別入力画面の場合
                    '1.入力内容の削除確認
                    '（データの更新がある場合） 
                    ''確認メッセージを表示し、「いいえ」が選択された場合は処理を終了する
                    If btnF5.Enabled = True Then
                        ' On No, focus returns to the first name box and the input is kept.
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtNm1
                            Exit Sub
                        End If
                    End If
                    '２．コントロールの初期化
                    KobetuInitContorl()
                    '３．フォーカスセット
                    Me.ActiveControl = txtCd
                    ' Controls are reset and focus goes to the code box, so the next entry starts
                    ' from a supplier code in the individual-initial mode.
                    SubChangeMode(FRM_M42_001.MyMode.KobetuInit)

            End Select

        Catch ex As Exception
            Dim STrack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & STrack.GetMethod().ReflectedType.ToString() & vbCrLf & STrack.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            'アニメーション停止
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F7キー押下処理
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
        '処理なし
    End Sub

    ''' <summary>
    ''' F8キー押下処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

        ' Any exception message is shown once in Finally, which always re-enables the form.
        Dim strMsg As String = ""

        Try


            '入力内容の更新がある場合、確認メッセージを表示する
            If btnF5.Enabled = True Then
                ' The default button is No, so pressing Enter keeps the unsaved input. Declining
                ' restores focus according to the current view and then exits without switching.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then

                    'もし更新処理が入ればここに編集エディタのフォーカスセットが入る

                    'フォーカスをテキストボックスへセット
                    Select Case m_curTaisyo

                        Case enmTaisyo.Itiran
                            ' List view: the editor reopens on the grid's active cell.
                            ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)

                        Case enmTaisyo.Kobetu
                            ' An editable code box means a new record, so focus goes there. A
                            ' read-only code box means an existing record, so focus goes to the
                            ' first name box.
                            If txtCd.ReadOnly = False Then
                                Me.ActiveControl = txtCd
                            Else
                                'コードが読み取り専用（修正モード）であればテキストボックスにフォーカスセット
                                Me.ActiveControl = txtNm1
                            End If

                    End Select
                    ' Leaving here still runs Finally, which is harmless because this handler
                    ' never disabled the form.
                    Exit Sub
                End If
            End If

            Select Case m_curTaisyo

                ' Switches from the list to the individual view, loading the current row if there
                ' is one.
                Case enmTaisyo.Itiran '一覧の場合

                    '編集エディタ非表示
                    HideEditor(True)
                    ' m_curRow must lie within the sheet's rows. The value in column index 2 of
                    ' that row is passed as the supplier code. Otherwise an empty code opens the
                    ' individual view in new mode.
                    If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                        ShowKobetuPanel(SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 2))
                    Else
                        ShowKobetuPanel("")  '新規モード
                    End If

                ' Any view other than the list returns to the list view.
                Case Else '個別入力画面の場合
                    ShowItiranPanel()
            End Select

        Catch ex As Exception
            Dim STrack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & STrack.GetMethod().ReflectedType.ToString() & vbCrLf & STrack.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            'アニメーション停止
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F9キー押下処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        ' Any exception or delete-failure message is shown once in Finally.
        Dim strMsg As String = ""

        Try

            '処理確認メッセージ(データの更新がある場合）
            'メッセージを表示し「いいえ」を選択した場合はフォーカスをセットして処理を抜け出す
            If MessageBox.Show("表示中の仕入先を削除してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                ''フォーカスセット
                Me.ActiveControl = txtNm1
                Exit Sub
            End If

            ' The form is locked while the delete runs. Finally re-enables it on every path.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '削除処理
            FK01.FK01_WriteOpeLog("削除", "仕入先コード: " & txtCd.Text)

            ' Deletes by the code in the individual view's code box. A negative return means
            ' failure, and the exit lets Finally show whatever ended up in strMsg.
            If MDL_M42_Main.m_clsSirsk.FncDelete(txtCd.Text, True, strMsg) < 0 Then
                Exit Sub
            End If

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' After a successful delete, the individual view is reset to new mode with an empty
            ' code.
            ShowKobetuPanel("")  '新規モード

        Catch ex As Exception
            Dim STrack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & STrack.GetMethod().ReflectedType.ToString() & vbCrLf & STrack.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            'アニメーション停止
            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F10キー押下処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        ' Has no Try block, so an exception here goes to the caller, and the F10 button state is
        ' not restored on that path.
        Dim frmM42002 As New FRM_M42_002

        ' Marks F10 as in use while the modal dialog is open and back to usable after it closes.
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.InUse)

        '一覧作成画面を開く
        frmM42002.ShowDialog(Me)

        ' A form shown with ShowDialog is not disposed when closed, so it is disposed explicitly.
        frmM42002.Dispose()
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)

    End Sub

    ''' <summary>
    ''' F11キー押下処理
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        ' Any exception message is shown once in Finally.
        Dim strMsg As String = ""

        ' Declared outside Try so Finally can dispose the dialog if an exception occurs while it
        ' is still held.
        Dim frmM42004 As FRM_M42_004 = Nothing '新仕入先入力画面

        Try

            Select Case m_curTaisyo

                ' List view: duplicates the active row into the blank entry row at the bottom.
                Case enmTaisyo.Itiran '一覧の場合
                    Dim spdObject As FarPoint.Win.Spread.SheetView
                    Dim intRowTo As Integer       'コピー先シートの行インデックス

                    spdObject = spdMaster.ActiveSheet

                    '最終行（新規行）であれば処理を行わない
                    If spdObject.ActiveRowIndex = spdObject.RowCount - 1 Then
                        ' The last row is the blank entry row, so there is nothing to copy when it
                        ' is active.
                        Exit Sub
                    End If

                    '編集エディタ非表示
                    HideEditor(True)

                    'コピー先最終行インデックス
                    intRowTo = spdObject.RowCount - 1

                    ' Example: with 4 data rows plus the blank row at index 4, and row 1 active,
                    ' row 1's values are copied into row 4. SpdAddRow then appends a new blank row
                    ' at index 5.
                    Dim intRowFr As Integer = spdObject.ActiveRowIndex   'コピー元行インデックス

                    ' Copies by Value every column from the code column through the usage-category
                    ' name column, relying on the enum order. Later columns, such as the transfer
                    ' fields, dates, inputter and counter, are not copied.
                    For intColIdx As Integer = enmCol.Cd To enmCol.SiyoKbnNm
                        spdObject.Cells(intRowTo, intColIdx).Value = spdObject.Cells(intRowFr, intColIdx).Value
                    Next intColIdx

                    ' The copied row gets the same cell locks that loaded rows receive, limited to
                    ' that single row.
                    If SetSpdCellLock(intRowTo, intRowTo, strMsg) < 0 Then
                        Exit Sub
                    End If

                    '仕入先行追加
                    If SpdAddRow() < 0 Then Exit Sub

                    'スプレッドの行を黄色にする 金額合計行以外
                    spdObject.RowHeader.Rows(intRowTo).BackColor = FK01.gcolorChangeRow

                    spdMaster.ActiveSheet.SetActiveCell(intRowTo, enmCol.Rm)
                    ' Scrolls the copied row to the top-left, then moves to the delete-button
                    ' column with Nearest so the view stays put.
                    spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                    spdMaster.ActiveSheet.SetActiveCell(intRowTo, enmCol.DelBtn)
                    spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                    'エディタと説明をセット
                    ShowEditor(intRowTo, enmCol.Cd)
                    ' The editor and description open on the copied row's code column.
                    ShowSetumei(intRowTo, enmCol.Cd)

                    spdObject = Nothing

                    ' Switches to the list-changed mode, since the grid now holds an unsaved row.
                    SubChangeMode(MyMode.ItiranChanged)

                Case enmTaisyo.Kobetu '個別入力画面の場合
                    ' Individual view: a dialog asks for the new supplier code, starting from the
                    ' current code.
                    frmM42004 = New FRM_M42_004
                    '仕入先コードを新規入力画面の仕入先コードに入れておく
                    frmM42004.txtNewSirskCd.Text = txtCd.Text

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.InUse)

                    '新仕入先入力画面を開く
                    If frmM42004.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                        frmM42004.Dispose()
                        frmM42004 = Nothing
                        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)
                        Exit Sub
                    End If

                    'コントロールの値設定
                    '仕入先コード
                    lblMode.Text = "新規"
                    lblMode.BackColor = FK01.gcolorModeNew '色を青色にする
                    txtCd.Text = frmM42004.txtNewSirskCd.Text
                    lblMntYmd.Text = ""  '最終更新日
                    lblInpman.Text = ""  '入力者
                    ' A new record starts its update counter display at zero.
                    lblCnter.Text = "0回" 'カウンタ
                    frmM42004.Dispose()
                    ' Cleared after disposal so the Finally check skips the second disposal.
                    frmM42004 = Nothing
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    '名称１にフォーカス
                    Me.ActiveControl = txtNm1

                    '個別新規追加状態
                    SubChangeMode(MyMode.KobetuAdd)

            End Select

        Catch ex As Exception
            Dim STrack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & STrack.GetMethod().ReflectedType.ToString() & vbCrLf & STrack.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
            ' The dialog is still held here only when an exception skipped the normal disposal
            ' above.
            If Not (frmM42004 Is Nothing) Then
                frmM42004.Dispose()
                frmM42004 = Nothing
            End If
        End Try
    End Sub

End Class
