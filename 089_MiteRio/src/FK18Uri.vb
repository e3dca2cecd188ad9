''' <summary>売上単価参照: 得意先・商品の過去の売上単価から一つを選ぶ</summary>
Public Module FK18Uri
    Public Structure gtypFK18UriInfo
        Public TOKSK_CD, TOKSK_NM, HIN_CD, HIN_SYU_CD As String
        Public GYO_SYU_FL As genmGyoSyuFl
        Public Sub Initialize()
            TOKSK_CD = "" : TOKSK_NM = "" : HIN_CD = "" : HIN_SYU_CD = "" : GYO_SYU_FL = genmGyoSyuFl.NrmLine
        End Sub
    End Structure

    ''' <summary>0:選択あり（PO_Tanka = 選んだ単価） 100:選択なし</summary>
    Public Function ShowSansyo(ByRef PI_Info As gtypFK18UriInfo, ByRef PI_OwnerForm As Form, ByRef PO_Tanka As Decimal) As Integer
        Dim ds As New DataSet, sel As Integer
        ' The newest slips come first, by date and then by slip number, so the latest prices head
        ' the list.
        gcnnMain.ExecuteAdapterPrm("SELECT HD.DEN_YMD, HD.DEN_NO, BD.HIN_NM1, BD.TANKA FROM D11_URI_HD HD INNER JOIN D12_URI_BD BD ON BD.KAISYA_CD = HD.KAISYA_CD AND BD.DATA_NO = HD.DATA_NO " &
                                   "WHERE HD.KAISYA_CD = @KAI AND HD.TOKSK_CD = @TOK AND BD.HIN_CD = @HIN AND BD.GYO_SYU_FL = @GYO ORDER BY HD.DEN_YMD DESC, HD.DEN_NO DESC",
                                   ds, "@KAI", gstrKaiCd, "@TOK", PI_Info.TOKSK_CD, "@HIN", PI_Info.HIN_CD, "@GYO", CInt(PI_Info.GYO_SYU_FL))
        ' The four columns line up with Fld_0 to Fld_3, which are filled in the query's column
        ' order.
        Dim cols As New FK05.gtypFK05ColStyles, datas As New List(Of FK05.gtypFK05Data)
        cols.Col_0 = New FK05.gtypFK05Col With {.Title = "売上日", .Width = 100, .Visible = True}
        cols.Col_1 = New FK05.gtypFK05Col With {.Title = "伝票No", .Width = 80, .Visible = True}
        cols.Col_2 = New FK05.gtypFK05Col With {.Title = "品名", .Width = 240, .Visible = True}
        cols.Col_3 = New FK05.gtypFK05Col With {.Title = "単価", .Width = 100, .Visible = True, .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right}
        For Each r As DataRow In ds.Tables(0).Rows
            ' The price is shown with thousands separators and up to four decimals, e.g. 12345.5
            ' as "12,345.5".
            datas.Add(New FK05.gtypFK05Data With {.Fld_0 = CStr(r("DEN_YMD")), .Fld_1 = CStr(r("DEN_NO")), .Fld_2 = CStr(r("HIN_NM1")), .Fld_3 = CDec(r("TANKA")).ToString("#,##0.####")})
        Next
        ' Any non-zero result from FK05.ShowSansyo counts as no choice and returns 100, leaving
        ' PO_Tanka untouched.
        If FK05.ShowSansyo(PI_OwnerForm, "売上単価参照  " & PI_Info.TOKSK_NM, cols, datas, sel) <> 0 Then Return 100
        ' datas was built row by row from ds, so sel indexes the same row, and the Decimal price
        ' is read unformatted.
        PO_Tanka = CDec(ds.Tables(0).Rows(sel)("TANKA"))
        Return 0
    End Function
End Module
