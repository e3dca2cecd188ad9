// Stands in for the licence tool FkHb_C02.exe that the menu starts: it grants nothing and always refuses.
using System.Windows.Forms;

static class Program
{
    static int Main()
    {
        MessageBox.Show("ライセンスの追加・延長はできません。", "ライセンス追加・延長", MessageBoxButtons.OK, MessageBoxIcon.Stop);
        return 1;
    }
}
