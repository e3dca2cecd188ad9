''' <summary>Lookup of the vehicle rental slips (D17_CAR_RENT) for the slip number box.</summary>
Public Module FK03Car

    Public Structure gtypFK03Car
        Public DATA_NO As Integer
    End Structure

    Private m_frm As Form

    ''' <summary>
    ''' Returns -1 when the slip list cannot be read, 100 when the dialog closes without OK or a
    ''' selection, and 0 once PO_SelLst is filled.
    ''' </summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of gtypFK03Car), ByVal PI_CanMultiSelect As Boolean, ByVal PI_CanUseDenpyoHyouji As Boolean) As Integer
        Dim lst As New List(Of CarRentalRepository.CarRentalRecord)
        Dim msg As String = ""
        If New CarRentalRepository(gcnnMain).GetDenpyoLst(lst, msg) < 0 Then MessageBox.Show(msg, C_MSGBOX_TITLE) : Return -1
        EndSansyo()
        m_frm = New Form With {.Text = "自動車貸渡検索", .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(420, 300)}
        Dim lb As New ListBox With {.Dock = DockStyle.Fill, .Name = "lstCar", .SelectionMode = If(PI_CanMultiSelect, SelectionMode.MultiExtended, SelectionMode.One)}
        ' Items follow lst order, so each selected index below picks the same record from lst.
        lb.Items.AddRange(lst.Select(Function(r) CObj(r.DATA_NO & "  " & r.KASI_KIKAN_FROM_YMD & "  " & r.KARI_NAME)).ToArray)
        ' Setting DialogResult on the modal form closes it, so a double-click acts as OK.
        AddHandler lb.DoubleClick, Sub() m_frm.DialogResult = DialogResult.OK
        m_frm.Controls.Add(lb)
        If m_frm.ShowDialog(PI_OwnerForm) <> DialogResult.OK OrElse lb.SelectedIndex < 0 Then Return 100
        ' Cleared only on success, so a cancel leaves the caller's list untouched.
        PO_SelLst.Clear()
        For Each i As Integer In lb.SelectedIndices
            PO_SelLst.Add(New gtypFK03Car With {.DATA_NO = lst(i).DATA_NO})
        Next
        Return 0
    End Function

    Public Sub EndSansyo()
        If m_frm IsNot Nothing Then m_frm.Dispose() : m_frm = Nothing
    End Sub
End Module
