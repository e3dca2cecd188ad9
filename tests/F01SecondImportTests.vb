Imports NUnit.Framework

''' <summary>F01's second import in one run.</summary>
<TestFixture>
Public Class F01SecondImportTests
    <Test>
    Public Sub F01_ImportsCustomersThenProductsInOneRun()
        TestServer.Login("F01")
        Sql("INSERT INTO M31_TOKSK_BNR (KAISYA_CD, TOKSK_BNR_CD, TOKSK_BNR_NM) VALUES ('0001', '34', N'一般')",
            "INSERT INTO M51_HIN_BNR (KAISYA_CD, HIN_BNR_KBN, HIN_BNR_CD, HIN_BNR_NM) VALUES ('0001', '1', '34', N'機械')")
        Using ui As New Ui, frm As New FRM_F01_001
            frm.Show()
            F01Tests.Import(frm, 0, {"code", "T34" & vbTab & "三四商事" & vbTab & "三四商"}, "名称１", "略名")
            F01Tests.Import(frm, 3, {"code", "H34" & vbTab & "三四号機"}, "品名")
            Assert.That(ui.Messages, [Is].EqualTo({"インポートが終了しました。" & vbCrLf & "追加 1 件、更新 0 件", "インポートが終了しました。" & vbCrLf & "追加 1 件、更新 0 件"}))
        End Using
        Assert.That(Val("SELECT HIN_NM FROM M52_HIN WHERE HIN_CD = 'H34'"), [Is].EqualTo("三四号機"))
    End Sub
End Class
