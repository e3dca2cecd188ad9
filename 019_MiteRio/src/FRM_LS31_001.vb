''' <summary>
''' Adds a panel of filter inputs to the period-based base form. When the base form asks for data
''' through Syukei, it copies the period and every filter into the shared m_Joken and then calls
''' GetData_T. The constructor calls m_Joken.Initialize first and seeds the office code and the
''' combo selection from it. Box and Check only place controls and keep no state.
''' </summary>
Public Class FRM_LS31_001
    Inherits FRM_COM01_Kikan

    '抽出条件（MDL_LS31_001.m_Joken の項目）
    Private ReadOnly txtSirskCdFr, txtSirskCdTo, txtSihskCdFr, txtSihskCdTo, txtSirTanCd, txtSirJigyouCd As Ctl_GcColorText
    ''' <summary>
    ''' Five elements, indexes 0 to 4, read in Syukei into SirskKbn1 through SirskKbn5.
    ''' </summary>
    Private ReadOnly txtSirskKbn(4) As Ctl_GcColorText
    Private ReadOnly chkShaMi, chkShaItibu, chkShaAll, chkGyoTekiyo As CheckBox
    Private ReadOnly cboJisya As ComboBox

    Public Sub New()
        MyBase.New(C_MSGBOX_TITLE)
        m_Joken.Initialize()
        Dim pnl As New Panel With {.Dock = DockStyle.Top, .Height = 92}
        txtSirskCdFr = Box(pnl, "仕入先", 6, "txtSirskCdFr", 0)
        txtSirskCdTo = Box(pnl, "～", 6, "txtSirskCdTo", 1)
        txtSihskCdFr = Box(pnl, "支払先", 6, "txtSihskCdFr", 2)
        txtSihskCdTo = Box(pnl, "～", 6, "txtSihskCdTo", 3)
        txtSirTanCd = Box(pnl, "担当者", 34, "txtSirTanCd", 0)
        txtSirJigyouCd = Box(pnl, "事業所", 34, "txtSirJigyouCd", 1)
        txtSirJigyouCd.Text = m_Joken.SirJigyouCd
        For i As Integer = 0 To 4
            txtSirskKbn(i) = Box(pnl, "区分" & (i + 1), 62, "txtSirskKbn" & (i + 1), i)
        Next
        chkShaMi = Check(pnl, "未消込", 460)
        chkShaItibu = Check(pnl, "一部消込", 540)
        chkShaAll = Check(pnl, "消込済", 630)
        chkGyoTekiyo = Check(pnl, "行摘要", 710)
        cboJisya = New ComboBox With {.Name = "cboJisya", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(300, 34), .Width = 140}
        '自社出力区分（Ari・Nasi・Nomi の順）
        cboJisya.Items.AddRange({"自社を含める", "自社を除く", "自社のみ"})
        ' The index is taken from m_Joken.Jisya, and Syukei casts SelectedIndex back to
        ' JisyaSyuturyoku, so the item order must match that enum's values.
        cboJisya.SelectedIndex = m_Joken.Jisya
        pnl.Controls.Add(cboJisya)
        pnl1.Controls.Add(pnl)
        ' The child index decides where this Top-docked panel sits among pnl1's other docked
        ' controls.
        pnl1.Controls.SetChildIndex(pnl, 1)
    End Sub

    Private Function Box(ByVal pnl As Panel, ByVal caption As String, ByVal y As Integer, ByVal name As String, ByVal col As Integer) As Ctl_GcColorText
        ' Places each label and text box pair on a 140-pixel column grid. For example, col 2 with
        ' y 34 gives x = 12 + 2 * 140 = 292, so the label sits at (292,36) and the 85-wide box at
        ' (337,34).
        Dim x As Integer = 12 + col * 140
        pnl.Controls.Add(New Label With {.Text = caption, .Location = New Point(x, y + 2), .Size = New Size(45, 19)})
        Dim txt As New Ctl_GcColorText With {.Name = name, .Location = New Point(x + 45, y), .Size = New Size(85, 19)}
        pnl.Controls.Add(txt)
        Return txt
    End Function

    Private Function Check(ByVal pnl As Panel, ByVal caption As String, ByVal x As Integer) As CheckBox
        ' Every checkbox starts checked and sits on the y 34 row, so only x differs between them.
        Dim chk As New CheckBox With {.Text = caption, .Checked = True, .Location = New Point(x, 34), .AutoSize = True}
        pnl.Controls.Add(chk)
        Return chk
    End Function

    Protected Overrides Function Syukei(ByVal kikanFr As String, ByVal kikanTo As String, ByRef ds As DataSet, ByRef strMsg As String) As Integer
        m_Joken.KikanFr = kikanFr
        m_Joken.KikanTo = kikanTo
        ' Text values are trimmed, so a box holding only spaces passes an empty string.
        m_Joken.SirskCdFr = txtSirskCdFr.Text.Trim
        m_Joken.SirskCdTo = txtSirskCdTo.Text.Trim
        m_Joken.SihskCdFr = txtSihskCdFr.Text.Trim
        m_Joken.SihskCdTo = txtSihskCdTo.Text.Trim
        m_Joken.SirTanCd = txtSirTanCd.Text.Trim
        m_Joken.SirJigyouCd = txtSirJigyouCd.Text.Trim
        m_Joken.SirskKbn1 = txtSirskKbn(0).Text.Trim
        m_Joken.SirskKbn2 = txtSirskKbn(1).Text.Trim
        m_Joken.SirskKbn3 = txtSirskKbn(2).Text.Trim
        m_Joken.SirskKbn4 = txtSirskKbn(3).Text.Trim
        m_Joken.SirskKbn5 = txtSirskKbn(4).Text.Trim
        m_Joken.ShaMi = chkShaMi.Checked
        m_Joken.ShaItibu = chkShaItibu.Checked
        m_Joken.ShaAll = chkShaAll.Checked
        m_Joken.Gyo_Tekiyo = chkGyoTekiyo.Checked
        m_Joken.Jisya = CType(cboJisya.SelectedIndex, JisyaSyuturyoku)
        ' The result and strMsg come straight from GetData_T, and nothing is validated here.
        Return GetData_T(ds, strMsg)
    End Function
End Class
