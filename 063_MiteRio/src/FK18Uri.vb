''' <summary>Lookup of the unit prices the product was sold at to the customer.</summary>
Public Module FK18Uri
    Public Structure gtypFK18UriInfo
        Dim TOKSK_CD, TOKSK_NM, HIN_CD, HIN_SYU_CD As String
        Dim GYO_SYU_FL As genmGyoSyuFl
        Public Sub Initialize()
            TOKSK_CD = "" : TOKSK_NM = "" : HIN_CD = "" : HIN_SYU_CD = "" : GYO_SYU_FL = 0
        End Sub
    End Structure

    ''' <summary>0: a price was chosen into PO_Tanka, 100: none chosen, -255: error.</summary>
    Public Function ShowSansyo(ByRef PI_Info As gtypFK18UriInfo, ByVal PI_OwnerForm As Form, ByRef PO_Tanka As Decimal) As Integer
        Dim ds As New DataSet
        If gcnnMain.ExecuteAdapterPrm("SELECT HD.DEN_YMD, BD.TANKA FROM D12_URI_BD BD INNER JOIN D11_URI_HD HD ON HD.KAISYA_CD = BD.KAISYA_CD AND HD.DATA_NO = BD.DATA_NO" &
                " WHERE BD.KAISYA_CD = @K AND HD.TOKSK_CD = @T AND BD.HIN_CD = @H AND BD.GYO_SYU_FL = @G ORDER BY HD.DEN_YMD DESC", ds,
                "@K", gstrKaiCd, "@T", PI_Info.TOKSK_CD, "@H", PI_Info.HIN_CD, "@G", CInt(PI_Info.GYO_SYU_FL)) <> Com01Err.Ok Then Return -255
        Dim lst As New ListBox With {.Dock = DockStyle.Fill}
        For Each r As DataRow In ds.Tables(0).Rows
            lst.Items.Add(r("DEN_YMD").ToString & "  " & CDec(r("TANKA")).ToString("#,0.##"))
        Next
        Using frm As New Form With {.Text = "売上単価参照 " & PI_Info.TOKSK_NM, .StartPosition = FormStartPosition.CenterParent}
            frm.Controls.AddRange({lst, New Button With {.Text = "選択", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}})
            AddHandler lst.DoubleClick, Sub() frm.DialogResult = DialogResult.OK
            If frm.ShowDialog(PI_OwnerForm) <> DialogResult.OK OrElse lst.SelectedIndex < 0 Then Return 100
        End Using
        PO_Tanka = CDec(ds.Tables(0).Rows(lst.SelectedIndex)("TANKA"))
        Return 0
    End Function
End Module
