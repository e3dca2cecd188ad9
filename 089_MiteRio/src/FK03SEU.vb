''' <summary>整備売上伝票の参照: 整備売上Noを一覧から選ぶ</summary>
Public Module FK03SEU
    Public Enum genmFK03SeuInitialCond_LogData
        OutOfUse = 0
    End Enum

    Public Structure gtypFK03Seu
        Public SEIBIURI_NO As String
    End Structure

    ''' <summary>0:選択あり 100:選択なし -255:異常</summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of gtypFK03Seu), ByVal PI_CanMultiSelect As Boolean, ByVal PI_CanUseDenpyoHyouji As Boolean, ByVal PI_InitialCond_LogData As genmFK03SeuInitialCond_LogData) As Integer
        Dim ds As New DataSet
        PO_SelLst.Clear()
        If gcnnMain.ExecuteAdapterPrm("SELECT SEIBIURI_NO FROM D57_SEIBIURI_HD WHERE KAISYA_CD = @KAI ORDER BY SEIBIURI_NO DESC", ds, "@KAI", gstrKaiCd) < 0 Then Return -255
        Dim lst As New ListBox With {.Dock = DockStyle.Fill}
        For Each r As DataRow In ds.Tables(0).Rows
            lst.Items.Add(r("SEIBIURI_NO").ToString)
        Next
        Using frm As New Form With {.Text = "整備売上参照", .StartPosition = FormStartPosition.CenterParent}
            frm.Controls.AddRange({lst, New Button With {.Text = "選択", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}})
            AddHandler lst.DoubleClick, Sub() frm.DialogResult = DialogResult.OK
            If frm.ShowDialog(PI_OwnerForm) = DialogResult.OK AndAlso lst.SelectedItem IsNot Nothing Then
                PO_SelLst.Add(New gtypFK03Seu With {.SEIBIURI_NO = lst.SelectedItem.ToString})
            End If
        End Using
        Return If(PO_SelLst.Count > 0, 0, 100)
    End Function
End Module
