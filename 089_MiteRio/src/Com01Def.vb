''' <summary>
''' Collects return codes, timeouts and small enums used across the program; Com01Err is what the
''' Com01 connection methods return in FK01. Several groups share values: 0 means success in C_OK,
''' C_NORMAL, C_ERR_NONE, PUBCONST.RTN_OK and Com01Err.Ok, and 15 appears in C_NOTFOUND,
''' ExitCode.Abort and Com01Err.Inv, so codes from different groups compare equal.
''' </summary>
Public Class Com01Def

    ''' <summary>
    ''' Shared rather than Const, so unlike the other timeouts it can be changed at run time.
    ''' </summary>
    Public Shared C_sqlTimeout As Integer = 30
    Public Const C_lockTimeout As Integer = 10000
    Public Const C_cnnTimeout As Integer = 15
    Public Const C_OK As Integer = 0
    Public Const C_ERROR As Integer = -1
    Public Const C_NOTFOUND As Integer = 15
    Public Const C_NORMAL As Integer = 0
    Public Const C_CONTROL_ERR As Integer = -255
    Public Const C_ERR_NONE As Integer = 0
    Public Const C_ERR_CANCEL As Integer = 100
    Public Const DEF_LOCK_ERR_100 As Integer = -100
    Public Const DEF_LOCK_ERR_150 As Integer = -150
    Public Const FK_FLAG_OFF As Integer = 0

    Public Class PUBCONST
        Public Const RTN_OK As Integer = 0
        Public Const RTN_ERR As Integer = -1
    End Class

    Public Enum ExitCode
        Abort = 15
    End Enum

    ''' <summary>Return codes of Com01: Ok = 0, Inv = no rows (not an error), errors are negative.</summary>
    Public Enum Com01Err
        ''' <summary>
        ''' Ok shares 0 with the aliases below, so Enum.ToString or GetName on a 0 result may return
        ''' any of those names.
        ''' </summary>
        Ok = 0
        ' the other names the parts use for Ok
        Nml = 0 : Nrm = 0 : NoErr = 0 : None = 0 : Suc = 0 : Succ = 0 : Success = 0 : SuccessRet = 0
        Inv = 15
        Err = -1
        ArgErr = -2
        ChkErr = -3
        LockErr = -4
        PrKeyErr = -5
    End Enum

    Public Enum genmDBServerFl
        Local = 0
        Self = 2
        Cloud = 1
    End Enum

    Public Class DB
        Public Class ExecuteAdapte
            Public Enum ReturnCode
                NORMAL = 0
            End Enum
        End Class
    End Class

End Class
