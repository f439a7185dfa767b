Imports MIDETRA.DTM.PrivateFunctions
Imports PrFunc_pa45d901.GeneralUse

''' <summary>
''' Lists every function argument in grid FG_Ident with its current value, and reads the arguments
''' that have a communication item from the device when the view opens and on each Update click.
''' btnUpdate_Click opens a read connection, marks the read as in progress, disables the button and
''' calls ReadFromDevice. The finish event closes the connection, returns to idle, re-enables the
''' button and refreshes the value column.
''' </summary>
Public Class CIdentAndMaintenance
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

#Region "private types"
    Private Enum eStates
        NoAction = 0
        ReadData_InProgress
    End Enum
#End Region

#Region "private vars"
    ''' <summary>
    ''' ReadData_InProgress lasts from a successful open until the finish event. While it holds, the
    ''' button stays disabled.
    ''' </summary>
    Private m_State As eStates
    ''' <summary>
    ''' Set only from the result of openConnection and cleared only by CloseConnection.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean
#End Region

    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)
        Me.InitializeComponent()
        PrivateInit(a_args, a_env)
    End Sub

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Public Overrides Function Close() As Boolean
        CloseConnection()
        Me.Dispose(True)
        Return MyBase.Close()
    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Dim i As Integer
        Try
            MyBase.SetLanguage(a_lng)
            With Me.Translator
                Me.lblHeader.Text = "  " & .GetEntry("IM_Header")
                Me.btnUpdate.Text = .GetEntry("btn_Update")
                ' Row 0 holds the column captions, and argument rows start at 1.
                Me.FG_Ident(0, 0) = .GetEntry("Diag_colName")
                Me.FG_Ident(0, 1) = .GetEntry("Diag_colValue")
                ' One row for each function argument, named by its ID.
                For i = 0 To Me.FunctionArguments.Length - 1
                    ' This relies on the row count set in PrivateInit. With 3 arguments the grid
                    ' has rows 0 to 3, so argument 2 goes to row 3.
                    Me.FG_Ident(i + 1, 0) = .GetEntry(Me.FunctionArguments(i).ID)
                Next
            End With
        Catch ex As Exception
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub

#Region "general"
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Dim l_cellRange As C1.Win.C1FlexGrid.CellRange
        Dim style As C1.Win.C1FlexGrid.CellStyle

        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.btnUpdate.BackColor = System.Drawing.Color.Transparent

        ' One header row plus one row per argument, so SetLanguage and UpdateGUI can address rows
        ' 1 to n.
        Me.FG_Ident.Rows.Count = a_args.Length + 1

        ' The header row spans all columns and is centred with a style cloned from cell (0,0).
        l_cellRange = FG_Ident.GetCellRange(0, 0, 0, FG_Ident.Cols.Count - 1)
        style = FG_Ident.Styles.Add("Gray", FG_Ident.GetCellStyle(0, 0))
        style.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        l_cellRange.Style = style

        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")
        ' This runs after the row count is set and the dictionaries are added, so every argument
        ' row exists and its name can resolve.
        Me.SetLanguage(a_env.Language)
        ' The grid shows the values the arguments already hold before any device read finishes.
        Me.UpdateGUI()

        ' As the history views do, the data is read once when the view opens.
        If Me.ReadableArguments().Length > 0 Then
            Me.btnUpdate_Click(Me.btnUpdate, EventArgs.Empty)
        Else
            ' With no readable argument, SetButtonState(True) still leaves the button disabled,
            ' because ReadableArguments returns an empty array.
            Me.SetButtonState(True)
        End If
    End Sub

    ''' <summary>
    ''' The arguments that have a communication item, in their order.
    ''' </summary>
    Private Function ReadableArguments() As IFunctionArgument()
        ' A bound of -1 makes an empty array, so the result is never Nothing. For items "", "A"
        ' and "B", the result has length 2 and holds arguments 1 and 2.
        Dim MyFuncArguments(-1) As IFunctionArgument
        Dim l_count As Integer = 0
        Dim i As Integer
        For i = 0 To Me.FunctionArguments.Length - 1
            If Me.FunctionArguments(i).CommunicationItem <> "" Then
                ReDim Preserve MyFuncArguments(l_count)
                MyFuncArguments(l_count) = Me.FunctionArguments(i)
                l_count += 1
            End If
        Next
        Return MyFuncArguments
    End Function

    Private Sub UpdateGUI()
        Dim i As Integer
        For i = 0 To Me.FunctionArguments.Length - 1
            ' Column 1 of row i+1 shows argument i. This runs at start-up and after each finished
            ' read.
            Me.FG_Ident(i + 1, 1) = Me.FunctionArguments(i).Value
        Next
    End Sub

    Private Sub SetButtonState(ByVal a_ena As Boolean)
        ' The plain And evaluates every operand, so ReadableArguments is rebuilt on every call.
        Me.btnUpdate.Enabled = a_ena And (Me.ReadableArguments().Length > 0) And (m_State = eStates.NoAction)
    End Sub
#End Region

#Region "communication with device"
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        ' While a connection is open this reports failure, so a second transaction is never
        ' started on top of it.
        If m_IsConnectionOpened Then
            Return False
        End If
        ' Without a communication object the flag stays False and no read starts.
        If Not IsNothing(Me.ICommunication) Then
            m_IsConnectionOpened = Me.ICommunication.openConnection(a_type)
        End If
        Return m_IsConnectionOpened
    End Function

    Private Sub CloseConnection()
        ' Clearing the flag lets the next OpenConnection succeed.
        If m_IsConnectionOpened Then
            If Not IsNothing(Me.ICommunication) Then
                Me.ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub
#End Region

#Region "eventhandler"
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' The state and button change before ReadFromDevice, so the finish event finds
        ' ReadData_InProgress.
        If OpenConnection(TValidateType.read) Then
            m_State = eStates.ReadData_InProgress
            SetButtonState(False)
            Me.ReadFromDevice(Me.ReadableArguments())
        End If
    End Sub

    ''' <summary>
    ''' An error ends the read as a success does; the values read before it stay.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        ' Finish events that arrive while no read is in progress are ignored.
        If m_State = eStates.NoAction Then Exit Sub
        CloseConnection()
        m_State = eStates.NoAction
        SetButtonState(True)
        UpdateGUI()
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        ' The error arguments are not used.
        Call OperationWithDevice_Success()
    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        ' A read that is still in progress keeps the button disabled.
        SetButtonState(True)
    End Sub
#End Region

End Class
