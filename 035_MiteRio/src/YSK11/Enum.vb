' Declares two integer enumerations in YSK11, marked with TypeIdentifier so they match embedded
' interop types by GUID and name; MiteRio passes YSK_DC_NoType when requesting the account list.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Namespace YSK11
<TypeIdentifier("3b5f6695-3689-4f5b-9361-c2aeb54accb7", "YSK11.YSK_DC_Side")> _
Public Enum YSK_DC_Side As Integer
    YSK_DC_Debit = 0
    YSK_DC_Credit = 1
    YSK_DC_NoType = 2

End Enum
End Namespace


Namespace YSK11
<TypeIdentifier("3b5f6695-3689-4f5b-9361-c2aeb54accb7", "YSK11.YSK_DBACN_DBE")> _
Public Enum YSK_DBACN_DBE As Integer
    YSK_DBACN_DBE_NONE = -1
    YSK_DBACN_DBE_JET = 0
    YSK_DBACN_DBE_MSDE = 1
    YSK_DBACN_DBE_JETDAO = 2
End Enum
End Namespace
