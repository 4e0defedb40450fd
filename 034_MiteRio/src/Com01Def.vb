''' <summary>
''' Holds shared connection, SQL and lock timeout values, a local-or-cloud server flag, and result
''' codes where zero means success and error codes are negative.
''' </summary>
Module Com01Def
    Public C_cnnTimeout As Integer = 180
    Public C_sqlTimeout As Integer = 90
    Public C_lockTimeout As Integer = 9000
    Public Enum genmDBServerFl
        Local = 0
        Cloud = 1
    End Enum

    Enum Com01Err
        Ok = 0        'Successful.
        Inv = 15

        ArgErr = -50
        Err = -255
        ChkErr = -254
        PrKeyErr = -253
        LockErr = -252
    End Enum
End Module
