' Shows context help for whichever control gets focus and drives keyboard navigation inside the
' grid spdMaster while it is edited in list mode. Enter events on the detail controls pass a fixed
' pair of arguments to ShowSetumei, and the function-key and search controls write literal text
' into lblSetumei. In list mode, key events from the floating editor controls go to
' FncItiranKeyDown. That routine hides the current editor and calls ShowEditor for a target cell
' worked out from m_curRow and m_curCol. SetItiranCboList records those two fields when it fills
' the combo editor, and the lookup handler reads them too. ProcessDialogKey sends Tab out of the
' grid editors. In both Try routines an exception is turned into a message string and shown in a
' warning dialog from Finally, so it never reaches the caller.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.Runtime.InteropServices

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------
    ''' <summary>
    ''' EnterSubでテキストボックスが入力待ちになったときに表示する旨
    ''' </summary>
    ''' <param name="sender">EnterSubテキストボックスオブジェクト</param>
    ''' <param name="e">EventArgs</param>
    '----------------------------------------------------------------------
    Private Sub txtCd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtCd.Enter _
              , txtNm1.Enter _
              , txtKm.Enter _
              , txtHinBnrCd1.Enter _
              , txtRm.Enter _
              , cboHinSyuCd.Enter _
              , radSiyoOn.Enter, radSiyoOff.Enter _
              , txtHinBnrCd2.Enter _
              , txtHinBnrCd3.Enter _
              , txtSeibiBnrCd.Enter _
              , txtComment.Enter _
              , cboTanpinFl.Enter _
              , cboKizaiFl.Enter _
              , cboNouhinPrinFl.Enter _
              , cboTaniNm.Enter _
              , txtTaniJur.Enter _
              , txtHinKbn1.Enter, txtHinKbn2.Enter, txtHinKbn3.Enter, txtHinKbn4.Enter, txtHinKbn5.Enter _
              , cboJigyou.Enter _
              , cboZaikoYouhi.Enter _
              , cboKngHsuFl.Enter _
              , cboKakerituYouhi.Enter _
              , cboGenkaHou.Enter _
              , cboTanaHou.Enter _
              , cboKazeiUricd.Enter _
              , cboKazeiSircd.Enter _
              , chkWrentalFl.Enter _
              , cboIdleValidKbn.Enter _
              , txtHosyoNissu.Enter _
              , txtSeibiNissu.Enter _
              , txtTokskCd.Enter _
              , txtSirskCd.Enter _
              , txtBikou.Enter _
              , txtBikou2.Enter _
              , txtBikou3.Enter _
              , chkSyokeihiFl.Enter _
              , txtBugyoKariKmk.Enter _
              , txtDaijinKariKmk.Enter _
              , txtYayoiKariKmk.Enter _
              , chkKariHjoFl.Enter _
              , txtBugyoKariHjo.Enter _
              , txtDaijinKariHjo.Enter _
              , txtYayoiKariHjo.Enter _
              , txtHgenTnkNuki.Enter _
              , txtHuriTnkNuki.Enter _
              , txtUriTnk1_Nuki.Enter _
              , txtUriTnk2_Nuki.Enter _
              , txtUriTnk3_Nuki.Enter _
              , txtUriTnk4_Nuki.Enter _
              , txtHsirTnkNuki.Enter _
              , txtHGenTnkNukiKihon.Enter _
              , txtHuriTnkNukiKihon.Enter _
              , txtUriTnk1_NukiKihon.Enter _
              , txtUriTnk2_NukiKihon.Enter _
              , txtUriTnk3_NukiKihon.Enter _
              , txtUriTnk4_NukiKihon.Enter _
              , txtHgenTnkNukiRent.Enter _
              , txtHuriTnkNukiRent.Enter _
              , txtUriTnk1_NukiRent.Enter _
              , txtUriTnk2_NukiRent.Enter _
              , txtUriTnk3_NukiRent.Enter _
              , txtUriTnk4_NukiRent.Enter _
              , txtHgenTnkNukiHi.Enter _
              , txtHuriTnkNukiHi.Enter _
              , txtUriTnk1_NukiHi.Enter _
              , txtUriTnk2_NukiHi.Enter _
              , txtUriTnk3_NukiHi.Enter _
              , txtUriTnk4_NukiHi.Enter _
              , txtHgenTnkNukiTuki.Enter _
              , txtHuriTnkNukiTuki.Enter _
              , txtUriTnk1_NukiTuki.Enter _
              , txtUriTnk2_NukiTuki.Enter _
              , txtUriTnk3_NukiTuki.Enter _
              , txtUriTnk4_NukiTuki.Enter _
              , txtMessonTnkNuki.Enter _
              , txtMessonGenTnkNuki.Enter _
              , txtZaikoTnkNuki.Enter _
              , txtHinCd_Accessory_1.Enter _
              , txtHinCd_Accessory_2.Enter _
              , txtHinCd_Accessory_3.Enter _
              , txtHinCd_Accessory_4.Enter _
              , txtHinCd_Accessory_5.Enter _
              , txtHinCd_Accessory_6.Enter _
              , txtHinCd_Accessory_7.Enter _
              , txtHinCd_Accessory_8.Enter _
              , txtHinCd_Accessory_9.Enter _
              , txtHinCd_Accessory_10.Enter _
              , txtSur_Accessory_1.Enter _
              , txtSur_Accessory_2.Enter _
              , txtSur_Accessory_3.Enter _
              , txtSur_Accessory_4.Enter _
              , txtSur_Accessory_5.Enter _
              , txtSur_Accessory_6.Enter _
              , txtSur_Accessory_7.Enter _
              , txtSur_Accessory_8.Enter _
              , txtSur_Accessory_9.Enter _
              , txtSur_Accessory_10.Enter

        '処理区分によってコメント出力を行う
        If sender Is txtCd Then
            ' Each control is matched by reference with Is, and the first branch that matches
            ' wins, so a control can map to only one help entry. The pair passed to ShowSetumei is
            ' fixed per control, and related controls share a pair: all five txtHinKbn boxes use
            ' (0, 31), both usage radio buttons use (0, 104), and the ten accessory code and
            ' quantity boxes use 105 and 115.
            ShowSetumei(0, 3)
        ElseIf sender Is txtNm1 Then
            ' Entering the first name box also connects the IME reading to txtKm in katakana mode,
            ' so text composed in txtNm1 produces its reading in the kana field without a second
            ' entry.
            ShowSetumei(0, 6)
            'NMtoKMの連結
            ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(txtKm, ReadingStringOutputMode.Katakana))
            ' Only in KobetuAdd mode, and only when the name is blank after trimming, the name is
            ' prefilled from lblHinBnrNm2. A name the user already typed is never overwritten, and
            ' other modes leave the box as it is.
            If m_mode = MyMode.KobetuAdd And txtNm1.Text.Trim = "" Then
                txtNm1.Text = lblHinBnrNm2.Text
            End If
        ElseIf sender Is txtKm Then
            ShowSetumei(0, 7)
        ElseIf sender Is txtRm Then
            ShowSetumei(0, 8)
        ElseIf sender Is cboHinSyuCd Then
            ShowSetumei(0, 10)
        ElseIf sender Is radSiyoOn OrElse sender Is radSiyoOff Then
            ShowSetumei(0, 104)
        ElseIf sender Is txtHinBnrCd1 Then
            ShowSetumei(0, 4)
        ElseIf sender Is txtHinBnrCd2 Then
            ShowSetumei(0, 18)
        ElseIf sender Is txtHinBnrCd3 Then
            ShowSetumei(0, 20)
        ElseIf sender Is txtSeibiBnrCd Then
            ShowSetumei(0, 22)
        ElseIf sender Is txtGazoPath Then
            '高速化対応で将来用に用意
            ShowSetumei(0, 25)
        ElseIf sender Is txtComment Then
            ShowSetumei(0, 26)
        ElseIf sender Is cboTanpinFl Then
            ShowSetumei(0, 17)
        ElseIf sender Is cboKizaiFl Then
            ShowSetumei(0, 13)
        ElseIf sender Is cboNouhinPrinFl Then
            ShowSetumei(0, 28)
        ElseIf sender Is cboTaniNm Then
            ShowSetumei(0, 11)
        ElseIf sender Is txtTaniJur Then
            ShowSetumei(0, 24)
        ElseIf sender Is txtHinKbn1 OrElse sender Is txtHinKbn2 OrElse sender Is txtHinKbn3 OrElse sender Is txtHinKbn4 OrElse sender Is txtHinKbn5 Then
            ShowSetumei(0, 31)
        ElseIf sender Is cboJigyou Then
            ShowSetumei(0, 30)
        ElseIf sender Is cboZaikoYouhi Then
            ShowSetumei(0, 15)
        ElseIf sender Is cboKngHsuFl Then
            ShowSetumei(0, 37)
        ElseIf sender Is cboKakerituYouhi Then
            ShowSetumei(0, 39)
        ElseIf sender Is cboGenkaHou Then
            ShowSetumei(0, 41)
        ElseIf sender Is cboTanaHou Then
            ShowSetumei(0, 43)
        ElseIf sender Is cboKazeiUricd Then
            ShowSetumei(0, 45)
        ElseIf sender Is cboKazeiSircd Then
            ShowSetumei(0, 47)
        ElseIf sender Is chkWrentalFl Then
            ShowSetumei(0, 49)
        ElseIf sender Is cboIdleValidKbn Then
            ShowSetumei(0, 52)
        ElseIf sender Is txtHosyoNissu Then
            ShowSetumei(0, 50)
        ElseIf sender Is txtSeibiNissu Then
            ShowSetumei(0, 53)
        ElseIf sender Is txtTokskCd Then
            ShowSetumei(0, 54)
        ElseIf sender Is txtSirskCd Then
            ShowSetumei(0, 56)
        ElseIf sender Is txtBikou Then
            ShowSetumei(0, 58)
        ElseIf sender Is txtBikou2 Then
            ShowSetumei(0, 59)
        ElseIf sender Is txtBikou3 Then
            ShowSetumei(0, 60)
        ElseIf sender Is chkSyokeihiFl Then
            ShowSetumei(0, 61)
        ElseIf sender Is txtBugyoKariKmk Then
            ShowSetumei(0, 62)
        ElseIf sender Is txtDaijinKariKmk Then
            ShowSetumei(0, 63)
        ElseIf sender Is txtYayoiKariKmk Then
            ShowSetumei(0, 64)
        ElseIf sender Is chkKariHjoFl Then
            ShowSetumei(0, 65)
        ElseIf sender Is txtBugyoKariHjo Then
            ShowSetumei(0, 66)
        ElseIf sender Is txtDaijinKariHjo Then
            ShowSetumei(0, 67)
        ElseIf sender Is txtYayoiKariHjo Then
            ShowSetumei(0, 68)
            '価格
            '売上
        ElseIf sender Is txtHgenTnkNuki Then
            ShowSetumei(0, 69)
        ElseIf sender Is txtHuriTnkNuki Then
            ShowSetumei(0, 70)
        ElseIf sender Is txtUriTnk1_Nuki Then
            ShowSetumei(0, 71)
        ElseIf sender Is txtUriTnk2_Nuki Then
            ShowSetumei(0, 72)
        ElseIf sender Is txtUriTnk3_Nuki Then
            ShowSetumei(0, 73)
        ElseIf sender Is txtUriTnk4_Nuki Then
            ShowSetumei(0, 74)
        ElseIf sender Is txtHsirTnkNuki Then
            ShowSetumei(0, 75)
            '仕入
        ElseIf sender Is txtHGenTnkNukiKihon Then
            ShowSetumei(0, 76)
        ElseIf sender Is txtHuriTnkNukiKihon Then
            ShowSetumei(0, 77)
        ElseIf sender Is txtUriTnk1_NukiKihon Then
            ShowSetumei(0, 78)
        ElseIf sender Is txtUriTnk2_NukiKihon Then
            ShowSetumei(0, 79)
        ElseIf sender Is txtUriTnk3_NukiKihon Then
            ShowSetumei(0, 80)
        ElseIf sender Is txtUriTnk4_NukiKihon Then
            ShowSetumei(0, 81)
            '標品
            '売上
        ElseIf sender Is txtHgenTnkNukiRent Then
            ShowSetumei(0, 82)
        ElseIf sender Is txtHuriTnkNukiRent Then
            ShowSetumei(0, 83)
        ElseIf sender Is txtUriTnk1_NukiRent Then
            ShowSetumei(0, 84)
        ElseIf sender Is txtUriTnk2_NukiRent Then
            ShowSetumei(0, 85)
        ElseIf sender Is txtUriTnk3_NukiRent Then
            ShowSetumei(0, 86)
        ElseIf sender Is txtUriTnk4_NukiRent Then
            ShowSetumei(0, 87)

        ElseIf sender Is txtHgenTnkNukiHi Then
            ShowSetumei(0, 88)
        ElseIf sender Is txtHuriTnkNukiHi Then
            ShowSetumei(0, 89)
        ElseIf sender Is txtUriTnk1_NukiHi Then
            ShowSetumei(0, 90)
        ElseIf sender Is txtUriTnk2_NukiHi Then
            ShowSetumei(0, 91)
        ElseIf sender Is txtUriTnk3_NukiHi Then
            ShowSetumei(0, 92)
        ElseIf sender Is txtUriTnk4_NukiHi Then
            ShowSetumei(0, 93)

        ElseIf sender Is txtHgenTnkNukiTuki Then
            ShowSetumei(0, 94)
        ElseIf sender Is txtHuriTnkNukiTuki Then
            ShowSetumei(0, 95)
        ElseIf sender Is txtUriTnk1_NukiTuki Then
            ShowSetumei(0, 96)
        ElseIf sender Is txtUriTnk2_NukiTuki Then
            ShowSetumei(0, 97)
        ElseIf sender Is txtUriTnk3_NukiTuki Then
            ShowSetumei(0, 98)
        ElseIf sender Is txtUriTnk4_NukiTuki Then
            ShowSetumei(0, 99)
        ElseIf sender Is txtMessonTnkNuki Then
            ShowSetumei(0, 100)
        ElseIf sender Is txtMessonGenTnkNuki Then
            ShowSetumei(0, 101)
        ElseIf sender Is txtZaikoTnkNuki Then
            ShowSetumei(0, 102)
            'アクセサリ
        ElseIf sender Is txtHinCd_Accessory_1 OrElse sender Is txtHinCd_Accessory_2 OrElse sender Is txtHinCd_Accessory_3 OrElse sender Is txtHinCd_Accessory_4 _
            OrElse sender Is txtHinCd_Accessory_5 OrElse sender Is txtHinCd_Accessory_6 OrElse sender Is txtHinCd_Accessory_7 OrElse sender Is txtHinCd_Accessory_8 OrElse sender Is txtHinCd_Accessory_9 OrElse sender Is txtHinCd_Accessory_10 Then
            ShowSetumei(0, 105)
        ElseIf sender Is txtSur_Accessory_1 OrElse sender Is txtSur_Accessory_2 OrElse sender Is txtSur_Accessory_3 OrElse sender Is txtSur_Accessory_4 _
            OrElse sender Is txtSur_Accessory_5 OrElse sender Is txtSur_Accessory_6 OrElse sender Is txtSur_Accessory_7 OrElse sender Is txtSur_Accessory_8 OrElse sender Is txtSur_Accessory_9 OrElse sender Is txtSur_Accessory_10 Then
            ShowSetumei(0, 115)
        Else
            ' A sender with no branch, for example a control added to the Handles list without a
            ' matching ElseIf, clears the help label so text from the previous control does not
            ' stay on screen.
            lblSetumei.Text = ""
        End If
    End Sub


    '*------------------------------------------------------------------------------*
    '*　処理概要：ボタンのEnter処理　　　　　　　　　　　                          *
    '*　パラメータ説明：なし                                                        *
    '*　戻り値：なし                                                                *
    '*------------------------------------------------------------------------------*
    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
                            Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter _
                            , btnF10.Enter, btnF11.Enter, btnF12.Enter _
                            , btnHyoji.Enter, txtJoken.Enter _
                            , radSearchCd.Enter, radSearchNm.Enter, radSearchKm.Enter, cboItiranJigyou.Enter _
                            , cboFindHinSyuCd.Enter

        ' The branch is chosen by the control's Name string, not by reference. Renaming a control
        ' in the designer sends it silently to Case Else, which clears the label. cboFindHinSyuCd
        ' is in the Handles list but has no Case, so focusing it also clears the label.
        Select Case DirectCast(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                ' F7 has no help text and clears the label, the same as Case Else.
                lblSetumei.Text = ""
            Case "btnF8"
                ' The F8 caption is placed into the message twice, so the help follows whatever
                ' text the button shows now. If btnF8.Text is a given caption, the label reads
                ' that caption in brackets followed by the sentence saying the display changes to
                ' it.
                lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case "btnF9"
                lblSetumei.Text = "【削除】表示中の商品を削除します"
            Case "btnF10"
                '具体的な印刷内容を追記
                lblSetumei.Text = "【印刷、出力】商品の印刷、エクセル出力、テキスト出力します"
            Case "btnF11"
                lblSetumei.Text = "【複写】現在選択中の商品を新規商品に複写します"
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case "cboItiranJigyou"
                lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd"
                lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm"
                lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm"
                lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken"
                lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji"
                lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            ' Any other sender, such as btnF9 renamed or cboFindHinSyuCd, leaves the label empty.
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub
    '*----------------------------------------------------------------------------*
    '*　処理概要：一覧操作コンボボックスのリストに要素を加える                    *
    '*　パラメータ説明：p_Row 行, p_Col 列                                        *
    '*　備考：一覧入力の際使用                                                    *
    '*----------------------------------------------------------------------------*
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' wk_Err stays empty unless the Catch fills it, and Finally uses an empty string to mean
        ' success, so no dialog appears on the normal path.
        Dim wk_Err As String = ""
        Dim I% = 0
        Dim No As Integer

        Dim ListObj As List(Of MstDef.gtypValList) = Nothing

        Try
            ' The target cell is stored in the form-level fields before anything else.
            ' FncItiranKeyDown and txtItiranMstCd_SansyoSelected later read m_curRow and m_curCol
            ' to know which cell the editor belongs to.
            m_curCol = PI_Col
            m_curRow = PI_Row

            '一度クリアしてから
            cboItiranCombo.Items.Clear()
            'リードオンリーを解除
            cboItiranCombo.ReadOnly = False

            ' The column decides the source of the items. The office column copies the detail
            ' form's cboJigyou items, text and Tag, one by one. The other listed columns point
            ' ListObj at a shared list in MDL_M52_Main. A column with no Case leaves ListObj as
            ' Nothing, so the combo stays empty.
            Select Case m_curCol
                Case enmCol.JigyouRm '事業所
                    For I = 0 To cboJigyou.Items.Count - 1
                        cboItiranCombo.AddList(Me.cboJigyou.Items(I).Text, Me.cboJigyou.Items(I).Tag)
                    Next
                Case enmCol.ZaikoYouhiNm '在庫要否
                    ListObj = MDL_M52_Main.m_listZaikoYouhi
                Case enmCol.KazeiUriRm '外税売上
                    ListObj = MDL_M52_Main.m_listKazeiUri
                Case enmCol.KazeiSirRm '外税仕入
                    ListObj = MDL_M52_Main.m_listKazeiSir
                Case enmCol.KngHsuFlNm '金額端数区分
                    ListObj = MDL_M52_Main.m_listKngHsuFl
                Case enmCol.KakerituYouhiNm '掛率
                    ListObj = MDL_M52_Main.m_listKakerituYouhi
                Case enmCol.GenkaHouNm '原価方法
                    ListObj = MDL_M52_Main.m_listGenkaHou
                Case enmCol.TanaHouNm '棚卸方法
                    ListObj = MDL_M52_Main.m_listTanaHou
                Case enmCol.JisyaTasyaFlNm '自社他社区分
                    ListObj = MDL_M52_Main.m_listJisyaTasyaFl
                Case enmCol.IdleValidKbnNm 'リース上段
                    ListObj = MDL_M52_Main.m_listIdleValidKbn
                Case enmCol.TanpinFlNm '単品区分
                    ListObj = MDL_M52_Main.m_listTanpinFl
                Case enmCol.KizaiFlNm '在庫品区分
                    ListObj = MDL_M52_Main.m_listKizaiFl
                Case enmCol.NouhinPrinFlNm '納品書印刷
                    ListObj = MDL_M52_Main.m_listNouhinPrinFl
                Case enmCol.SiyoKbnNm '使用区分
                    ListObj = MDL_M52_Main.m_listSiyoKbn

            End Select

            'リストオブジェクトの中身をセット
            If ListObj IsNot Nothing Then
                ' Each gtypValList entry adds its nm as the display text and its value as the item
                ' value, in list order. An empty list adds nothing, and the selection call below
                ' then has nothing to match.
                For No = 0 To ListObj.Count - 1
                    cboItiranCombo.AddList(ListObj(No).nm, ListObj(No).value)
                Next
            End If

            ' The current selection is taken from the text of the cell one column to the left of
            ' the edited cell. The display-name column therefore relies on the column before it
            ' holding the text to look up. For example, with PI_Col = 12, the text of cell
            ' (PI_Row, 11) is passed to FK04_GetComboSelectIndex.
            FK04.FK04_GetComboSelectIndex(CObj(cboItiranCombo), spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names SetItiranCboList
            ' and its declaring type below the exception text. The error is not rethrown.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            wk_Err = ex.Message & vbCrLf & vbCrLf & _
            sf.GetMethod.ReflectedType.ToString() & vbCrLf & _
            sf.GetMethod.Name
        Finally
            ' Showing the dialog in Finally makes sure a failure is reported after the Try block
            ' has been left; the caller continues without knowing.
            If Not wk_Err = "" Then
                MessageBox.Show(wk_Err, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    '*------------------------------------------------------------------------------*
    '*　処理概要：一覧モードで使用するキーイベントハンドラ　　　　　　　　　　　　 *
    '*　パラメータ説明：なし                                                        *
    '*　戻り値：なし                                                                *
    '*------------------------------------------------------------------------------*
    Private Sub txtJigyouCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles txtItiranCd.KeyDown, txtItiranDate.KeyDown, txtItiranNum.KeyDown, _
                                    cboItiranCombo.KeyDown, cboItiranTaniNm.KeyDown, txtItiranStr.KeyDown, _
                                    txtItiranMstCd.KeyDown, txtItiranMultiLine.KeyDown, txtItiranHinBnr2.KeyDown, _
                                    txtItiranHinBnr1.KeyDown, txtItiranHinBnr3.KeyDown, txtItiranDaijinHjo.KeyDown, _
                                    txtItiranDaijinKmk.KeyDown, txtItiranYayoiHjo.KeyDown, txtItiranBugyoHjo.KeyDown, _
                                    txtItiranBugyoKmk.KeyDown

        ' All sixteen grid editor controls share one navigation routine. Its Boolean result is
        ' ignored here, and the effect on the key comes only from e.Handled, which the routine
        ' sets.
        FncItiranKeyDown(sender, e)
    End Sub
    '*------------------------------------------------------------------------------*
    '*　処理概要：一覧モードで使用する矢印キーイベントハンドラ　　　　　　　　　　 *
    '*　パラメータ説明：なし                                                        *
    '*　戻り値：なし                                                                *
    '*------------------------------------------------------------------------------*
    Private Sub txtJigyouCd_KeyDownArrow(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles txtItiranNum.KeyDownArrow

        ' The number editor also raises KeyDownArrow, and it goes to the same routine, so arrow
        ' keys in txtItiranNum follow the same navigation rules as the other editors.
        FncItiranKeyDown(sender, e)
    End Sub
    '*------------------------------------------------------------------------------*
    '*　処理概要：一覧モードで発生するキーイベントをオーバーライド　　　　　　　　 *
    '*　パラメータ説明：keyData キーコード  　　　　　                             *
    '*　戻り値：Boolean                                                             *
    '*------------------------------------------------------------------------------*
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' The test looks at the first nine characters of the active control's name. That length is
        ' exactly "txtItiran" or "cboItiran", so every grid editor and the list combo match by
        ' naming convention alone. A new grid editor gets this Tab behaviour only if its name
        ' starts with one of these prefixes.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                ' Tab in a grid editor moves focus to the next tab-stop control after spdMaster,
                ' searching forward through nested controls and wrapping, instead of going to a
                ' neighbouring editor. Returning True tells WinForms the key was processed. All
                ' other keys, and all keys outside the grid editors, go to the base handling.
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    '*------------------------------------------------------------------------------*
    '*　処理概要：一覧モードで使用するキーイベントハンドラ　　　　　　　　　　　　 *
    '*　パラメータ説明：なし                                                        *
    '*　戻り値：なし                                                                *
    '*------------------------------------------------------------------------------*
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean

        ' The routine returns e.Handled. Every path that does not move the editor leaves e.Handled
        ' unchanged, so the editor control keeps the key for its own caret or list handling. Only
        ' the unmodified keys Enter, Up, Down, Left, Right, Home and End are acted on; a key held
        ' with Ctrl, Alt or Shift is passed through.
        Dim wk_Err As String = ""
        Dim wk_row%, wk_col%

        Try
            ' While the sender's drop-down list is open, all keys are left to the list, so Up and
            ' Down change the list selection instead of moving to another row.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try 'コンボが開いていれば抜ける

            Select Case e.KeyCode
                Case Keys.Enter
                    '*--------------------------------------------------------------
                    '* Enter：つぎのセルを探してとんでいく
                    '*--------------------------------------------------------------
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Handled is set first so the editor does not also process Enter. Then the
                        ' current editor is hidden. SubSearchNextCell starts from m_curRow and
                        ' m_curCol, its result coordinates are read back from wk_row and wk_col,
                        ' and ShowEditor opens the editor at that cell.
                        e.Handled = True

                        'ここまで来たらエディタを消して
                        HideEditor(True)
                        'つぎのセルに飛ばす
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, wk_row, wk_col)
                        ShowEditor(wk_row, wk_col)
                    End If
                Case Keys.Up
                    '*--------------------------------------------------------------
                    '* Up：1行上のセルへとんでいく(1ページめ)
                    '*--------------------------------------------------------------
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' On the first row, Up does nothing and is not marked handled; row 0 is a
                        ' hard stop, so Up never moves focus to another page.
                        If m_curRow = 0 Then
                            'ページ送りはさせない
                            Exit Try
                        Else
                            ' Up keeps the column and moves one row up. For example, m_curRow = 4
                            ' and m_curCol = 7 give the target (3, 7).
                            e.Handled = True
                            HideEditor(True)
                            wk_row = m_curRow - 1
                            wk_col = m_curCol
                            ShowEditor(wk_row, wk_col)
                        End If
                    End If
                Case Keys.Down
                    '*--------------------------------------------------------------
                    '* Down：1行下のセルへとんでいく
                    '*--------------------------------------------------------------
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' On the last row, Down is not handled, so it never goes past RowCount -
                        ' 1. Otherwise Down keeps the column and moves to the next row.
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            'ページ送りはさせない
                            Exit Try
                        Else
                            e.Handled = True
                            HideEditor(True)
                            wk_row = m_curRow + 1
                            wk_col = m_curCol
                            ShowEditor(wk_row, wk_col)
                        End If
                    End If
                Case Keys.Left
                    '*--------------------------------------------------------------
                    '* Left：1列左のセルへとんでいく
                    '*--------------------------------------------------------------
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' In column 0 there is nothing to the left, so Left is left to the
                        ' control.
                        If m_curCol = 0 Then
                            'ページ送りはさせない
                            Exit Try
                        Else
                            ' In text and number editors, Left leaves the cell only when the caret
                            ' is at position 0 with nothing selected. Anywhere else it stays
                            ' inside the editor to move the caret. Other sender types, such as the
                            ' combos, skip this check and move at once.
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                Dim env As GrapeCity.Win.Editors.GcTextBox = sender
                                If env.SelectionStart = 0 And env.SelectionLength = 0 Then
                                    '一文字目なら先を移動する
                                Else
                                    '文字の途中なら何もしない
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                Dim env As GrapeCity.Win.Editors.GcNumber = sender
                                If env.SelectionStart = 0 And env.SelectionLength = 0 Then
                                    '一文字目なら先を移動する
                                Else
                                    '文字の途中なら何もしない
                                    Exit Try
                                End If
                            End If

                            e.Handled = True
                            HideEditor(True)
                            wk_row = m_curRow
                            wk_col = m_curCol

                            ' The search goes left until it finds a visible column, skipping
                            ' hidden ones. For example, with m_curCol = 6 and column 5 hidden,
                            ' column 4 is chosen. If no column to the left is visible, wk_col
                            ' keeps m_curCol and the editor reopens on the same cell.
                            For cc% = m_curCol - 1 To 0 Step -1
                                If spdMaster.ActiveSheet.Columns(cc%).Visible Then
                                    '見える＝ただしいセルなのでちぇっくをとめる
                                    wk_col = cc%
                                    Exit For
                                End If
                            Next
                            ' ShowEditor is always called after HideEditor, even when no visible
                            ' column was found, so an editor is open again after the key.
                            ShowEditor(wk_row, wk_col)
                        End If
                    End If
                Case Keys.Right
                    '*--------------------------------------------------------------
                    '* Right：1列右のセルへとんでいく
                    '*--------------------------------------------------------------
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' In the last column, Right is left to the control.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            'ページ送りはさせない
                            Exit Try
                        Else
                            ' Right leaves a text or number editor only when the caret is after
                            ' the last character with no selection. For example, with text "ABC"
                            ' the caret must be at 3.
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                Dim env As GrapeCity.Win.Editors.GcTextBox = sender
                                If env.SelectionStart = env.Text.Length And env.SelectionLength = 0 Then
                                    '最後尾なら先を移動する
                                Else
                                    '文字の途中なら何もしない
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                Dim env As GrapeCity.Win.Editors.GcNumber = sender
                                If env.SelectionStart = env.Text.Length And env.SelectionLength = 0 Then
                                    '最後尾なら先を移動する
                                Else
                                    '文字の途中なら何もしない
                                    Exit Try
                                End If
                            End If

                            e.Handled = True
                            HideEditor(True)
                            wk_row = m_curRow
                            wk_col = m_curCol

                            ' This is the mirror of the Left search: the nearest visible column to
                            ' the right is chosen. If there is none, the editor stays in the
                            ' current column.
                            For cc% = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                                If spdMaster.ActiveSheet.Columns(cc%).Visible Then
                                    '見える＝ただしいセルなのでちぇっくをとめる
                                    wk_col = cc%
                                    Exit For
                                End If
                            Next
                            ShowEditor(wk_row, wk_col)
                        End If
                    End If
                Case Keys.Home
                    '*--------------------------------------------------------------
                    '* Home：一列目のセルへとんでいく
                    '*--------------------------------------------------------------
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Home follows the same rules as Left: nothing happens in column 0, and
                        ' text or number editors must have the caret at the start with no
                        ' selection.
                        If m_curCol = 0 Then
                            'ページ送りはさせない
                            Exit Try
                        Else
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                Dim env As GrapeCity.Win.Editors.GcTextBox = sender
                                If env.SelectionStart = 0 And env.SelectionLength = 0 Then

                                Else
                                    '先頭でなければ何もしない
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                Dim env As GrapeCity.Win.Editors.GcNumber = sender
                                If env.SelectionStart = 0 And env.SelectionLength = 0 Then

                                Else
                                    '先頭でなければ何もしない
                                    Exit Try
                                End If
                            End If

                            e.Handled = True
                            HideEditor(True)
                            wk_row = m_curRow
                            ' Home moves to column 2 on the same row, which the existing comment
                            ' names as the cursor's starting column. Hidden columns are not
                            ' checked here, unlike the Left and Right searches.
                            wk_col = 2 'カーソルがスタートするのは２
                            ShowEditor(wk_row, wk_col)
                        End If
                    End If
                Case Keys.End
                    '*--------------------------------------------------------------
                    '* End：最後列のセルへとんでいく
                    '*--------------------------------------------------------------
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' End follows the same rules as Right: nothing happens in the last column,
                        ' and text or number editors must have the caret after the last character
                        ' with no selection.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            'ページ送りはさせない
                            Exit Try
                        Else
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                Dim env As GrapeCity.Win.Editors.GcTextBox = sender
                                If env.SelectionStart = env.Text.Length And env.SelectionLength = 0 Then

                                Else
                                    '最後尾でなければなにもしない
                                    Exit Try
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                Dim env As GrapeCity.Win.Editors.GcNumber = sender
                                If env.SelectionStart = env.Text.Length And env.SelectionLength = 0 Then
                                Else
                                    '最後尾でなければなにもしない
                                    Exit Try
                                End If
                            End If

                            e.Handled = True
                            HideEditor(True)
                            wk_row = m_curRow
                            ' End jumps to a fixed column index on the same row. It does not
                            ' search for the last visible column the way Right does.
                            wk_col = 128
                            ShowEditor(wk_row, wk_col)
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' The error text is built the same way as in SetItiranCboList. Frame 0 names
            ' FncItiranKeyDown, and Finally shows the dialog. After an exception e.Handled may
            ' already be True, and that value is returned.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            wk_Err = ex.Message & vbCrLf & vbCrLf & _
            sf.GetMethod.ReflectedType.ToString() & vbCrLf & _
            sf.GetMethod.Name
        Finally
            If Not wk_Err = "" Then
                MessageBox.Show(wk_Err, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Callers get back whether the key was consumed by navigation. The two KeyDown handlers
        ' above ignore this result and rely on e.Handled alone.
        Return e.Handled
    End Function

    '*----------------------------------------------------------------------------*
    '*　処理概要：参照コントロールのSelectで起動するサブルーチン                  *
    '*　検索なしCD+一覧名称が返るようにしてください                               *
    '*　　　　　　　マスタの任意のコードフィールドを検索するとき使用              *
    '*　パラメータ説明：なし                                                      *
    '*----------------------------------------------------------------------------*
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtItiranMstCd.SansyoSelected
        ' When a code is picked in the shared lookup editor, its name, m_Rm, is written into the
        ' name column that belongs to the code column being edited, on row m_curRow. This only
        ' gives the right cell if m_curRow and m_curCol still point at the cell whose editor
        ' raised the event.
        Dim obj As SheetView = Me.spdMaster.ActiveSheet

        ' Only six code columns have a paired name column: the three product categories, the
        ' maintenance category, the customer and the supplier. Any other m_curCol writes nothing
        ' to the sheet.
        Select Case m_curCol
            Case enmCol.HinBnrCd1
                obj.Cells(m_curRow, enmCol.HinBnrNm1).Text = Me.txtItiranMstCd.m_Rm   '自社商品分類
            Case enmCol.HinBnrCd2
                obj.Cells(m_curRow, enmCol.HinBnrNm2).Text = Me.txtItiranMstCd.m_Rm    '商品分類２
            Case enmCol.HinBnrCd3
                obj.Cells(m_curRow, enmCol.HinBnrNm3).Text = Me.txtItiranMstCd.m_Rm    '商品分類３
            Case enmCol.SeibiBnrCd
                obj.Cells(m_curRow, enmCol.SeibiBnrNm).Text = Me.txtItiranMstCd.m_Rm    '製品分類
            Case enmCol.TokskCd
                obj.Cells(m_curRow, enmCol.TokskRm).Text = Me.txtItiranMstCd.m_Rm    '得意先
            Case enmCol.SirskCd
                obj.Cells(m_curRow, enmCol.SirskRm).Text = Me.txtItiranMstCd.m_Rm    '仕入先
        End Select
        ' Setting the local to Nothing only releases this method's reference to the sheet; the
        ' sheet itself is still owned by spdMaster.
        obj = Nothing
    End Sub


End Class
