''' <summary>
''' Holds shared timeout settings, the result codes returned by common routines (zero for success,
''' 15 for no data, negatives for failures), and a three-way choice of database server.
''' </summary>
Public Module Com01Def

    Public C_cnnTimeout As Integer = 180
    Public C_sqlTimeout As Integer = 90
    Public C_lockTimeout As Integer = 9000

    '' 共通関数は、処理終了コードとして以下のリターンコードを返却します

    Public Enum Com01Err
        Ok = 0           ' 処理終了
        Inv = 15         ' 該当データ無し
        ArgErr = -50     ' 引数エラー
        Err = -255       ' エラー
        ChkErr = -254    ' データチェックエラー
        PrKeyErr = -253  ' PRIMARY KEYダブリエラー
        LockErr = -252   ' 排他エラー
    End Enum

    Public Enum genmDBServerFl
        Local = 0
        Cloud = 1
        Self = 2
    End Enum
End Module
