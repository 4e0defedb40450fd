Option Strict Off
Option Explicit On

'********************************************************************************
'*  モジュール名 : FK03Sir
'*  処理         : 仕入伝票検索（FRM_FK03_SIR）を開き、選択された伝票を呼出し元に返す
'*                 FK03Htu / FK03Jyu と同じ形。選択行は FRM_FK03_SIR が SetToStruct で m_SansyoInfo に積む
'********************************************************************************
Public Module FK03Sir

    ''' <summary>
    ''' Opens the purchase slip search form as a modal dialog and gives the rows chosen there back
    ''' to the caller as a list of gtypFK03Sir. ShowSansyo resets the module-level m_SansyoInfo,
    ''' builds the form only when m_SansyoForm is Nothing, and after the dialog returns reads
    ''' IsSelected and SelLst from m_SansyoInfo. The form instance stays in a module field and is
    ''' reused by later calls until EndSansyo closes it or an error disposes it.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03Sir"

    ''' <summary>
    ''' ShowSansyo creates this only when it is Nothing, so the initial conditions passed on later
    ''' calls have no effect until EndSansyo or an error clears it.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_SIR
    ''' <summary>
    ''' Because this is a field and not a copy, Initialize and the flag assignments change the
    ''' module's own value in place.
    ''' </summary>
    Public m_SansyoInfo As gtypFK03SirInfo

    '-------------------------------------------------------------------------------
    '　処理概要：一覧参照フォームを起動する
    '　引数　 ：PI_OwnerForm:          (I)  オーナーフォーム
    '　　　 ：PO_SelLst:             (O)  選択された一覧データ
    '　　　 ：PI_InitialCond_KeijoFl:(I)  計上済区分の初期値
    '　　　 ：PI_CanMultiSelect:     (I)  複数選択可能ならTrue
    '　　　 ：PI_CanUseDenpyoHyouji: (I)  伝票表示を使うならTrue
    '　　　 ：PI_InitialCond_LogData:(I)  ログデータを含むかの初期値（OutOfUse:使用しない）
    '　　　 ：PI_ApprovalState:      (I)  承認状態（Any:すべて。画面に承認状態の条件はない）
    '　戻り値 ：0:選択された  100:選択されなかった  <0:エラー
    '-------------------------------------------------------------------------------
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form,
                               ByRef PO_SelLst As List(Of gtypFK03Sir),
                               Optional ByVal PI_InitialCond_KeijoFl As genmFK03InitialCond_KeijoFl = genmFK03InitialCond_KeijoFl.Any,
                               Optional ByVal PI_CanMultiSelect As Boolean = False,
                               Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False,
                               Optional ByVal PI_InitialCond_LogData As genmFK03SirInitialCond_LogData = genmFK03SirInitialCond_LogData.OutOfUse,
                               Optional ByVal PI_ApprovalState As genmFK03SirApprovalStateBit = genmFK03SirApprovalStateBit.Any) As Integer

        Dim strErrMsg As String = ""
        ' Overwritten only after the dialog returns, so an exception or an aborted form
        ' construction returns -255.
        Dim intRtn As Integer = -255

        Try
            ' Empties the caller's list first, so a 100 or -255 return carries no stale rows. A
            ' Nothing list throws here and ends in the Catch.
            PO_SelLst.Clear()
            ' Gives SelLst a new list and clears both flags, so the previous call's result cannot
            ' be read as this call's result.
            m_SansyoInfo.Initialize()

            If m_SansyoForm Is Nothing Then
                Dim initialCond As New gtypFK03SirInitialCond
                initialCond.Default_KeijoFl = PI_InitialCond_KeijoFl
                initialCond.CanMultiSelect = PI_CanMultiSelect
                initialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                initialCond.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_SIR(initialCond)
                ' A constructor that sets DialogResult to Abort skips the dialog. intRtn is still
                ' -255, so Finally disposes the form, and no message is shown.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then Exit Try
            End If

            m_SansyoForm.ShowDialog(PI_OwnerForm)
            '閉じずに隠した参照画面から戻ったら呼出し元を使えるようにする（mono は隠しただけのモーダル画面の呼出し元を使用不可のまま残す）
            If PI_OwnerForm IsNot Nothing Then PI_OwnerForm.Enabled = True

            ' IsSelected alone decides the result: 0 with the list, otherwise 100 with PO_SelLst
            ' left empty.
            If m_SansyoInfo.IsSelected Then
                ' PO_SelLst is ByRef, so the caller's variable now points at this list. The next
                ' call's Initialize replaces the list in m_SansyoInfo rather than clearing it.
                PO_SelLst = m_SansyoInfo.SelLst
                intRtn = 0
            Else
                intRtn = 100
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message adds the module's type name and ShowSansyo
            ' after the exception text.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
        Finally
            'エラーならば、フォームを破棄
            If intRtn < 0 Then
                ' When the failure came before any form existed, Dispose is called on Nothing. The
                ' inner Try swallows that error, and clearing the field makes the next call build
                ' a new form.
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                End Try
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    '-------------------------------------------------------------------------------
    '　処理概要：一覧参照フォームを閉じる
    '-------------------------------------------------------------------------------
    Public Sub EndSansyo()
        Try
            If m_SansyoForm IsNot Nothing Then
                ' The flag is set before Close, so it is already True while the form handles its
                ' closing.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                ' The next ShowSansyo then constructs a new form with the initial conditions it is
                ' given.
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '　処理概要：検索結果の行（D31_SIR_HD / DR31_SIR_HD_LOG）を構造体にセットする
    '-------------------------------------------------------------------------------
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Sir)
        ' Resets every member and then reads the columns by name. A DBNull in any of them makes
        ' its conversion throw, and the exception goes to the caller.
        PO_Struct.Initialize()
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim()
        ' The column is converted through Integer into the enum, so any integer is accepted,
        ' listed or not.
        PO_Struct.LOG_FL = CType(CInt(PI_dr("LOG_FL")), FKDef.genmLogKbn)
    End Sub

    '仕入データ
    Public Structure gtypFK03Sir
        Public DATA_NO As Integer           'データ№
        Public DEN_NO As Integer            '伝票№
        Public DEN_YMD As String            '伝票日付
        Public LOG_FL As FKDef.genmLogKbn   'ログ区分（0:現データ）

        Public Sub Initialize()
            DATA_NO = 0
            DEN_NO = 0
            DEN_YMD = ""
            LOG_FL = 0
        End Sub
    End Structure

    '一覧参照情報
    Public Structure gtypFK03SirInfo
        ''' <summary>
        ''' Stays Nothing until Initialize runs. ShowSansyo returns it to the caller only when
        ''' IsSelected is True.
        ''' </summary>
        Public SelLst As List(Of gtypFK03Sir)
        Public IsSelected As Boolean
        ''' <summary>
        ''' Set True only by EndSansyo, just before it closes the form.
        ''' </summary>
        Public LetFormClose As Boolean

        Public Sub Initialize()
            SelLst = New List(Of gtypFK03Sir)
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure

    ''' <summary>計上済区分の初期値（D31_SIR_HD.KEIJO_FL: 0 未計上 / 1 計上済、Any はすべて）</summary>
    Public Enum genmFK03InitialCond_KeijoFl As Integer
        Mi = 0
        Sumi = 1
        Any = -1
    End Enum

    Public Enum genmFK03SirInitialCond_LogData As Integer
        OutOfUse = 0        'ログ表示機能を使用しない
        Include = 1         'ログデータも表示する
    End Enum

    ''' <summary>承認状態。呼出し元が渡すのはすべて（Any）だけで、検索はすべての伝票が対象</summary>
    Public Enum genmFK03SirApprovalStateBit As Integer
        ''' <summary>
        ''' This is the only member and the default of PI_ApprovalState.
        ''' </summary>
        Any = -1
    End Enum

    '一覧参照フォームの初期条件
    Public Structure gtypFK03SirInitialCond
        ''' <summary>
        ''' ShowSansyo fills this from its optional arguments and passes it to the form constructor
        ''' only when it creates a new form.
        ''' </summary>
        Public Default_KeijoFl As genmFK03InitialCond_KeijoFl
        Public CanMultiSelect As Boolean
        Public CanUseDenpyoHyouji As Boolean
        Public Default_LogData As genmFK03SirInitialCond_LogData
    End Structure

End Module
