Imports JALDETO.GUI
Imports JALDETO.GUI.Controls.CJaldetoButton
Imports MIDETRA.DTM.PrivateFunctions
Imports C1.Win.C1FlexGrid

Public Class CDisplayMessages
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)

        ' Setting Size and Anchor in InitializeComponent can raise Resize before the bit tables
        ' exist. This flag keeps FlexGrid_Resize from calling UpdateGUI until PrivateInit has
        ' finished.
        m_InitializationIsDone = False

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' This constructor skips PrivateInit, so the bit tables stay Nothing and the flag stays False.
    ''' </summary>
    Public Sub New()

        m_InitializationIsDone = False

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    'Constants for Row information in FlexGrid
    Private Const C_ErrorTable As Integer = 0
    ''' <summary>
    ''' Even indexes hold the name of a bit table. The next odd index holds the status value that
    ''' table decodes.
    ''' </summary>
    Private Const C_ErrorPrm As Integer = 1
    Private Const C_ApplicationTable As Integer = 2
    Private Const C_ApplicationPrm As Integer = 3
    Private Const C_UncertainTable As Integer = 4
    Private Const C_UncertainPrm As Integer = 5
    Private Const C_ChecksTable As Integer = 6
    Private Const C_ChecksPrm As Integer = 7
    Private Const C_InformationTable As Integer = 8
    Private Const C_InformationPrm As Integer = 9

    'Types 
    Public Structure T_BitInfo
        Dim BitPos As Long  'Bit number
        Dim Name As String 'Description looked up in diagnos file
    End Structure

    Private Enum eStates As Integer
        NoAction
        ReadMessages
    End Enum

#Region "Global variables"
    Dim m_Diag_ As T_BitInfo() 'Where all parameter information is stored
    Dim m_DisErrors() As T_BitInfo
    Dim m_DisApplication() As T_BitInfo
    Dim m_DisUncertain() As T_BitInfo
    Dim m_DisChecks() As T_BitInfo
    Dim m_DisInformation() As T_BitInfo

    Dim m_State As eStates 'State of the application
    Private m_IsConnectionOpened As Boolean 'controls whether the connection is already open or not
    Private m_InitializationIsDone As Boolean
#End Region

#Region ":: structure and behaviour"
    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)
            With Me.Translator
                lblHeader.Text = "  " & .GetEntry("DispMess_Header")
                cbxCyclicUpdate.Text = .GetEntry("cbx_CyclicUpdate")
                lblMessages.Text = .GetEntry("DispMess_TableHeader")
                FG_Table.Item(0, 0) = .GetEntry("Diag_colName")
            End With
            ' The rows below the header show the set bits' messages, written again in this language.
            UpdateGUI()
        Catch ex As Exception
            GeneralUse.CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod(), ex, Me.AppEnvironment)
        End Try
    End Sub

    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.BackColor = CStyleGuideColors.COLOR_BACK_APP_AREA
        'Set backcolor of the header to Style Guide color.
        lblHeader.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        'Set backcolor of the footer to Style Guide color.
        Label2.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        'Set backcolor of the checkbox to Style Guide color.
        cbxCyclicUpdate.BackColor = CStyleGuideColors.COLOR_BACKGROUND

        ' Cyclic reading is offered only when the information parameter is bound to a
        ' communication item.
        cbxCyclicUpdate.Enabled = Me.FunctionArguments(C_InformationPrm).CommunicationItem <> ""

        'Fill bit info tables for each message type
        AddBitTable(m_DisErrors, a_args(C_ErrorTable).Value, a_env)
        AddBitTable(m_DisApplication, a_args(C_ApplicationTable).Value, a_env)
        AddBitTable(m_DisUncertain, a_args(C_UncertainTable).Value, a_env)
        AddBitTable(m_DisChecks, a_args(C_ChecksTable).Value, a_env)
        AddBitTable(m_DisInformation, a_args(C_InformationTable).Value, a_env)

        'Add styles to 1st column (grey)
        Dim rangeLabel As CellRange = FG_Table.GetCellRange(C_ErrorTable, 0, C_ErrorTable, 0)
        ' The range covers only cell (0,0), so only the header cell gets this centred copy of its
        ' style.
        Dim csMyStyle As CellStyle = FG_Table.Styles.Add("Gray", FG_Table.GetCellStyle(C_ErrorTable, 0))
        csMyStyle.TextAlign = TextAlignEnum.CenterCenter
        rangeLabel.Style = csMyStyle

        'Do the translation, which also fills the grid
        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")
        SetLanguage(a_env.Language)

        'cyclic info 
        If cbxCyclicUpdate.Enabled = True Then
            ReadMessages()
        Else
            m_State = eStates.NoAction
        End If
        'declare controls as initialized
        m_InitializationIsDone = True
    End Sub

    Private Sub AddBitTable(ByRef a_Diag() As T_BitInfo, ByVal a_TableName As String, ByVal a_env As IAppEnvironment)
        Dim l_FList As String
        Dim l_fArray(,) As String
        Dim NrItems As Integer
        Dim x As Integer

        'Retrieve information from file
        l_FList = GeneralUse.CUtils.GetValueList(a_TableName, "Value", "Name", a_env)

        'Put information into array
        l_fArray = GeneralUse.CUtils.ValueListToArray(l_FList)

        ' Length counts every cell of the two-dimensional array. For two columns (value, name), 5
        ' entries give 10 cells and 5 items. An empty list gives 0, and ReDim (-1) leaves an empty
        ' array.
        NrItems = l_fArray.Length \ 2

        'Resize array to contain all parameters
        ReDim a_Diag(NrItems - 1)

        For x = 0 To NrItems - 1
            ' The "$" is stripped so the name can be used as a translator key.
            a_Diag(x).Name = l_fArray(x, 1).Replace("$", "")
            ' BitPos holds a mask rather than a bit number. A table value of "3" is stored as 1L
            ' << 3 = 8, so UpdateMessages can test it with a plain And.
            a_Diag(x).BitPos = 1L << CInt(l_fArray(x, 0))
        Next
    End Sub

    ''' <summary>
    ''' The grid is rebuilt from the current parameter values on every call. The call order fixes
    ''' the row order: errors, application, uncertain, checks, information.
    ''' </summary>
    Private Sub UpdateGUI()
        'Empty flexgrid
        FG_Table.Rows.Count = 1

        'Update each message type
        UpdateMessages(m_DisErrors, FunctionArguments(C_ErrorPrm).IntValue)
        UpdateMessages(m_DisApplication, FunctionArguments(C_ApplicationPrm).IntValue)
        UpdateMessages(m_DisUncertain, FunctionArguments(C_UncertainPrm).IntValue)
        UpdateMessages(m_DisChecks, FunctionArguments(C_ChecksPrm).IntValue)
        UpdateMessages(m_DisInformation, FunctionArguments(C_InformationPrm).IntValue)

        ' A count of 1 means only the header row, so no messages are set. The need for a scroll
        ' bar is judged before the grid is padded to 100 rows, because the padding would always
        ' overflow.
        If FG_Table.Rows.Count = 1 Then
            FG_Table.ScrollBars = ScrollBars.None
        Else
            'set scroll bar to vertical in order to be able to check if a vertical scroll bar is needed.
            FG_Table.ScrollBars = ScrollBars.Vertical
            If FG_Table.ScrollBarsVisible <> ScrollBars.Vertical Then 'A scroll bar is not needed.
                FG_Table.ScrollBars = ScrollBars.None
            End If
        End If

        'Fill out the rest of the grid
        FG_Table.Rows.Count = 100

        FG_Table.Select(0, 0)
    End Sub

    Private Sub UpdateMessages(ByVal a_BitInfo() As T_BitInfo, ByVal a_BitString As Integer)
        Dim l_Index As Integer
        Dim Bit As Long
        Dim l_row As Integer

        For l_Index = 0 To a_BitInfo.Length - 1
            Bit = a_BitInfo(l_Index).BitPos 'Retrieves bit

            If (a_BitString And Bit) <> 0L Then 'if bit is set then it is represented by a message
                l_row = FG_Table.Rows.Count
                ' Rows are appended after the header in table order, one per set bit.
                FG_Table.Rows.Count += 1
                FG_Table.Item(l_row, 0) = Me.Translator.GetEntry(a_BitInfo(l_Index).Name) 'Name of status
            End If
        Next
    End Sub

    'This functions returns false if the connection is already open 
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean

        ' This returns False both when a connection is already open and when opening fails.
        ' m_IsConnectionOpened keeps the real state.
        If (m_IsConnectionOpened = True) Then
            OpenConnection = False
            Exit Function
        End If
        If Not IsNothing(ICommunication) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If

        OpenConnection = m_IsConnectionOpened

    End Function

    Private Sub CloseConnection()
        If m_IsConnectionOpened Then
            If Not IsNothing(ICommunication) Then
                ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub

    Private Sub ReadMessages()
        Dim l_args(4) As IFunctionArgument
        l_args(0) = FunctionArguments(C_ErrorPrm)
        l_args(1) = FunctionArguments(C_ApplicationPrm)
        l_args(2) = FunctionArguments(C_UncertainPrm)
        l_args(3) = FunctionArguments(C_ChecksPrm)
        l_args(4) = FunctionArguments(C_InformationPrm)
        ' The state is set before the read so that the completion handler treats the result as a
        ' message read.
        m_State = eStates.ReadMessages
        ReadFromDevice(l_args)
    End Sub

#End Region

#Region "Eventhandlers"

    Private Sub FlexGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG_Table.Resize
        If m_InitializationIsDone Then UpdateGUI()
    End Sub

    Public Overrides Function Close() As Boolean

        ' Unchecking first means the next completed read closes the connection instead of starting
        ' another one.
        If cbxCyclicUpdate.Checked Then
            cbxCyclicUpdate.Checked = False
        End If

        CloseConnection()

        Dispose(True)

        Return (MyBase.Close)
    End Function

    Private Sub cbxCyclicUpdate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCyclicUpdate.CheckedChanged
        'read messages
        If cbxCyclicUpdate.Checked Then
            OpenConnection(TValidateType.validate_CYCUPD_C)
            ' A read still pending goes on into the cycle, so no second one is started beside it.
            If m_State = eStates.NoAction Then ReadMessages() 'initial reading
        End If
        UpdateGUI()
    End Sub

    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished

        Select Case m_State
            Case eStates.ReadMessages

                ' Each finished read starts the next one while the box is checked. This chain is
                ' the cyclic update, and unchecking ends it after the current read.
                If cbxCyclicUpdate.Checked Then
                    ReadMessages()
                Else
                    CloseConnection()
                    m_State = eStates.NoAction
                End If

                UpdateGUI()
        End Select
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError

        ' Errors that arrive while no read is running are ignored.
        If m_State <> eStates.NoAction Then

            m_State = eStates.NoAction
            CloseConnection()
            'Stop cyclic updates
            cbxCyclicUpdate.Checked = False
        End If
    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        cbxCyclicUpdate.Enabled = Me.FunctionArguments(C_InformationPrm).CommunicationItem <> ""
        ' When the item is no longer available, the box is also unchecked so that the read chain
        ' stops.
        If Not cbxCyclicUpdate.Enabled Then
            cbxCyclicUpdate.Checked = False
        End If
    End Sub

#End Region
End Class
