''' <summary>
''' Condition dialog over the module's m_Joken. The constructor copies the conditions into the
''' controls, OK writes them back trimmed and closes with DialogResult.OK, and Cancel closes without
''' writing, so the previous conditions survive.
''' </summary>
Public Class FRM_LZ13_002

    Public Sub New()
        InitializeComponent()
        cboHinJun.AddList("商品コード順", HinNarabi.Cd) : cboHinJun.AddList("商品カナ順", HinNarabi.Km)
        cboZaiko.AddList("最低在庫割れ", ZaikoJotai.WareOnly) : cboZaiko.AddList("最高在庫超え", ZaikoJotai.KoeOnly) : cboZaiko.AddList("不問", ZaikoJotai.NoCheck)
        With m_Joken
            ' HinJun and Zaiko hold list positions, not the values given to AddList, so the order
            ' in which items are added above must not change.
            cboHinJun.SelectedIndex = .HinJun
            txtHinKbn1.Text = .HinKbn1 : txtHinKbn2.Text = .HinKbn2 : txtHinKbn3.Text = .HinKbn3
            txtHinKbn4.Text = .HinKbn4 : txtHinKbn5.Text = .HinKbn5
            ' Keta is kept as text, and the entry is only trimmed on OK.
            txtKeta.Text = .Keta
            cboZaiko.SelectedIndex = .Zaiko
            chkJogai_Hassei0.Checked = .Jogai_Hassei0
            chkJogai_EndZan0.Checked = .Jogai_EndZan0
            chkJogai_All0.Checked = .Jogai_All0
            chkSoukoKbn_Jisya.Checked = .SoukoKbn_Jisya
            chkSoukoKbn_ZaikoNotNeed.Checked = .SoukoKbn_ZaikoNotNeed
            chkSoukoKbn_Azuke.Checked = .SoukoKbn_Azuke
            chkSoukoKbn_Azukari.Checked = .SoukoKbn_Azukari
            chkZaikoYou_All.Checked = .ZaikoYou_All
        End With
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        With m_Joken
            ' A SelectedIndex of -1 (nothing selected) is stored as it is.
            .HinJun = cboHinJun.SelectedIndex
            .HinKbn1 = txtHinKbn1.Text.Trim : .HinKbn2 = txtHinKbn2.Text.Trim : .HinKbn3 = txtHinKbn3.Text.Trim
            .HinKbn4 = txtHinKbn4.Text.Trim : .HinKbn5 = txtHinKbn5.Text.Trim
            .Keta = txtKeta.Text.Trim
            .Zaiko = cboZaiko.SelectedIndex
            .Jogai_Hassei0 = chkJogai_Hassei0.Checked
            .Jogai_EndZan0 = chkJogai_EndZan0.Checked
            .Jogai_All0 = chkJogai_All0.Checked
            .SoukoKbn_Jisya = chkSoukoKbn_Jisya.Checked
            .SoukoKbn_ZaikoNotNeed = chkSoukoKbn_ZaikoNotNeed.Checked
            .SoukoKbn_Azuke = chkSoukoKbn_Azuke.Checked
            .SoukoKbn_Azukari = chkSoukoKbn_Azukari.Checked
            .ZaikoYou_All = chkZaikoYou_All.Checked
        End With
        ' Setting DialogResult closes a modal dialog and tells the caller to use the new m_Joken.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
