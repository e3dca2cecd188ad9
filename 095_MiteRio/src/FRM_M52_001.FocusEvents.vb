Partial Class FRM_M52_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Runs whenever a child control joins this form's Controls collection; performs no action.
    ''' </summary>
    Private Sub FRM_M52_001_ControlAdded(sender As Object, e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

    End Sub

    ''' <summary>
    ''' Fires when the form itself receives focus; the body is empty.
    ''' </summary>
    Private Sub FRM_M52_001_GotFocus(sender As Object, e As System.EventArgs) Handles Me.GotFocus

    End Sub
End Class
