''' <summary>汎用参照: 呼出し元が渡す列定義と行から一行を選ぶ</summary>
Public Module FK05
    ''' <summary>
    ''' One column of the list; Visible False gives the column zero width, and ShowSansyo maps
    ''' HAlign from the spreadsheet control's alignment type to a ListView alignment.
    ''' </summary>
    Public Structure gtypFK05Col
        Public Title As String
        Public HAlign As FarPoint.Win.Spread.CellHorizontalAlignment
        Public Width As Integer
        Public Visible As Boolean
    End Structure

    ''' <summary>
    ''' Holds up to nine column definitions; Cols returns them in order Col_0 to Col_8, matching
    ''' Fld_0 to Fld_8 of gtypFK05Data.
    ''' </summary>
    Public Structure gtypFK05ColStyles
        Public FrozenColCnt As Integer
        Public Col_0, Col_1, Col_2, Col_3, Col_4, Col_5, Col_6, Col_7, Col_8 As gtypFK05Col
        Public Sub Initialize()
            ' Resets every column to its default: null title, zero width and not visible.
            FrozenColCnt = 0 : Col_0 = Nothing : Col_1 = Nothing : Col_2 = Nothing : Col_3 = Nothing : Col_4 = Nothing : Col_5 = Nothing : Col_6 = Nothing : Col_7 = Nothing : Col_8 = Nothing
        End Sub
        Friend Function Cols() As gtypFK05Col()
            Return {Col_0, Col_1, Col_2, Col_3, Col_4, Col_5, Col_6, Col_7, Col_8}
        End Function
    End Structure

    Public Structure gtypFK05Data
        Public Fld_0, Fld_1, Fld_2, Fld_3, Fld_4, Fld_5, Fld_6, Fld_7, Fld_8 As String
        Public Sub Initialize()
            Fld_0 = "" : Fld_1 = "" : Fld_2 = "" : Fld_3 = "" : Fld_4 = "" : Fld_5 = "" : Fld_6 = "" : Fld_7 = "" : Fld_8 = ""
        End Sub
    End Structure

    ''' <summary>0:選択あり（PO_SelIdx = 選んだ行） 100:選択なし</summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByVal PI_Title As String, ByVal PI_ColStyles As gtypFK05ColStyles, ByVal PI_Datas As List(Of gtypFK05Data), ByRef PO_SelIdx As Integer) As Integer
        Dim lv As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .MultiSelect = False}
        ' All nine columns are always added, so an unused column stays out of sight only when
        ' Visible is False.
        For Each c As gtypFK05Col In PI_ColStyles.Cols()
            ' Right and Center are mapped directly; any other value gives left alignment.
            lv.Columns.Add(c.Title, If(c.Visible, c.Width, 0), If(c.HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right, HorizontalAlignment.Right, If(c.HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center, HorizontalAlignment.Center, HorizontalAlignment.Left)))
        Next
        For Each d As gtypFK05Data In PI_Datas
            ' The first field becomes the item text and the other eight become its subitems, one
            ' per column.
            lv.Items.Add(New ListViewItem({d.Fld_0, d.Fld_1, d.Fld_2, d.Fld_3, d.Fld_4, d.Fld_5, d.Fld_6, d.Fld_7, d.Fld_8}))
        Next
        ' Preselecting the first row lets 選択 return index 0 without a click; with no rows the
        ' result is always 100.
        If lv.Items.Count > 0 Then lv.Items(0).Selected = True
        Using frm As New Form With {.Text = PI_Title, .StartPosition = FormStartPosition.CenterParent, .Width = 640}
            frm.Controls.AddRange({lv, New Button With {.Text = "選択", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}})
            AddHandler lv.DoubleClick, Sub() frm.DialogResult = DialogResult.OK
            ' PO_SelIdx is written only here, so on 100 it keeps the caller's value.
            If frm.ShowDialog(PI_OwnerForm) = DialogResult.OK AndAlso lv.SelectedIndices.Count > 0 Then
                PO_SelIdx = lv.SelectedIndices(0)
                Return 0
            End If
        End Using
        Return 100
    End Function
End Module
