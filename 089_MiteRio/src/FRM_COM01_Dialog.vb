''' <summary>伝票入力（見積・受注・売上）の OK・キャンセル付き小画面の基底</summary>
Public Class FRM_COM01_Dialog
    Inherits Form
    ''' <summary>
    ''' Both buttons are WithEvents, so the Handles btnOk.Click handlers in derived dialogs attach
    ''' only when InitDialog assigns the buttons; InitDialog must run before the dialog is shown.
    ''' </summary>
    Protected WithEvents btnOk As Button
    Protected WithEvents btnCancel As Button

    ''' <summary>PI_Ctls を置き、下に OK・キャンセルを付ける。題名は「PI_PgTitle－PI_Title」</summary>
    Protected Sub InitDialog(ByVal PI_Height As Integer, ByVal PI_PgTitle As String, ByVal PI_Title As String, ParamArray PI_Ctls() As Control)
        ' OK has no DialogResult, so Enter or a click only raises Click, and each derived handler
        ' closes the dialog itself after its checks. The buttons sit at x = 123 and x = 247 and
        ' are 117 wide, which leaves a 5-pixel right margin in the 369-wide client area and 5
        ' pixels below (PI_Height - 32 + 27).
        btnOk = New Button With {.Name = "btnOk", .Text = "OK(Enter)", .Location = New Point(369 - 246, PI_Height - 32), .Size = New Size(117, 27), .BackColor = Color.FromArgb(51, 153, 153), .ForeColor = Color.White}
        ' DialogResult.Cancel lets Esc or a click close the dialog with no handler code, leaving
        ' the caller's data untouched.
        btnCancel = New Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ(Esc)", .DialogResult = DialogResult.Cancel, .Location = New Point(369 - 122, PI_Height - 32), .Size = New Size(117, 27), .BackColor = Color.FromArgb(51, 153, 153), .ForeColor = Color.White}
        Controls.AddRange(PI_Ctls)
        Controls.AddRange({btnOk, btnCancel})
        AcceptButton = btnOk
        CancelButton = btnCancel
        BackColor = Color.FromArgb(240, 245, 240)
        ' The width is fixed at 369 to match the button arithmetic above, so callers lay out their
        ' controls within x 5 to 365.
        ClientSize = New Size(369, PI_Height)
        Font = New Font("ＭＳ ゴシック", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ' The name is taken from the runtime type, so each derived dialog carries its own class
        ' name.
        Name = Me.GetType.Name
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ' For PI_PgTitle "見積入力" and PI_Title "伝票設定", the caption becomes "見積入力－伝票設定".
        Text = PI_PgTitle & "－" & PI_Title
    End Sub
End Class

''' <summary>伝票複写の複写先得意先を指定する（結果は SetNewToksk で各プログラムの複写設定へ）</summary>
Public MustInherit Class FRM_COM01_CopyToksk
    Inherits FRM_COM01_Dialog
    ''' <summary>
    ''' After a successful GetOneToksk, myData holds the record that was found, and btnOk_Click
    ''' reads the code and names from it.
    ''' </summary>
    Private ReadOnly m_clsToksk As CLS_M32_Toksk
    Private ReadOnly m_PgTitle As String
    Private ReadOnly txtTokskCd_New As New TextBox With {.Name = "txtTokskCd_New", .Location = New Point(5, 36), .Size = New Size(100, 19), .MaxLength = 20}

    Protected Sub New(ByRef PI_clsToksk As CLS_M32_Toksk, ByVal PI_PgTitle As String, ByVal PI_OldCd As String, ByVal PI_OldNm As String, ByVal PI_NewCd As String, ByVal PI_NewNm As String)
        InitDialog(110, PI_PgTitle, "複写先得意先指定",
                   New Label With {.Name = "lblTokskOld", .Location = New Point(5, 8), .Size = New Size(360, 19), .Text = "複写元：" & PI_OldCd.Trim & " " & PI_OldNm},
                   txtTokskCd_New,
                   New Label With {.Name = "lblTokskNm_New", .Location = New Point(110, 38), .Size = New Size(255, 19), .Text = PI_NewNm})
        m_clsToksk = PI_clsToksk
        m_PgTitle = PI_PgTitle
        ' The field is pre-filled with the trimmed current code, and the label next to it shows
        ' PI_NewNm as passed in.
        txtTokskCd_New.Text = PI_NewCd.Trim
    End Sub

    ''' <summary>
    ''' Called only after the lookup succeeds, with the trimmed code and both trimmed names of that
    ''' record.
    ''' </summary>
    Protected MustOverride Sub SetNewToksk(ByVal PI_Cd As String, ByVal PI_Nm1 As String, ByVal PI_Nm2 As String)

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim msg As String = ""
        ' Only customers in use (SiyoOn) are searched. A non-zero return shows msg, or a default
        ' text when msg is empty, and returns focus to the field without setting DialogResult, so
        ' the dialog stays open.
        If m_clsToksk.GetOneToksk(txtTokskCd_New.Text.Trim, msg, MstDef.defFindSiyoKbn.SiyoOn) <> 0 Then
            MessageBox.Show(If(msg = "", "得意先が存在しません。", msg), m_PgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtTokskCd_New.Focus()
            Exit Sub
        End If
        ' SetNewToksk runs before DialogResult is set, so the derived copy settings are written
        ' before the dialog closes.
        SetNewToksk(m_clsToksk.myData.CD.Trim, m_clsToksk.myData.NM1.Trim, m_clsToksk.myData.NM2.Trim)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class

''' <summary>伝票設定: 表示・機能の項目の値（各プログラムの g_Settei のリスト）を切り替える（保存は呼出元か Saved）</summary>
Public Class FRM_COM01_DenSettei
    Inherits FRM_COM01_Dialog
    ''' <summary>
    ''' These are the caller's own lists, kept by reference. OK writes the checkbox states into them
    ''' in place, while Cancel leaves them unchanged.
    ''' </summary>
    Private ReadOnly m_HyojiValue, m_KinouValue As List(Of Boolean)
    Private ReadOnly clbHyoji As New CheckedListBox With {.Name = "clbHyoji", .Location = New Point(5, 5), .Size = New Size(360, 300), .CheckOnClick = True}
    Private ReadOnly clbKinou As New CheckedListBox With {.Name = "clbKinou", .Location = New Point(5, 312), .Size = New Size(360, 70), .CheckOnClick = True}

    Protected Sub New(ByVal PI_PgTitle As String, ByVal PI_HyojiName As List(Of String), ByVal PI_HyojiValue As List(Of Boolean), ByVal PI_KinouName As List(Of String), ByVal PI_KinouValue As List(Of Boolean))
        InitDialog(420, PI_PgTitle, "伝票設定", clbHyoji, clbKinou)
        m_HyojiValue = PI_HyojiValue
        m_KinouValue = PI_KinouValue
        ' Each name is paired with the value at the same index, so each value list needs at least
        ' as many entries as its name list.
        For i As Integer = 0 To PI_HyojiName.Count - 1 : clbHyoji.Items.Add(PI_HyojiName(i), PI_HyojiValue(i)) : Next
        For i As Integer = 0 To PI_KinouName.Count - 1 : clbKinou.Items.Add(PI_KinouName(i), PI_KinouValue(i)) : Next
    End Sub

    ''' <summary>値を書き戻した後に呼ばれる</summary>
    Protected Overridable Sub Saved()
    End Sub

    ''' <summary>
    ''' The write-back loops run over the value lists' counts, so a value list longer than its name
    ''' list would ask GetItemChecked for an item that does not exist.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        For i As Integer = 0 To m_HyojiValue.Count - 1 : m_HyojiValue(i) = clbHyoji.GetItemChecked(i) : Next
        For i As Integer = 0 To m_KinouValue.Count - 1 : m_KinouValue(i) = clbKinou.GetItemChecked(i) : Next
        ' Saved runs after both lists are updated and before the dialog closes, so an override
        ' sees the new values.
        Saved()
        Me.DialogResult = DialogResult.OK
    End Sub
End Class

''' <summary>外税金額明細: 税率毎の税抜額と一括税額を表示し、伝票外税の時は一括税額を修正して PI_List に戻す</summary>
Public Class FRM_COM01_ZeiMeisai
    Inherits FRM_COM01_Dialog
    ''' <summary>
    ''' The list is the caller's own list, but each element is a structure, so reading an element
    ''' yields a copy.
    ''' </summary>
    Private ReadOnly m_List As List(Of gtypTotalByZeirit)
    Private ReadOnly dgvZei As New DataGridView With {.Name = "dgvZei", .Location = New Point(5, 5), .Size = New Size(360, 150), .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}

    Protected Sub New(ByVal PI_PgTitle As String, ByVal PI_List As List(Of gtypTotalByZeirit), ByVal PI_TaxProcFl As genmTaxProcFl)
        dgvZei.Columns.Add("KAZEI_RM", "税区分")
        dgvZei.Columns.Add("ZEIRIT", "税率")
        dgvZei.Columns.Add("ZEIOFF", "税抜額")
        dgvZei.Columns.Add("IKKATUZEI", "消費税")
        ' Tax class, rate and pre-tax amount are always read-only; only the tax column (index 3)
        ' is set below.
        For i As Integer = 0 To 2 : dgvZei.Columns(i).ReadOnly = True : Next
        InitDialog(195, PI_PgTitle, "外税金額明細", dgvZei)
        m_List = PI_List
        For Each t As gtypTotalByZeirit In PI_List
            dgvZei.Rows.Add(t.KAZEI_RM, t.ZEIRIT, t.ZEIOFF, t.IKKATUZEI)
        Next
        ' The tax column is editable only when the flag equals DenSoto (1), which DenBetu, Denpyou
        ' and Every_Denpyo also equal.
        dgvZei.Columns(3).ReadOnly = PI_TaxProcFl <> genmTaxProcFl.DenSoto
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Row i is taken to match m_List(i); because AllowUserToAddRows and AllowUserToDeleteRows
        ' are off, the grid keeps the same count and order.
        For i As Integer = 0 To m_List.Count - 1
            Dim t As gtypTotalByZeirit = m_List(i)
            t.IKKATUZEI = CDec(dgvZei.Rows(i).Cells(3).Value)
            ' Storing t back is required: t is a copy of a value-type element, so changing only t
            ' would leave the list unchanged.
            m_List(i) = t
        Next
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
