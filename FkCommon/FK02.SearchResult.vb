Option Explicit On

Partial Public Module FK02

    ''' <summary>FK02_Search_* の戻り値（0:選択・取得できた）</summary>
    Public Enum FK02Result As Integer
        ''' <summary>
        ''' Zero is the only named result and means a selection or fetch succeeded.
        ''' </summary>
        OK = 0
    End Enum

End Module
