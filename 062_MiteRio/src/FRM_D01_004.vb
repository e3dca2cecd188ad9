''' <summary>伝票複写の複写先得意先を指定する（g_CopySetting の New_ を設定）</summary>
Public Class FRM_D01_004
    Inherits FRM_COM01_CopyToksk

    Public Sub New(ByRef PI_clsToksk As CLS_M32_Toksk)
        ' The base form receives both the old and the new customer code and first name from
        ' g_CopySetting.
        MyBase.New(PI_clsToksk, C_MSGBOX_TITLE, g_CopySetting.Old_TOKSK_CD, g_CopySetting.Old_TOKSK_NM1, g_CopySetting.New_TOKSK_CD, g_CopySetting.New_TOKSK_NM1)
    End Sub

    ''' <summary>
    ''' Writes the chosen customer into the New_ fields, including the second name, which the
    ''' constructor never passes to the base form.
    ''' </summary>
    Protected Overrides Sub SetNewToksk(ByVal PI_Cd As String, ByVal PI_Nm1 As String, ByVal PI_Nm2 As String)
        g_CopySetting.New_TOKSK_CD = PI_Cd
        g_CopySetting.New_TOKSK_NM1 = PI_Nm1
        g_CopySetting.New_TOKSK_NM2 = PI_Nm2
    End Sub
End Class
