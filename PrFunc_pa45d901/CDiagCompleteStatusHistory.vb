''' <summary>
''' Shows a device's complete diagnosis status history as a grid of named flags and lets an operator
''' reset the marked flags or all of them. The rows come from a table in which each entry gives a
''' bit number, a dictionary name and a group. Each of the 22 group values is read as hex from the
''' consecutive function arguments that start at C_DiagStdHistory. The button handlers open the
''' connection and start a read, and the CommTransactionsFinished handler then picks the next step
''' from m_CommAction and m_State. A reset therefore runs as read, write masks, read again, and the
''' connection closes only after that final read or on an error.
''' </summary>
Public Class CDiagCompleteStatusHistory

    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm
#Region " Der vom Windows Form-Designer generierte Code "

    Public Sub New()
        MyBase.New()

        'Wird vom Windows Form-Designer benötigt.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                   ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        MyBase.New(a_args, a_env)

        'Wird vom Windows Form-Designer benötigt.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        'Init
        PrivateInit(a_args, a_env)

    End Sub

#End Region

    ''' <summary>
    ''' Sizes the per-group value arrays and sets how many consecutive function arguments are read
    ''' and written.
    ''' </summary>
    Private Const NO_OF_STATUS_GROUPS As Integer = 22

    Private Const C_CS_StatusBits As Integer = 2

    Private Enum eStates
        NoAction = 0
        ReadData_InProgress
        WriteData_InProgress
    End Enum

    '******************************************************************
    ' Definition of CommTransAction
    '******************************************************************
    Private Enum eCommTransAction
        NoAction = 0
        ReadCondensedMode
        ReadDiagnosis
        WritePassword
        WriteResetMasks
    End Enum

    Private Const C_STATUS_GROUPS As Integer = 3

    ''' <summary>
    ''' Indexes into the FunctionArguments array passed to the constructor.
    ''' </summary>
    Private Const C_ServicePassword As Integer = 0
    Private Const C_DTM_AccessLevel As Integer = 1
    Private Const C_DiagStdTable As Integer = 2
    Private Const C_DiagStdHistory As Integer = 3
    Private Const C_DiagExtTable As Integer = 4
    Private Const C_DiagExtHistory As Integer = 5
    Private Const C_IdentNumberActive As Integer = 6
    Private Const C_CondensedStatusMode As Integer = 7
    Private Const C_DiagStdCondensedTable As Integer = 8

    ''' <summary>
    ''' m_State holds the operation the user started and m_CommAction the transaction now pending;
    ''' OperationWithDevice_Success needs both to choose the next step.
    ''' </summary>
    Private m_State As eStates
    Private m_CommAction As eCommTransAction

    ''' <summary>
    ''' Read by SetButtonState: the marked-flags reset button is enabled only if one of these is
    ''' True.
    ''' </summary>
    Private m_StdBitForResetExists As Boolean
    Private m_ExtBitForResetExists As Boolean
    ''' <summary>
    ''' Set by the reset button handlers and read by Reset_CompleteStatus_History to choose between
    ''' a zero mask and a mask built from the grid.
    ''' </summary>
    Private m_ResetAllBits As Boolean

    Private m_Diag() As T_BitInfo
    ''' <summary>
    ''' One entry per table row; BitStringPos holds the bit mask (1 shifted by the bit number), not
    ''' the bit number, and TableRow is the grid row the entry currently occupies.
    ''' </summary>
    Structure T_BitInfo
        Dim Group As Integer
        Dim BitStringPos As Long
        Dim TableRow As Integer
        Dim DictionaryID As String
        Dim BitName As String
    End Structure

    ''' <summary>
    ''' Keeps OpenConnection and CloseConnection from opening or closing twice.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean

    ''' <summary>
    ''' The connection is closed before disposing so no device session outlives the form.
    ''' </summary>
    Public Overrides Function Close() As Boolean
        Me.CloseConnection()
        Me.Dispose(True)
        Return MyBase.Close()
    End Function

    Public Overrides Sub SetLanguage(ByVal a_strLanguage As String)
        Try
            MyBase.SetLanguage(a_strLanguage)
            With Translator
                Me.lblHeader.Text = "  " + .GetEntry("CompleteDiagnosisHistory_Header")

                Me.FG_Complete_History.Item(0, 0) = .GetEntry("Diag_colName")
                Me.FG_Complete_History.Item(0, 1) = .GetEntry("Diag_colValue")

                ' Writes each label at the entry's current TableRow and caches BitName, which
                ' UpdateFlexGrid_1 reuses when it reorders rows.
                For i As Integer = 0 To m_Diag.Length - 1
                    m_Diag(i).BitName = .GetEntry(m_Diag(i).DictionaryID)
                    FG_Complete_History.Item(m_Diag(i).TableRow, 0) = m_Diag(i).BitName
                Next i

            End With
        Catch ex As Exception
            GeneralUse.CUtils.ShowException(Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub

    Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                            ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim cs As C1.Win.C1FlexGrid.CellStyle

        'control background color
        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.btnUpdate.BackColor = Color.Transparent
        Me.btnResetMarkedFlags.BackColor = Color.Transparent
        Me.btnResetAllFlags.BackColor = Color.Transparent

        ' Buttons can be enabled only if the ident argument is bound to a communication item.
        Me.SetButtonState(a_args(C_IdentNumberActive).CommunicationItem <> "")

        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")

        'FlexGrid
        Me.InitDiagnosisFlexGrid(Me.FG_Complete_History, Me.FunctionArguments(C_DiagStdTable).Value, Me.m_Diag, a_env)

        cs = Me.FG_Complete_History.Styles.Add("Gray", Me.FG_Complete_History.GetCellStyle(0, 0))
        cs.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        Me.FG_Complete_History.GetCellRange(0, 0, 0, Me.FG_Complete_History.Cols.Count - 1).Style = cs

        ' SetLanguage must run before UpdateGUI, because the grid fill uses the BitName values it
        ' fills in.
        SetLanguage(a_env.Language)

        Me.UpdateGUI()

        ' With a communication item bound, the first read starts at once; otherwise both state
        ' fields are set to idle.
        If a_args(C_IdentNumberActive).CommunicationItem <> "" Then
            btnUpdate_Click(btnUpdate, EventArgs.Empty)
        Else
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
        End If

    End Sub

    Private Sub InitDiagnosisFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_TableName As String, _
                                      ByRef a_Diag() As T_BitInfo, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim ValueList As String
        Dim ValueListArray(,) As String
        Dim LineCount As Integer

        ' The table's Value, Name and Group columns become a 2-D array with three columns, so
        ' LineCount is the element count divided by 3.
        ValueList = GeneralUse.CUtils.GetValueListComplete(a_TableName, "Value", "Name", "Group", a_env)
        ValueListArray = GeneralUse.CUtils.ValueListToArrayComplete(ValueList)
        LineCount = ValueListArray.Length \ 3

        ' For an empty table LineCount is 0, and ReDim to -1 yields an empty array, leaving only
        ' the header row.
        ReDim a_Diag(LineCount - 1)

        a_fg.Rows.Count = LineCount + 1
        For i As Integer = 0 To LineCount - 1
            ' Group indexes the 22 group values in UpdateFlexGrid_1, so the table must only use
            ' groups 0 to 21.
            a_Diag(i).Group = CInt(ValueListArray(i, 2))
            a_Diag(i).TableRow = i + 1
            a_Diag(i).DictionaryID = ValueListArray(i, 1).Replace("$", "")
            ' Example: a Value of 3 gives 1L << 3 = 8, which tests the fourth-lowest bit of the
            ' group value.
            a_Diag(i).BitStringPos = 1L << CInt(ValueListArray(i, 0))
        Next
    End Sub

    ''' <summary>
    ''' Buttons are enabled only when a_ena is True, a communication item is bound, the access level
    ''' is at least 1 (this does not apply to Update) and no operation is in progress.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)
        Dim SimEnable As Boolean = False
        Dim ResetableEna As Boolean = False
        Dim ResetAllEna As Boolean = False

        If (a_ena) Then
            SimEnable = (Me.FunctionArguments(C_IdentNumberActive).CommunicationItem <> "")

            If Me.FunctionArguments(C_DTM_AccessLevel).IntValue >= 1 Then
                '>=OPERATOR

                ResetAllEna = SimEnable
                ResetableEna = SimEnable And (m_StdBitForResetExists Or m_ExtBitForResetExists)
            End If
        End If

        Me.btnUpdate.Enabled = SimEnable And (m_State = eStates.NoAction)
        Me.btnResetMarkedFlags.Enabled = ResetableEna And (m_State = eStates.NoAction)
        Me.btnResetAllFlags.Enabled = ResetAllEna And (m_State = eStates.NoAction)

    End Sub

#Region "Grid update"

    ''' <summary>
    ''' Lists every flag in two passes: first the set flags, then the clear ones. It stores the new
    ''' row in each entry's TableRow. The array reference is shared, so these writes land in m_Diag
    ''' and later let ExtractMaskFromFlexGrid and SetLanguage find the moved rows.
    ''' </summary>
    Private Sub UpdateFlexGrid_1(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_DiagInfo() As T_BitInfo, _
                                  ByVal a_DiagValue() As String)
        Dim Value As Long
        Dim BitVal As Boolean
        Dim Row As Integer
        Dim ValueDiag(NO_OF_STATUS_GROUPS - 1) As Long
        For i As Integer = 0 To NO_OF_STATUS_GROUPS - 1
            ' Each group string is parsed as hex into a Long.
            ValueDiag(i) = GeneralUse.CUtils.GetLongFromHex(a_DiagValue(i), False)
        Next i

        For Each di As T_BitInfo In a_DiagInfo
            di.TableRow = 0
        Next di

        Row = 1
        For i As Integer = 0 To a_DiagInfo.Length - 1
            Value = a_DiagInfo(i).BitStringPos
            ' Example: with group 2 read as "0008" and BitStringPos 8, 8 And 8 is nonzero, so the
            ' flag is set.
            BitVal = Not (((ValueDiag(a_DiagInfo(i).Group) And Value) = 0))

            If BitVal Then
                a_DiagInfo(i).TableRow = Row
                a_FG.Item(Row, 0) = a_DiagInfo(i).BitName
                a_FG.Item(Row, 1) = BitVal
                Row += 1
            End If
        Next
        ' The second pass continues numbering from where the set flags ended.
        For i As Integer = 0 To a_DiagInfo.Length - 1
            Value = a_DiagInfo(i).BitStringPos
            BitVal = Not (((ValueDiag(a_DiagInfo(i).Group) And Value) = 0))

            If Not BitVal Then
                a_DiagInfo(i).TableRow = Row
                a_FG.Item(Row, 0) = a_DiagInfo(i).BitName
                a_FG.Item(Row, 1) = BitVal
                Row += 1
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Keeps the table order and stores the masked group value in column 1, which is nonzero
    ''' exactly when the bit is set.
    ''' </summary>
    Private Sub UpdateFlexGrid_2(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_DiagInfo() As T_BitInfo, _
                                  ByVal a_DiagValue() As String)
        Dim Value As Long
        Dim ValueDiag(NO_OF_STATUS_GROUPS - 1) As Long
        For i As Integer = 0 To NO_OF_STATUS_GROUPS - 1
            ValueDiag(i) = GeneralUse.CUtils.GetLongFromHex(a_DiagValue(i), False)
        Next i

        For i As Integer = 0 To a_DiagInfo.Length - 1
            Value = a_DiagInfo(i).BitStringPos
            a_FG.Item(i + 1, 0) = a_DiagInfo(i).BitName
            a_FG.Item(i + 1, 1) = ValueDiag(a_DiagInfo(i).Group) And Value

        Next i
    End Sub

    ''' <summary>
    ''' Gathers the 22 history arguments in group order and rebuilds the grid from them.
    ''' </summary>
    Private Sub UpdateGUI()
        Dim DiagnosisString(NO_OF_STATUS_GROUPS - 1) As String
        For i As Integer = 0 To NO_OF_STATUS_GROUPS - 1
            DiagnosisString(i) = Me.FunctionArguments(C_DiagStdHistory + i).Value
        Next i

        UpdateFlexGrid_1(Me.FG_Complete_History, m_Diag, DiagnosisString)
    End Sub

    ''' <summary>
    ''' Starts from a mask of a_Len hex digits of F and clears every bit whose row is both set
    ''' (column 1) and marked (column 2).
    ''' </summary>
    Private Function ExtractMaskFromFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, _
                                             ByVal a_Diag() As T_BitInfo, ByVal a_Len As Integer) As String
        ' Example: for a_Len 8 the start is FFFFFFFF; marking a set flag with BitStringPos 8
        ' leaves FFFFFFF7.
        Dim ResMask As Long = GeneralUse.CUtils.GetLongFromHex("FFFFFFFFFFFF".Substring(0, a_Len), False)
        For i As Integer = 0 To a_Diag.Length - 1
            If CBool(a_fg.Item(a_Diag(i).TableRow, 1)) AndAlso _
                    CBool(a_fg.Item(a_Diag(i).TableRow, 2)) Then
                ResMask = ResMask And Not a_Diag(i).BitStringPos
            End If
        Next i

        Return GeneralUse.CUtils.GetHexFromLong(ResMask, a_Len, False)
    End Function
#End Region

#Region "Open/Close Connection"
    ''' <summary>
    ''' Returns False if the connection is already open or no communication interface exists, so the
    ''' button handlers do nothing in those cases.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As MIDETRA.DTM.PrivateFunctions.TValidateType) As Boolean
        If (m_IsConnectionOpened) Then Return False
        If Not IsNothing(Me.ICommunication) Then
            m_IsConnectionOpened = Me.ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened
    End Function

    Private Sub CloseConnection()
        If (Not m_IsConnectionOpened) Then Return
        If Not IsNothing(Me.ICommunication) Then
            Me.ICommunication.closeConnection()
        End If
        m_IsConnectionOpened = False

    End Sub
#End Region

#Region "DiagnosisInfo reading"

    ''' <summary>
    ''' Reads all 22 history arguments in one transaction; the completion handler runs when the
    ''' device answers.
    ''' </summary>
    Private Sub Read_CompleteStatus_History()
        Dim ar(NO_OF_STATUS_GROUPS - 1) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        For i As Integer = C_DiagStdHistory To C_DiagStdHistory + NO_OF_STATUS_GROUPS - 1
            ar(i - C_DiagStdHistory) = Me.FunctionArguments(i)
        Next i

        m_CommAction = eCommTransAction.ReadDiagnosis
        Me.ReadFromDevice(ar)
    End Sub
#End Region

    ''' <summary>
    ''' Writes one mask to all 22 history arguments. A zero mask clears everything, and a grid mask
    ''' clears only the marked set bits.
    ''' </summary>
    Private Sub Reset_CompleteStatus_History()
        Dim Mask As String
        Dim ar(NO_OF_STATUS_GROUPS - 1) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument
        m_StdBitForResetExists = False

        If m_ResetAllBits Then
            Mask = "00000000"
        Else
            Mask = ExtractMaskFromFlexGrid(Me.FG_Complete_History, m_Diag, 8)
        End If

        'standard error bit
        For i As Integer = C_DiagStdHistory To C_DiagStdHistory + NO_OF_STATUS_GROUPS - 1
            Me.FunctionArguments(i).Value = Mask
            ar(i - C_DiagStdHistory) = Me.FunctionArguments(i)
        Next i

        m_CommAction = eCommTransAction.WriteResetMasks
        Me.WriteToDevice(ar)
    End Sub

    ''' <summary>
    ''' The state is set before the read starts so the completion handler knows to refresh the grid
    ''' and close.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        If Me.OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.COMMANDMODE) Then
            m_State = eStates.ReadData_InProgress
            SetButtonState(False)
            Me.Read_CompleteStatus_History()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' A reset first reads the device; because the state is WriteData_InProgress, the completion
    ''' handler then calls Reset_CompleteStatus_History.
    ''' </summary>
    Private Sub btnResetMarkedFlags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetMarkedFlags.Click
        If Me.OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.COMMANDMODE) Then

            m_ResetAllBits = False

            m_State = eStates.WriteData_InProgress
            SetButtonState(False)
            Me.Read_CompleteStatus_History()
        Else
            Exit Sub
        End If

    End Sub

    Private Sub btnResetAllFlags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetAllFlags.Click

        If Me.OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.COMMANDMODE) Then

            m_ResetAllBits = True

            m_State = eStates.WriteData_InProgress
            SetButtonState(False)
            Me.Read_CompleteStatus_History()

        Else
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Column 0 takes all but 100 pixels of the grid width; narrower grids keep the old width.
    ''' </summary>
    Private Sub FG_Complete_History_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG_Complete_History.Resize
        With CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            If .Width > 100 Then .Cols(0).Width = .Width - 100
        End With
    End Sub

#Region "CommControlOperationsHandling"

    ''' <summary>
    ''' Advances the read/write sequence started by the button handlers, one transaction at a time.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        Select Case m_CommAction
            Case eCommTransAction.ReadCondensedMode

                Me.SetLanguage(Me.AppEnvironment.Language)
                Select Case m_State
                    Case eStates.ReadData_InProgress
                        Me.Read_CompleteStatus_History()
                    Case eStates.WriteData_InProgress
                        Me.Reset_CompleteStatus_History()
                End Select

            Case eCommTransAction.ReadDiagnosis
                ' During a reset the completed read leads to the mask write; after a plain read
                ' the connection closes, the state returns to idle and the grid is redrawn.
                If m_State = eStates.WriteData_InProgress Then
                    Me.Reset_CompleteStatus_History()
                Else

                    Me.CloseConnection()
                    m_CommAction = eCommTransAction.NoAction
                    m_State = eStates.NoAction
                    SetButtonState(True)
                    Me.UpdateGUI()

                End If

            Case eCommTransAction.WritePassword
                m_CommAction = eCommTransAction.WriteResetMasks
                Me.Reset_CompleteStatus_History()

            Case eCommTransAction.WriteResetMasks
                ' After the masks are written, the state switches to ReadData_InProgress so the
                ' following read shows the result and then closes the connection.
                m_State = eStates.ReadData_InProgress
                Me.Read_CompleteStatus_History()

            Case eCommTransAction.NoAction
                'ok
        End Select
    End Sub

    ''' <summary>
    ''' Acts only while an operation is in progress: it closes the connection and returns both state
    ''' fields to idle so the buttons can be used again.
    ''' </summary>
    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        If (m_State <> eStates.NoAction) Then
            Me.CloseConnection()
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
            Me.SetButtonState(True)
        End If
    End Sub

    ''' <summary>
    ''' Re-evaluates the button states once the base class has finished updating the external
    ''' control.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        Me.SetButtonState(True)
    End Sub
#End Region

End Class
