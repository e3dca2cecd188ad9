Public Class MemoForm

#Region "メンバー変数 Module内で定義"


#End Region

#Region "Form関連"

    ''' <summary>
    ''' Form_Load
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">システムイベントデータ</param>
    Private Sub MemoForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The memo comes from the module-level g_sMemo at load, so it must be set before the form
        ' is shown; the designer text never appears.
        lblMemo.Text = g_sMemo

    End Sub

#End Region

#Region "ボタン関連"

    ''' <summary>
    ''' btnCancel_Click
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">システムイベントデータ</param>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

#End Region

End Class
