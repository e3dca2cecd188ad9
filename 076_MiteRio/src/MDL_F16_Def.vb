''' <summary>
''' Defines an enumeration with two members: MT valued 1 and KG valued 2.
''' </summary>
Module MDL_F16_Def
    Public Enum eHIN_SYU_BNR
        MT = 1
        KG = 2
    End Enum
End Module
