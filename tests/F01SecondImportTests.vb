Imports NUnit.Framework

''' <summary>F01's second import in one run.</summary>
<TestFixture>
Public Class F01SecondImportTests
    <Test>
    Public Sub F01_ImportsCustomersThenProductsInOneRun()
        ' Both imports run on one form instance. The product import must still report one addition
        ' after the customer import on the same form.
        TestServer.Login("F01")
        Sql("INSERT INTO M31_TOKSK_BNR (KAISYA_CD, TOKSK_BNR_CD, TOKSK_BNR_NM) VALUES ('0001', '34', N'一般')",
            "INSERT INTO M51_HIN_BNR (KAISYA_CD, HIN_BNR_KBN, HIN_BNR_CD, HIN_BNR_NM) VALUES ('0001', '1', '34', N'機械')")
        Using ui As New Ui, frm As New FRM_F01_001
            frm.Show()
            F01Tests.Import(frm, 0, {"code", "T34" & vbTab & "三四商事" & vbTab & "三四商"}, "名称１", "略名")
            F01Tests.Import(frm, 3, {"code", "H34" & vbTab & "三四号機"}, "品名")
            Assert.That(ui.Messages, [Is].EqualTo({"インポートが終了しました。" & vbCrLf & "追加 1 件、更新 0 件", "インポートが終了しました。" & vbCrLf & "追加 1 件、更新 0 件"}))
        End Using
        ' Checked after the form is disposed, against the stored product row.
        Assert.That(Val("SELECT HIN_NM FROM M52_HIN WHERE HIN_CD = 'H34'"), [Is].EqualTo("三四号機"))
    End Sub

    <Test>
    Public Sub F01_SecondProductImportKnowsANewProductType()
        TestServer.Login("F01")
        Using ui As New Ui, frm As New FRM_F01_001
            frm.Show()
            F01Tests.Import(frm, 3, {"code", "H35" & vbTab & "001"}, "商品種別")
            ' Type 035 exists only after the first import, so the second import on the same form
            ' must recognise a type added since then.
            Sql("INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_RM, HIN_SYU_BNR, SIYO_KBN) VALUES ('0001', '035', N'三五', N'三五', 0, 1)")
            F01Tests.Import(frm, 3, {"code", "H36" & vbTab & "035"}, "商品種別")
            Assert.That(ui.Messages, [Is].EqualTo({"インポートが終了しました。" & vbCrLf & "追加 1 件、更新 0 件", "インポートが終了しました。" & vbCrLf & "追加 1 件、更新 0 件"}))
        End Using
    End Sub
End Class
