''' <summary>
''' Radio button that takes CtlDef.fucusBackColor while focused and gets back the colour it had on
''' entry when focus leaves.
''' </summary>
Public Class Ctl_ColorRadio
    Inherits System.Windows.Forms.RadioButton

    Private m_backColor As Color

    Private Sub Ctl_ColorRadio_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        m_backColor = Me.BackColor
        Me.BackColor = CtlDef.fucusBackColor
    End Sub

    Private Sub Ctl_ColorRadio_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        Me.BackColor = m_backColor
    End Sub

End Class
