''' <summary>受注伝票の参照: 受注Noを一覧から選ぶ</summary>
Public Module FK03Jyu
    Public Enum genmFK03InitialCond_SyukkaFl
        Any = 0
    End Enum
    Public Enum genmFK03JyuInitialCond_LogData
        OutOfUse = 0
    End Enum

    Public Structure gtypFK03Jyu
        Public JYU_NO, MIT_NO, START_YMD, TOKSK_NM1, GENBA_NM1, KENMEI, TAN_RM As String
        Public LOG_FL As FKDef.genmLogKbn
        Public TOKSK_CD, TOKSK_NM2 As String, JDATA_NO, MDATA_NO, SIME_TYPE, TAX_PROC_FL, GENKAKE_FL As Integer
    End Structure

    ''' <summary>
    ''' Kept at module level so EndSansyo can dispose the dialog; ShowSansyo sets it, and EndSansyo
    ''' sets it back to Nothing before ShowSansyo returns.
    ''' </summary>
    Private m_SansyoForm As Form

    ''' <summary>0:選択あり 100:選択なし -255:異常</summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of gtypFK03Jyu), ByVal PI_SyukkaFl As genmFK03InitialCond_SyukkaFl, ByVal PI_CanMultiSelect As Boolean, ByVal PI_CanUseDenpyoHyouji As Boolean, ByVal PI_InitialCond_LogData As genmFK03JyuInitialCond_LogData) As Integer
        Dim ds As New DataSet
        ' Cleared first, so the caller gets an empty list for both the -255 and the 100 results.
        PO_SelLst.Clear()
        ' Any negative adapter result returns -255 before a form is built, so EndSansyo is not
        ' called on this path.
        If gcnnMain.ExecuteAdapterPrm("SELECT * FROM D06_JYU_HD WHERE KAISYA_CD = @KAI ORDER BY JYU_NO DESC", ds, "@KAI", gstrKaiCd) < 0 Then Return -255
        Dim lst As New ListBox With {.Dock = DockStyle.Fill}
        For Each r As DataRow In ds.Tables(0).Rows
            ' Items are added in row order, so a list index is also the row index that is read
            ' back after the dialog.
            lst.Items.Add(r("JYU_NO").ToString)
        Next
        m_SansyoForm = New Form With {.Text = "受注参照", .StartPosition = FormStartPosition.CenterParent}
        m_SansyoForm.Controls.AddRange({lst, New Button With {.Text = "選択", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}})
        ' Setting DialogResult on a modal form closes it, so a double-click acts like the 選択
        ' button.
        AddHandler lst.DoubleClick, Sub() m_SansyoForm.DialogResult = DialogResult.OK
        ' Closing the window another way, or pressing 選択 with nothing highlighted, adds nothing
        ' and gives 100.
        If m_SansyoForm.ShowDialog(PI_OwnerForm) = DialogResult.OK AndAlso lst.SelectedItem IsNot Nothing Then
            Dim r As DataRow = ds.Tables(0).Rows(lst.SelectedIndex)
            ' Every field is filled except LOG_FL and TAN_RM, which keep their defaults; the
            ' Integer fields go through CInt, so those columns must hold numeric values.
            PO_SelLst.Add(New gtypFK03Jyu With {.JYU_NO = lst.SelectedItem.ToString, .MIT_NO = r("MIT_NO").ToString, .START_YMD = r("START_YMD").ToString, .TOKSK_CD = r("TOKSK_CD").ToString, .TOKSK_NM1 = r("TOKSK_NM1").ToString, .TOKSK_NM2 = r("TOKSK_NM2").ToString,
                .GENBA_NM1 = r("GENBA_NM1").ToString, .KENMEI = r("KENMEI").ToString, .JDATA_NO = CInt(r("JDATA_NO")), .MDATA_NO = CInt(r("MDATA_NO")), .SIME_TYPE = CInt(r("SIME_TYPE")), .TAX_PROC_FL = CInt(r("TAX_PROC_FL")), .GENKAKE_FL = CInt(r("GENKAKE_FL"))})
        End If
        ' Disposes the dialog whether or not a row was chosen.
        EndSansyo()
        Return If(PO_SelLst.Count > 0, 0, 100)
    End Function

    Public Sub EndSansyo()
        If m_SansyoForm IsNot Nothing Then m_SansyoForm.Dispose() : m_SansyoForm = Nothing
    End Sub
End Module
