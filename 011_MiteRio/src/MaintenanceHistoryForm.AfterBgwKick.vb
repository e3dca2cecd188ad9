' Lets outside code raise the AfterBgwKick event, passing this form as its argument.
Partial Class MaintenanceHistoryForm
    Inherits FRM_COM01_001

    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub
End Class
