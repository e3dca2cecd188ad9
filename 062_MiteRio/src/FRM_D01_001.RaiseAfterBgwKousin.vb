' Lets outside code raise the AfterBgwKousin event, passing this form to its handlers.
Partial Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub
    End Class
