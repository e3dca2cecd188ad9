Public Class Com01Def

    Public Const C_sqlTimeout As Integer = 30
    Public Const C_lockTimeout As Integer = 10000
    Public Const C_cnnTimeout As Integer = 15

    ''' <summary>Return codes of Com01: Ok = 0, Inv = no rows (not an error), errors are negative.</summary>
    Public Enum Com01Err
        Ok = 0
        ' the other names the parts use for Ok
        Nml = 0 : Nrm = 0 : NoErr = 0 : None = 0 : Suc = 0 : Succ = 0 : Success = 0 : SuccessRet = 0
        Inv = 1
        Err = -1
        ArgErr = -2
        ChkErr = -3
        LockErr = -4
        PrKeyErr = -5
    End Enum

    Public Enum genmDBServerFl
        Local = 0
        Self = 0
        Cloud = 1
    End Enum

End Class
