Imports System.Reflection

''' <summary>
''' Drives forms as a user would: clicks a named control and answers the modal message boxes and
''' dialogs the code opens, keeping their texts in Messages.
''' </summary>
Public Class Ui
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>Type names of the other modal forms to close once shown (their captions go to Messages).</summary>
    Public ReadOnly CloseForms As New List(Of String)
    Private WithEvents m_timer As New Timer With {.Interval = 50}

    Public Sub New()
        m_timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles m_timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
                f.Close()
            ElseIf CloseForms.Contains(f.GetType.Name) AndAlso f.Visible Then
                Messages.Add(f.Text)
                f.Close()
            End If
        Next
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal frm As Control, ByVal name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    Public Shared Sub Click(ByVal frm As Control, ByVal name As String)
        Click(Find(Of Control)(frm, name))
    End Sub

    ''' <summary>Raises the control's Click as a mouse click would, also on a tab page not in front.</summary>
    Public Shared Sub Click(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timer.Dispose()
    End Sub
End Class
