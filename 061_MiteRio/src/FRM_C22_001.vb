''' <summary>
''' Imports order or sales slips from a delimited text file. On load, the form registers itself as
''' the active program and sets the option defaults. It then creates the shared master and data
''' access objects and empty lookup lists, and loads tax, numbering and item settings. Any failure
''' during that setup closes the form. The F10 handler fills in the file name from a dialog. The F5
''' handler runs the import with the chosen options and shows one summary message.
''' </summary>
Public Class FRM_C22_001

    Private Sub FRM_C22_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim msg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, msg) < 0 Then
            MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Me.lblFrmTitle.Text = C_MSGBOX_TITLE
        ' SubF5Syori casts these indexes directly to enums, so the item order in each combo must
        ' match its enum.
        cboTaisyo.SelectedIndex = 1 : cboCharCode.SelectedIndex = 0 : cboSeparator.SelectedIndex = 0 : cboErrType.SelectedIndex = 0
        g_clsToksk = New CLS_M32_Toksk(gcnnMain) : g_clsSirsk = New CLS_M42_Sirsk(gcnnMain) : g_clsHin = New CLS_M52_Hin(gcnnMain)
        g_clsHinSyu = New CLS_M62_HinSyu(gcnnMain) : g_clsKazei = New CLS_M01_Kazei(gcnnMain)
        g_clsJyu = New CLS_D06_Jyu(gcnnMain) : g_clsUri = New CLS_D11_Uri(gcnnMain)
        g_HinLst = New List(Of typHin) : g_TanpinLst = New List(Of typTanpin) : g_TokskLst = New List(Of typTok) : g_GenbaLst = New List(Of typGenba)
        g_SirskLst = New List(Of typSir) : g_TanLst = New List(Of typTan) : g_SoukoLst = New List(Of typSouko) : g_TekiyouLst = New List(Of typTekiyou)
        g_HinSyuLst = New List(Of typHinSyu) : g_KazeiLst = New List(Of typKazei)
        m_joken.Initialize()
        ' OrElse runs the four setup calls in order and stops at the first non-zero result, whose
        ' msg is shown before the form closes.
        If MDL_FK14.FK14_SetKazeiInfo(g_KazeiAll, msg) <> 0 OrElse GetSaibanHou(msg) <> 0 OrElse MakeKoumokuList(msg) <> 0 OrElse GetKoumoku(msg) <> 0 Then
            MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Close()
        End If
    End Sub

    Protected Overrides Sub SubF5Syori()
        Dim msg As String = "", wrn As String = "", cnt As New gtypSyoriCnt, rtn As Integer
        ' Index 0 selects a comma, and any other index selects a tab.
        Dim f As String = txtFileNm.Text.Trim, sep As Char = If(cboSeparator.SelectedIndex = 0, ","c, ControlChars.Tab)
        ' The error files sit next to the import file; for example, "a.csv" gives "a.csv.err.log"
        ' and "a.csv.err.csv".
        Dim errLog As String = f & ".err.log", errImp As String = f & ".err" & IO.Path.GetExtension(f)
        m_taisyo = CType(cboTaisyo.SelectedIndex, enmTaisyo)
        m_joken.TorikomiErrType = CType(cboErrType.SelectedIndex, enmTorikomiErrType)
        If m_taisyo = enmTaisyo.Jyu Then
            rtn = DataImportJyu(Me, f, chkHeader.Checked, errLog, errImp, "", CType(cboCharCode.SelectedIndex, enmCharactorCode), sep, cnt, msg, wrn)
        Else
            rtn = DataImportUri(Me, f, chkHeader.Checked, errLog, errImp, "", CType(cboCharCode.SelectedIndex, enmCharactorCode), sep, cnt, msg, wrn)
        End If
        Dim lst As List(Of String) = g_Errmsg.Select(Function(m) m.strErrMsg).ToList
        ' The imported slip count heads the message for results 0 and 10, but only 0 gets the
        ' Information icon.
        If rtn = 0 OrElse rtn = 10 Then lst.Insert(0, cnt.WriteCnt & "件の伝票を取込みました。")
        ' An empty msg or wrn is left out of the message.
        lst.AddRange({msg, wrn}.Where(Function(s) s <> ""))
        MessageBox.Show(String.Join(vbCrLf, lst), C_MSGBOX_TITLE, MessageBoxButtons.OK, If(rtn = 0, MessageBoxIcon.Information, MessageBoxIcon.Exclamation))
    End Sub

    Protected Overrides Sub SubF10Syori()
        Using dlg As New OpenFileDialog With {.Title = "取込ファイルを指定してください"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtFileNm.Text = dlg.FileName
        End Using
    End Sub

End Class
