''' <summary>検収伝票の参照: 検収Noを一覧から選ぶ</summary>
Public Module FK03Ken
    Public Enum genmFK03KenInitialCond_LogData
        OutOfUse = 0
    End Enum

    ''' <summary>
    ''' Only the 検収No is returned; no other header column is read.
    ''' </summary>
    Public Structure gtypFK03Ken
        Public KENSYU_NO As String
    End Structure

    ''' <summary>
    ''' Module-level so that EndSansyo can dispose the dialog after ShowSansyo has finished with it.
    ''' </summary>
    Private m_SansyoForm As Form

    ''' <summary>0:選択あり 100:選択なし -255:異常</summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of gtypFK03Ken), ByVal PI_CanMultiSelect As Boolean, ByVal PI_CanUseDenpyoHyouji As Boolean, ByVal PI_InitialCond_LogData As genmFK03KenInitialCond_LogData, ByVal PI_Dummy1 As Boolean, ByVal PI_Dummy2 As Boolean) As Integer
        Dim ds As New DataSet
        ' Emptied first, so both -255 and 100 leave the caller with no entries.
        PO_SelLst.Clear()
        ' Only KENSYU_NO is selected, newest number first; a negative adapter result returns -255
        ' before the dialog exists.
        If gcnnMain.ExecuteAdapterPrm("SELECT KENSYU_NO FROM D53_KENSYU_HD WHERE KAISYA_CD = @KAI ORDER BY KENSYU_NO DESC", ds, "@KAI", gstrKaiCd) < 0 Then Return -255
        Dim lst As New ListBox With {.Dock = DockStyle.Fill}
        For Each r As DataRow In ds.Tables(0).Rows
            lst.Items.Add(r("KENSYU_NO").ToString)
        Next
        m_SansyoForm = New Form With {.Text = "検収参照", .StartPosition = FormStartPosition.CenterParent}
        Dim btn As New Button With {.Text = "選択", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
        m_SansyoForm.Controls.AddRange({lst, btn})
        ' A double-click closes the modal dialog with OK, the same as the 選択 button.
        AddHandler lst.DoubleClick, Sub() m_SansyoForm.DialogResult = DialogResult.OK
        ' Selecting nothing, or closing the window another way, skips the add, so the result is
        ' 100.
        If m_SansyoForm.ShowDialog(PI_OwnerForm) = DialogResult.OK AndAlso lst.SelectedItem IsNot Nothing Then
            PO_SelLst.Add(New gtypFK03Ken With {.KENSYU_NO = lst.SelectedItem.ToString})
        End If
        EndSansyo()
        Return If(PO_SelLst.Count > 0, 0, 100)
    End Function

    Public Sub EndSansyo()
        If m_SansyoForm IsNot Nothing Then m_SansyoForm.Dispose() : m_SansyoForm = Nothing
    End Sub
End Module
