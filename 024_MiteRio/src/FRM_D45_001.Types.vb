' Holds the nested types that the partial form class FRM_D45_001 uses to index its detail grid
' fields, track its screen mode, and carry state for background update and background program
' launch work. Some structures reset themselves through an Initialize method, which callers run
' before filling them. The enums give the values that those structures and the form compare
' against. Two delegates define the signature for handlers raised after the background launch and
' background update steps.
Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

    Partial Private Structure typPreVal
        ''' <summary>
        ''' Resets TaxKjnYmd to an empty string.
        ''' </summary>
        Public Sub Initialize()
            TaxKjnYmd = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Gives a field index for each detail row. With DelChk at 0, STOP_FL is 10, URI_DEN_NO is 11
    ''' and Count_Dsp is 12. Count_Dsp therefore equals the number of fields before it.
    ''' </summary>
    Private Enum fldId
        '---複数明細共通項目
        DelChk
        URI_YMD
        YOTEI_SUR
        YOTEI_TANKA
        YOTEI_KIN
        YOTEI_GENTANKA
        YOTEI_GEN_ZEIOFF
        SOUKO_CD
        SOUKO_RM
        BIKOU
        STOP_FL
        '---値は保持するが画面には反映しない項目
        URI_DEN_NO
        '---ここまでを画面に表示
        Count_Dsp
        '---値は保持するが明細数カウントには非カウントなもの
        MEI_SEQ = Count_Dsp
        URI_DATA_NO

        ''' <summary>
        ''' Comes out at 14, which is one past URI_DATA_NO at 13. It is the total number of field
        ''' slots.
        ''' </summary>
        Count_All
    End Enum
    ''' <summary>
    ''' InitErr is 0, so an unassigned MyMode reads as InitErr. The add, edit and delete modes
    ''' follow as 1 to 6.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Add_1
        Edit_1
        Delete_1
        Add_2
        Edit_2
        Delete_2
    End Enum
    Private Structure typNounyuKnskInitJoken
        Public JigyouCd As String
        Public TokskCd As String
        Public Sub Initialize()
            JigyouCd = ""
            TokskCd = ""
        End Sub
    End Structure
    Private Structure typHinKnskInitJoken
        Public TokskCd As String
        Public JigyouCd As String
        Public ZaikoYou As Integer
        Public SyokeihiCheckOn As Integer
        Public SyokeihiLockOn As Integer
        ''' <summary>
        ''' Keeps only one of the two codes, chosen by FK01.gunyKNSK_INIT_URI_HIN. TanJigyou keeps
        ''' PI_JigyouCd and Toksk keeps PI_TokskCd. Any other setting leaves both codes empty.
        ''' </summary>
        Public Sub Initialize(ByRef PI_JigyouCd As String, ByRef PI_TokskCd As String)
            JigyouCd = ""
            TokskCd = ""
            If FK01.gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then
                JigyouCd = PI_JigyouCd
            ElseIf FK01.gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.Toksk Then
                TokskCd = PI_TokskCd
            End If
            ' These three values are set the same way whichever code was kept.
            ZaikoYou = 0
            SyokeihiCheckOn = 1
            SyokeihiLockOn = 3
        End Sub
    End Structure
#Disable Warning CA2210 ' アセンブリには強力な名前を付ける必要があります
#Disable Warning CA1008 ' 列挙型にはゼロ値が必要です
    Private Enum bgKickResult
#Enable Warning CA1008 ' 列挙型にはゼロ値が必要です
#Enable Warning CA2210 ' アセンブリには強力な名前を付ける必要があります
        Ok
        Err
    End Enum
#Disable Warning CA2210 ' アセンブリには強力な名前を付ける必要があります
#Disable Warning CA1008 ' 列挙型にはゼロ値が必要です
    Private Enum bgKickType
#Enable Warning CA1008 ' 列挙型にはゼロ値が必要です
#Enable Warning CA2210 ' アセンブリには強力な名前を付ける必要があります
        Empty
        Mst_NoWait
    End Enum
#Disable Warning CA2210 ' アセンブリには強力な名前を付ける必要があります
#Disable Warning CA1008 ' 列挙型にはゼロ値が必要です
    Private Enum bgKousinResult
#Enable Warning CA1008 ' 列挙型にはゼロ値が必要です
#Enable Warning CA2210 ' アセンブリには強力な名前を付ける必要があります
        Ok
        Warikomi
        Err
    End Enum
#Disable Warning CA2210 ' アセンブリには強力な名前を付ける必要があります
#Disable Warning CA1008 ' 列挙型にはゼロ値が必要です
    Private Enum bgKousinType
#Enable Warning CA1008 ' 列挙型にはゼロ値が必要です
#Enable Warning CA2210 ' アセンブリには強力な名前を付ける必要があります
        ''' <summary>
        ''' Empty is the first member, value 0, so a new bgKousinType is Empty.
        ''' </summary>
        Empty
        DataInsert
        DataUpdate
        DataDelete
    End Enum
    Private Structure typBgKousinInfo
        Public TaskType As bgKousinType
        Public MntYmd As String
        Public Result As bgKousinResult
        Public ErrMsg As String
        Public SaiWrnMsg As String
        Public DenNoMsg As String
        Public FocusRow As Integer
        Public FocusCol As Integer
        Public FocusCtl As Control
        ''' <summary>
        ''' Result starts as Err and the focus row and column start at -1. A run that never sets
        ''' Result still reads as failed.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKousinType.Empty
            MntYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            DenNoMsg = ""
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure
    Private Structure typBgKickInfo
        Public TaskType As bgKickType
        '---BG実行予約プログラムID
        Public TargetPgId As String
        Public TargetPgNm As String
        '---BG実行予約プログラム名。呼び出し先として必要（フォルダパス+.exeまで含む）
        Public TargetExeNm As String
        Public ExeFullPath As String
        '---BG実行予約プログラム呼出時コマンドライン。呼び出し先として必要
        Public ExeCmdLine As String
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String
        ''' <summary>
        ''' Both IsEntryOk and IsKickOk start False. Each one reads as failed until the matching
        ''' step sets it.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            TargetPgNm = ""
            TargetExeNm = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure
    Private Structure typKengen
        Public Syokai As Boolean
        Public Add As Boolean
        Public Edit As Boolean
        Public Delete As Boolean
    End Structure
    ''' <summary>
    ''' Runs SeiqSoto 0, DenSoto 1, DenUti 2, Nasi 3.
    ''' </summary>
    Private Enum enmCboTaxProcFlLstIdx As Integer
        SeiqSoto = 0
        DenSoto
        DenUti
        Nasi
    End Enum
    ''' <summary>
    ''' Handlers receive sender ByRef, so a handler can replace the caller's reference.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)
End Class
End Namespace
