' Sets up and runs a product registration form that switches between a list panel, holding the
' spreadsheet grid, and a single-record panel. The constructor builds everything once: grid
' definition, data classes over the shared connection, combo contents, input limits, search
' defaults and the title menu. Any exception, or any message left in strMsg, ends in a dialog and
' an Abort result. Load restores window size and position from the program's INI file and opens
' one of the two panels; FormClosing writes the same INI keys back for the next Load. KeyDown
' routes Enter through a fixed chain of controls across the tab pages, and maps F1 to the display
' button while the list is showing.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

    Private m_SpdMouseDownFlg As Boolean = False            '商品マスタSPREAD制御フラグ 2014/11/26 (チェックボックスの２重起動対応)

    '2020/12/01 表単位税対応
    Private m_lstHinCdAccessory() As Ctl_GcCdBox = New Ctl_GcCdBox(9) {}    '付属品商品コード
    '2021/12/14

    'コンストラクタ
    Public Sub New()
        InitializeComponent()

        Dim intRtn As Integer
        ' strMsg is passed to several calls below. If it holds any text when Finally runs, whether
        ' from an exception or from one of those calls, the form shows that text and sets
        ' DialogResult to Abort.
        Dim strMsg As String = ""

        Try

            'フォームタイトル設定
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            'マスターに依存する項目の開始インデックス
            m_curEditor = Nothing

            '個別を非表示、一覧を表示
            pnl1.Visible = False
            ' Both record panels start hidden and the list panel shows. Load then chooses which
            ' panel to show by calling ShowKobetuPanel or ShowItiranPanel.
            pnlKobetu.Visible = False

            '権限取得
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)      '照会権限有無
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)         '登録権限有無
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)        '変更権限有無
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)      '削除権限有無

            '背面に送る
            pnlKobetu.SendToBack()
            ' Each SendToBack moves a control to the back of the z-order, so the last one sent
            ' (pnlTitle) ends up furthest back. WinForms docks controls from the back of the
            ' z-order forward, so reordering these calls changes which panel claims its edge
            ' first.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' pnlItiran and the grid inside it take whatever space the edge-docked panels leave.
            pnlItiran.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            ' A nonzero return leaves the constructor here. strMsg is still empty at this point,
            ' so Finally shows nothing and leaves DialogResult unchanged. Every setup step below
            ' is then skipped, including the data classes and the combos.
            intRtn = SetSpdDefine()

            If intRtn <> 0 Then
                Exit Sub
            End If

            'クラス
            m_clsHin = New CLS_M52_Hin(FK01.gcnnMain)
            m_clsKazei = New CLS_M01_Kazei(FK01.gcnnMain)
            m_clsHinBnr = New CLS_M51_HinBnr(FK01.gcnnMain)

            ' Starts as an empty list, so code that reads it before a search sees zero rows rather
            ' than Nothing.
            m_hinData = New List(Of CLS_M52_Hin.gtypHin)

            'パターン選択状態設定
            MakeSentakuList()

            '品番BNR設定
            lblHinBnr1Title.Text = FK01.gstrHIN_BNR1
            lblHinBnr2Title.Text = FK01.gstrHIN_BNR2
            lblHinBnr3Title.Text = FK01.gstrHIN_BNR3

            '新しい表作成、再表示用不要コントロールを非表示にする
            cboItiranCombo.Visible = False
            ' These grid-editor controls start hidden. m_curEditor was set to Nothing above, so
            ' none of them is the current editor yet.
            cboItiranTaniNm.Visible = False
            txtItiranMstCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranHinBnr1.Visible = False
            txtItiranHinBnr2.Visible = False
            txtItiranHinBnr3.Visible = False
            txtItiranBugyoKmk.Visible = False
            txtItiranBugyoHjo.Visible = False
            txtItiranDaijinKmk.Visible = False
            txtItiranDaijinHjo.Visible = False
            txtItiranYayoiHjo.Visible = False

            '文字数制限、入力規制
            txtNm1.MaxLength = 40                                   '商品名１
            txtRm.MaxLength = 20                                    '商品名２
            txtKm.MaxLength = 40                                    '商品カナ
            txtTaniNm.MaxLength = 4                                 '単位
            txtYayoiKariKmk.MaxLength = 24                          '科目
            txtYayoiKariHjo.MaxLength = 24                          '補助科目
            txtBugyoKariKmk.MaxLength = 4                           '科目
            txtBugyoKariHjo.MaxLength = 4                           '補助科目
            txtDaijinKariKmk.MaxLength = 4                          '科目
            txtDaijinKariHjo.MaxLength = 4                          '補助科目

            txtYayoiKariKmk.Format = "Ｍ"                            '科目
            txtYayoiKariHjo.Format = "Ｍ"                            '補助科目


            '事業コンボの中身をセット
            FK04.FK04_SetCombo_Jigyou(True, strMsg, cboItiranJigyou, cboJigyou)

            '単位コンボの中身をセット
            FK04.FK04_SetCombo_Tani(True, strMsg, cboItiranTaniNm, cboTaniNm)

            'コンボの中身をセット
            SetComboItem(m_listKngHsuFl, cboKngHsuFl)
            ' Each call pairs a list field with a combo. The same list field must not be paired
            ' with the wrong combo, because the combo shows only what its list supplies.
            SetComboItem(m_listKakerituYouhi, cboKakerituYouhi)
            SetComboItem(m_listZaikoYouhi, cboZaikoYouhi)
            SetComboItem(m_listGenkaHou, cboGenkaHou)
            SetComboItem(m_listTanaHou, cboTanaHou)
            SetComboItem(m_listIdleValidKbn, cboIdleValidKbn)

            SetComboItem(m_listKazeiUri, cboKazeiUricd)             '課税売上区分
            SetComboItem(m_listKazeiSir, cboKazeiSircd)             '課税仕入区分
            SetComboItem(m_listHinSyu, cboHinSyuCd)                 '商品種
            SetComboItem(m_listTanpinFl, cboTanpinFl)               '単品区分
            SetComboItem(m_listKizaiFl, cboKizaiFl)                 '機材区分
            '商品標準納品区分 2018/08/21
            SetComboItem(m_listNouhinPrinFl, cboNouhinPrinFl)

            '付属品商品コード
            m_lstHinCdAccessory(0) = txtHinCd_Accessory_1
            ' Slot n of the ten-element array (bound 9) holds accessory box n+1; for example, slot
            ' 9 holds txtHinCd_Accessory_10. Code that loops over the array depends on this order.
            m_lstHinCdAccessory(1) = txtHinCd_Accessory_2
            m_lstHinCdAccessory(2) = txtHinCd_Accessory_3
            m_lstHinCdAccessory(3) = txtHinCd_Accessory_4
            m_lstHinCdAccessory(4) = txtHinCd_Accessory_5
            m_lstHinCdAccessory(5) = txtHinCd_Accessory_6
            m_lstHinCdAccessory(6) = txtHinCd_Accessory_7
            m_lstHinCdAccessory(7) = txtHinCd_Accessory_8
            m_lstHinCdAccessory(8) = txtHinCd_Accessory_9
            m_lstHinCdAccessory(9) = txtHinCd_Accessory_10

            '個別パネルボディのDock指定
            pnlKobetuBody.Dock = DockStyle.Fill

            '文字数制限、入力規制
            With txtItiranCd
                ' The grid's code editor copies its length, IME mode and format from txtCd. A code
                ' typed in the list is then limited the same way as one typed in the record panel,
                ' and changing txtCd's settings carries over here.
                .MaxLength = txtCd.MaxLength
                .ImeMode = txtCd.ImeMode
                .Format = txtCd.Format
            End With

            '詳細検索範囲高さ
            m_grpSyosaiHeight = grpJokenSyosai.Height

            '一覧項目の表示名
            lblItiranHinBnr1.Text = FK01.gstrHIN_BNR1
            lblItiranHinBnr2.Text = FK01.gstrHIN_BNR2
            lblItiranHinBnr3.Text = FK01.gstrHIN_BNR3

            '検索条件の詳細を非表示状態にする
            btnJokenSyosai_Click(Nothing, Nothing)

            '検索条件をクリア
            txtFindHinBnrCd1.Text = ""
            txtFindHinBnrCd2.Text = ""
            txtFindHinBnrCd3.Text = ""
            txtFindSeibiBnrCd.Text = ""

            ' Each pair of search check boxes (on/off, car/other, in stock/not, in use/not,
            ' own/other, valid/invalid) starts with both boxes checked.
            chkFindTanpinFl_On.Checked = True
            chkFindTanpinFl_Off.Checked = True
            chkFindKizaiFl_Sonota.Checked = True
            chkFindKizaiFl_Car.Checked = True

            FK04.FK04_SetCombo_HinSyu(True, strMsg, cboFindHinSyuCd)
            txtFindSirskCd.Text = ""

            chkFindZaikoYou.Checked = True
            chkFindZaikoHi.Checked = True
            chkFindSiyoOn.Checked = True
            chkFindSiyoOff.Checked = True
            chkFindJisyaTasya_Jisya.Checked = True
            chkFindJisyaTasya_Tasya.Checked = True
            chkFindIdleValid.Checked = True
            chkFindIdleInValid.Checked = True

            '特記事項文字左上指定
            txtComment.ContentAlignment = ContentAlignment.TopLeft

            '商品区分ラベル
            lblHinKbn1.Text = FK01.gstrHIN_KBN1
            lblHinKbn2.Text = FK01.gstrHIN_KBN2
            lblHinKbn3.Text = FK01.gstrHIN_KBN3
            lblHinKbn4.Text = FK01.gstrHIN_KBN4
            lblHinKbn5.Text = FK01.gstrHIN_KBN5

            '商品区分が未設定の場合
            If Trim(lblHinKbn1.Text) = "" Then lblHinKbn1.Text = "名称未設定"               '商品区分１
            ' Trim makes a name of only spaces count as unset. Each of the five labels falls back
            ' on its own, so one blank name does not affect the others.
            If Trim(lblHinKbn2.Text) = "" Then lblHinKbn2.Text = "名称未設定"               '商品区分２
            If Trim(lblHinKbn3.Text) = "" Then lblHinKbn3.Text = "名称未設定"               '商品区分３
            If Trim(lblHinKbn4.Text) = "" Then lblHinKbn4.Text = "名称未設定"               '商品区分４
            If Trim(lblHinKbn5.Text) = "" Then lblHinKbn5.Text = "名称未設定"               '商品区分５

            '入力可能最小値、最大値を桁数から設定
            SetMaxMinValueKeta()

            '一覧表示画面の事業コンボに初期値を設定
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' Runs only when the initial-business setting is LoginJigyou. Otherwise
                ' cboItiranJigyou keeps whatever selection the earlier combo fill left.
                Call FK04.FK04_GetComboSelectIndex(cboItiranJigyou, FK01.gstrInpJigyou, True, 0, 0)
            End If

            Dim lstHinBnr As New List(Of MstDef.gtypBnr)       '商品百科使用チェック用

            '商品百科使用チェック
            '個別の品番BNR名称を取得できない場合は、一覧の高さを調整しない
            m_DefaultHinBnrCd1 = ""
            ' The return code picks the path. With 0, the first entry's CD becomes
            ' m_DefaultHinBnrCd1. With a negative value, the constructor exits before lblSetumei
            ' is docked and the title menu is built. With a positive value such as 1, the default
            ' stays "" and setup continues.
            intRtn = m_clsHinBnr.GetHinBnr("1", lstHinBnr, "", "", strMsg)
            If intRtn = 0 Then
                m_DefaultHinBnrCd1 = lstHinBnr(0).CD
            ElseIf intRtn < 0 Then
                Exit Sub
            End If

            lblSetumei.Dock = DockStyle.Fill

            titleMenu.Visible = True
            ' titleMenu is made visible first. SetMyTitleMenu then adds items and wires handlers
            ' to it.
            SetMyTitleMenu()

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the method creating it. The message therefore ends
            ' with this class's type name and the method name (".ctor" for the constructor).
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name
        Finally
            ' Abort is set on both failure paths, an exception or text from a called routine, but
            ' not on an early Exit Sub that leaves strMsg empty.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                '異常終了(次の対象はFormLoadされない)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds an "Other" menu with two child items after the shared menu entries. It then attaches
    ''' TitleMenuItem_Click to every top-level ToolStripMenuItem and to each item directly in its
    ''' drop-down list; items nested deeper are not wired. Errors are only reported in a dialog and
    ''' do not abort the form.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim strMsg As String = ""

        Try

            ' Fills titleMenu with the common entries first, so the "Other" item added below ends
            ' up last.
            FK01.FK01_SetTitleMenu(titleMenu)

            'その他メニューの追加
            Dim toolStripMenu As New ToolStripMenuItem
            ' These captions are matched literally in TitleMenuItem_Click's Select Case, so a
            ' change in wording must be made in both places.
            toolStripMenu.Text = "その他(&O)"
            titleMenu.Items.Add(toolStripMenu)

            '初期設定
            Dim toolStripMenu2 As New ToolStripMenuItem
            toolStripMenu2.Text = "初期値設定(&D)"
            toolStripMenu.DropDownItems.Add(toolStripMenu2)
            '一覧表示項目設定 2013/02/08
            Dim toolStripMenu3 As New ToolStripMenuItem
            toolStripMenu3.Text = "一覧表示項目設定(&I)"
            toolStripMenu.DropDownItems.Add(toolStripMenu3)

            'イベント直接指定
            Dim strMenuLen As Integer = titleMenu.Items.Count - 1
            ' The loop covers the items that exist now, including those just added. The top-level
            ' "Other" item is wired too; its Tag is Nothing and its caption matches no Case, so
            ' clicking it does nothing in the handler.
            For i As Integer = 0 To strMenuLen
                If TypeOf titleMenu.Items().Item(i) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items().Item(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    'ツールボタンの下層設定
                    Dim lst As System.Windows.Forms.ToolStripMenuItem = CType(titleMenu.Items().Item(i), ToolStripMenuItem)
                    Dim dropMenuLen As Integer = lst.DropDownItems.Count - 1
                    For k As Integer = 0 To dropMenuLen
                        ' Click is attached through the base ToolStripItem, so any kind of
                        ' drop-down item gets the handler.
                        AddHandler lst.DropDownItems().Item(k).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'タイトルメニュークリック
    ' Param  :
    '       sender  - 
    '       e       - 
    ' Return : 
    ' Comment:
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim strMsg As String = ""

        Try

            ' sender is cast to ToolStripMenuItem, so this handler expects to be attached only to
            ' items of that type.
            Dim toolStripMenu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            If toolStripMenu.Tag IsNot Nothing Then

                '画面を開く
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(toolStripMenu.Tag)
                ' Blocks the UI thread for one second while the wait cursor is shown, before the
                ' cursor is reset.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default

                'その他メニュー

            Else
                ' Untagged items are told apart only by their caption text, including the "&"
                ' mnemonic.
                Select Case toolStripMenu.Text
                        'タイトルメニュー　その他　初期設定
                    Case "初期値設定(&D)"
                        '成功の場合はOKなので一旦画面を閉じる

                        Using frm As New FRM_M52_005

                            ' The form is shown modally and disposed by Using even on Exit Sub.
                            ' Nothing else happens after it closes, whether the result is OK or
                            ' not.
                            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                                Exit Sub
                            End If
                        End Using
                        '2013/02/08追加
                    Case "一覧表示項目設定(&I)"

                        ' ReadSetteiFile runs only while m_itiranColSelect is Nothing, so the file
                        ' is not re-read once that field is set.
                        Using frm As New FRM_M52_ItiranCol

                            'ファイルからデータを読み込み
                            If m_itiranColSelect Is Nothing Then
                                ReadSetteiFile()
                            End If

                            ' Only on OK are the settings saved first and then applied to the list
                            ' columns. On cancel, neither the file nor the grid changes.
                            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                                WriteSetteiFile()
                                SetColumnHyoji_Itiran()
                            End If
                        End Using
                End Select
            End If

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'フォームロード
    ' Param  : sender - 
    '        : e - 
    Private Sub FRM_M52_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strMsg As String = ""
        Dim strWork As String = ""

        Try

            'アクティブになったウィンドウを記録
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                ' A negative return skips shortcuts, window restore and panel choice. Any text the
                ' call put in strMsg is still shown by Finally.
                Exit Sub
            End If

            'ショートカット設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {txtItiranCd.Name, txtItiranDate.Name, txtItiranKm.Name, txtItiranMstCd.Name, txtItiranNum.Name, txtItiranStr.Name, cboItiranCombo.Name, cboItiranTaniNm.Name, txtItiranMultiLine.Name, txtItiranBugyoKmk.Name, txtItiranBugyoHjo.Name, txtItiranDaijinKmk.Name, txtItiranDaijinHjo.Name, txtItiranYayoiHjo.Name, txtCd.Name, txtZaikoTnkNuki.Name, txtItiranHinBnr1.Name, txtItiranHinBnr2.Name, txtItiranHinBnr3.Name, txtBikou3.Name, chkSyokeihiFl.Name, chkKariHjoFl.Name, txtYayoiKariHjo.Name, txtBugyoKariHjo.Name, txtDaijinKariHjo.Name}, True)

            'ウィンドウの状態を復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWork) = 0 And strWork <> "" Then
                ' strWork is text compared with enum values, so it must convert to their numbers
                ' (Normal 0, Minimized 1, Maximized 2).
                Select Case strWork
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case FormWindowState.Minimized
                        '最小化の場合は復元しない
                    Case Else
                        ' Size and position are restored only in Case Else, and each key only when
                        ' it reads as 0 and is non-empty. CInt throws on non-numeric text, which
                        ' lands in Catch and is shown.
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork) = 0 And strWork <> "" Then
                            Me.Width = CInt(strWork)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork) = 0 And strWork <> "" Then
                            Me.Height = CInt(strWork)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork) = 0 And strWork <> "" Then
                            Me.Top = CInt(strWork)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork) = 0 And strWork <> "" Then
                            Me.Left = CInt(strWork)
                        End If
                End Select
            End If

            '選択した行を表示する
            If FK01.gstrAddParam.Length > 2 Then

                '選択行のデータ表示
                If ShowKobetuPanel(FK01.gstrAddParam(2)) < 0 Then Exit Sub

            Else
                '初期表示画面の復元
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", strWork) = 0 And strWork <> "" Then
                    ' When gstrAddParam has more than two elements, element 2 is passed to
                    ' ShowKobetuPanel and this INI branch is skipped. Here "0" opens the list, and
                    ' any other stored value opens an empty record panel.
                    If strWork = "0" Then
                        If ShowItiranPanel() < 0 Then Exit Sub
                    Else
                        ShowKobetuPanel("")
                    End If
                Else
                    ' A missing or empty SyokiGamen key also falls back to the record panel.
                    ' ShowKobetuPanel's return is not checked on this path.
                    ShowKobetuPanel("")
                End If
            End If

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'フォームクローズイベント ( Form Closing )
    ' Param  : e- イベントパラメータ
    Private Sub FRM_M52_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '保存ボタンが使用可能な場合確認メッセージ
        If btnF5.Enabled Then
            ' The prompt appears only while btnF5 is enabled. When it is disabled, the form closes
            ' straight through to saving state.
            Dim nRet As DialogResult
            ' Button2 (No) is the default, so pressing Enter on the prompt keeps the form open.
            nRet = MessageBox.Show("終了してよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) '①
            If nRet = Windows.Forms.DialogResult.No Then '②
                e.Cancel = True
                ' After cancelling the close, focus goes back to where editing was. In list mode,
                ' that is the grid editor at m_curRow/m_curCol, or row 0, column 3 when m_curRow
                ' is negative. In record mode, it is txtHinBnrCd1.
                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        If m_curRow >= 0 Then
                            '一覧の該当セル再編集
                            ShowEditor(m_curRow, m_curCol)
                        Else
                            ShowEditor(0, 3)
                        End If
                    Case enmTaisyo.Kobetu
                        Me.ActiveControl = txtHinBnrCd1
                End Select
                ' Leaving here skips the log entry, the INI writes and WriteSetteiFile, because
                ' the form stays open.
                Exit Sub
            End If
        End If

        ' Reached either after Yes or when btnF5 is disabled.
        FK01.FK01_WriteOpeLog("終了", "")

        'ウィンドウの状態を保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", m_curTaisyo)
        ' WindowState is saved even when minimized. Load ignores Minimized, so only size and
        ' position matter then; the normal ones are saved.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Load compares this value with Maximized and Minimized, so it must be saved in a form
        ' that converts back to the enum's number.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        ' Load reads these four only when the saved state is neither Maximized nor Minimized.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        'ファイルへ書き込み パス直つけています、、、
        WriteSetteiFile()

    End Sub

    'キーダウンイベント ( KeyDown )
    ' Param  :
    '      e  - イベントパラメータ
    Private Sub FRM_M52_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        'コンボドロップダウン中は無視
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        ' Keys are also ignored while the form is disabled, for example while a child dialog is
        ' open.
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            Case Keys.Return
                Dim switch As Boolean
                switch = True
                ' Select Case True runs the first Case whose expression is True. Each Case tests
                ' which control is active, and Enter on any control not listed leaves e.Handled
                ' False.
                Select Case switch
                    '項目ごとにEnterで移動開始行を取得
                    Case Me.ActiveControl Is radSearchCd, _
                         Me.ActiveControl Is radSearchNm, _
                         Me.ActiveControl Is radSearchKm, _
                         Me.ActiveControl Is radSiyoOn, _
                         Me.ActiveControl Is radSiyoOff
                        ' For these radio buttons, Enter moves forward to the next tab stop,
                        ' entering nested containers and wrapping around at the end.
                        Call SelectNextControl(Me.ActiveControl, True, True, True, True)
                        e.Handled = True
                    ' With the unpaid option set, Enter moves on normally. Without it, focus jumps
                    ' to tab page 1, skipping whatever follows txtBikou3 on this page.
                    Case Me.ActiveControl Is txtBikou3

                        '未払い計上あり
                        If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            e.Handled = True
                            Call SelectNextControl(Me.ActiveControl, True, True, True, True)
                        Else
                            '未払い計上なし
                            e.Handled = True
                            ' The tab page is selected before focus is set. Controls on a page
                            ' that is not showing cannot take focus, so reversing the two lines
                            ' would leave focus where it was.
                            TabControl1.SelectedIndex = 1
                            Me.ActiveControl = txtHgenTnkNuki
                        End If

                    ' Each check box continues on this page when checked, and jumps to
                    ' txtHgenTnkNuki on page 1 when unchecked.
                    Case Me.ActiveControl Is chkSyokeihiFl
                        If chkSyokeihiFl.Checked = True Then
                            e.Handled = True
                            Call SelectNextControl(Me.ActiveControl, True, True, True, True)
                        Else
                            e.Handled = True
                            TabControl1.SelectedIndex = 1
                            Me.ActiveControl = txtHgenTnkNuki
                        End If
                    Case Me.ActiveControl Is chkKariHjoFl
                        If chkKariHjoFl.Checked = True Then
                            e.Handled = True
                            Call SelectNextControl(Me.ActiveControl, True, True, True, True)
                        Else
                            e.Handled = True
                            TabControl1.SelectedIndex = 1
                            Me.ActiveControl = txtHgenTnkNuki
                        End If
                    ' These last entry fields on page 0 all lead to the first price field on page
                    ' 1.
                    Case Me.ActiveControl Is txtYayoiKariHjo, _
                         Me.ActiveControl Is txtBugyoKariHjo, _
                         Me.ActiveControl Is txtDaijinKariHjo
                        e.Handled = True
                        TabControl1.SelectedIndex = 1
                        Me.ActiveControl = txtHgenTnkNuki
                    Case Me.ActiveControl Is txtZaikoTnkNuki
                        e.Handled = True
                        TabControl1.SelectedIndex = 1
                        Me.ActiveControl = txtHgenTnkNuki
                    ' The last accessory quantity closes the loop by returning to page 0 at
                    ' txtHinBnrCd1.
                    Case Me.ActiveControl Is txtSur_Accessory_10
                        e.Handled = True
                        '商品百科へ移動
                        TabControl1.SelectedIndex = 0
                        Me.ActiveControl = txtHinBnrCd1
                End Select
            Case Keys.F1
                ' F1 acts only in list mode, calling the display handler with Nothing arguments.
                ' In record mode F1 is not handled here.
                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        '表示ボタンクリック
                        e.Handled = True
                        btnHyoji_Click(Nothing, Nothing)
                End Select
        End Select
    End Sub

End Class
