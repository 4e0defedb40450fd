' Declares m_Joken, the period bounds that JikkoYosinGendoUpdate sets and the other MDL_F09_001
' functions read.
Partial Module MDL_F09_Main

    Public m_Joken As Joken
End Module
