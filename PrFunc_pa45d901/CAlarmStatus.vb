''' <summary>
''' Shows one alarm-sum value from the device in a grid and can keep re-reading it while the
''' cyclic-update box is checked. PrivateInit styles the form, loads dictionaries and language, and
''' starts a first read when the alarm-sum argument has a communication item. ReadAlarms sets
''' m_State before each read; the success handler reads again while the box stays checked, otherwise
''' it closes the connection and returns to NoAction. Both communication handlers ignore results
''' that arrive in NoAction, and an error stops polling and closes the connection.
''' </summary>
Public Class CAlarmStatus : Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

#Region "Constants"

    Private Const C_FB_Name As Integer = 0

    ''' <summary>
    ''' Serves both as the grid column and as the index into FunctionArguments for the alarm-sum
    ''' argument.
    ''' </summary>
    Private Const C_AlarmSum_Current As Integer = 1

#End Region

#Region "Private Enumerations"

    Private Enum eStates
        NoAction = 0
        ReadAlarms
    End Enum

#End Region

#Region "Private Fields"

    Dim m_DataUploaded As Boolean = False
    Dim m_FB_ChannelNameUpdated As Boolean = False
    Dim m_InitialCurrentStateIsOdd As Boolean
    Private m_ConnectedProcessName As String = ""

    Private m_IsConnectionOpened As Boolean

    ''' <summary>
    ''' NoAction means no read of this form is pending, so the communication handlers exit early.
    ''' </summary>
    Private m_State As eStates

    Private m_TxtLimitValue As String
    Private m_Header As String

#End Region

#Region "Constructors"

    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
                   ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        MyBase.New(a_args, a_env)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        PrivateInit(a_args, a_env)

    End Sub

    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
    End Sub

#End Region

#Region "Public Functions"

    Public Overrides Function Close() As Boolean
        ' Unchecking first means a success still pending takes the branch that closes the
        ' connection instead of reading again.
        If cbxCyclicUpdate.Checked = True Then
            cbxCyclicUpdate.Checked = False
        End If
        Me.CloseConnection()
        Dispose(True)
        Return MyBase.Close()
    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)

        Try
            MyBase.SetLanguage(a_lng)

            With Me.Translator
                ' The header ends with the value of the first function argument in parentheses.
                lblHeader.Text = "  " & .GetEntry("Alarm_Header") & "   (" & MyBase.FunctionArguments(0).Value & ")"
                cbxCyclicUpdate.Text = .GetEntry("cbx_CyclicUpdate")
                FG_AlarmSum.Item(0, C_FB_Name) = .GetEntry("Alarm_colAlarmType")
                FG_AlarmSum.Item(0, C_AlarmSum_Current) = .GetEntry("Alarm_colCurrent")
                FG_AlarmSum.Item(1, C_FB_Name) = .GetEntry("Alarm_ParameterUpdate")


            End With
            Me.UpdateGUI()

        Catch ex As Exception
            GeneralUse.CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)

        End Try

    End Sub

#End Region


#Region "Private Functions"

    Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, _
            ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)


        ' Colors
        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA

        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.cbxCyclicUpdate.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND

        ' Polling is offered only when the alarm-sum argument has a non-empty communication item.
        Me.cbxCyclicUpdate.Enabled = Not Me.FunctionArguments(C_AlarmSum_Current).CommunicationItem = ""
        ' Holds whether bit 0 of the starting value is set, e.g. 5 gives True and 4 gives False.
        Me.m_InitialCurrentStateIsOdd = ((Me.FunctionArguments(C_AlarmSum_Current).IntValue And &H1) = &H1)

        ' GRID
        With FG_AlarmSum
            ' Row 0 across all columns gets a new centered style copied from cell (0,0).
            Dim rng As C1.Win.C1FlexGrid.CellRange = .GetCellRange(0, 0, 0, .Cols.Count - 1)
            Dim cs As C1.Win.C1FlexGrid.CellStyle
            cs = .Styles.Add("Gray", .GetCellStyle(0, 0))
            cs.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            rng.Style = cs
        End With

        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")
        ' SetLanguage also runs UpdateGUI, so the grid holds a value before the first read
        ' finishes.
        Me.SetLanguage(a_env.Language)

        If Me.cbxCyclicUpdate.Enabled = True Then ReadAlarms() Else Me.m_State = eStates.NoAction

    End Sub

    Private Sub UpdateGUI()
        Dim l_AlarmSumValue As Integer
        Dim l_DisplayHysteresisReachedState As JALDETO.GUI.Controls.CParameterControl.e_DataState = -1

        l_AlarmSumValue = Me.FunctionArguments(C_AlarmSum_Current).IntValue
        ' Only bit 15 is kept and the masked integer is written to the cell, so &H8001 shows 32768
        ' and &H0001 shows 0.
        FG_AlarmSum.Item(1, C_AlarmSum_Current) = l_AlarmSumValue And &H8000

    End Sub

    Private Function OpenConnection(ByVal a_type As MIDETRA.DTM.PrivateFunctions.TValidateType) As Boolean

        ' An already open connection returns False without being opened again.
        If m_IsConnectionOpened Then
            Return False
        End If

        If IsNothing(Me.ICommunication) Then
            Return False
        End If

        ' The flag takes the result of the open call, so a failed open leaves CloseConnection with
        ' nothing to close.
        m_IsConnectionOpened = Me.ICommunication.openConnection(a_type)

        Return m_IsConnectionOpened

    End Function

    Private Sub CloseConnection()
        ' Returning early makes repeated calls harmless.
        If m_IsConnectionOpened = False Then
            Return
        End If

        If Not IsNothing(Me.ICommunication) Then
            Me.ICommunication.closeConnection()
        End If

        m_IsConnectionOpened = False

    End Sub

    Private Sub ReadAlarms()

        Dim l_Args(0) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        ' Only the alarm-sum argument is read.
        l_Args(0) = Me.FunctionArguments(C_AlarmSum_Current)

        Me.m_State = eStates.ReadAlarms
        Me.ReadFromDevice(l_Args)

    End Sub

#End Region

#Region "Control Events"

    Private Sub cbxCyclicUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCyclicUpdate.CheckedChanged

        ' Unchecking does nothing here. Polling stops when the next success finds the box
        ' unchecked. A read still pending goes on into the polling, so no second one is started.
        If Me.cbxCyclicUpdate.Checked = True Then OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.CommunicationError) : If Me.m_State = eStates.NoAction Then Me.ReadAlarms()

    End Sub

#End Region

#Region "Communication Events"

    Private Sub OperationWithDevice_Success() Handles Me.CommTransactionsFinished

        ' Transactions not started by ReadAlarms are ignored.
        If Me.m_State = eStates.NoAction Then Exit Sub

        Me.m_DataUploaded = True

        Me.RaiseUpdateDataEvent()

        ' In this single-line If, both statements after Else belong to Else, so the state stays
        ' ReadAlarms while polling continues.
        If Me.cbxCyclicUpdate.Checked = True Then Me.ReadAlarms() Else CloseConnection() : Me.m_State = eStates.NoAction
        ' Runs after the next read is issued and shows the value just received.
        Me.UpdateGUI()


    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles Me.CommTransactionsFinishedWithError

        If Me.m_State = eStates.NoAction Then Exit Sub

        ' The state is reset before unchecking so the later success handler cannot start another
        ' read.
        Me.m_State = eStates.NoAction
        Me.cbxCyclicUpdate.Checked = False
        CloseConnection()

    End Sub


#End Region


#Region "PrFunc external control events"
    Private Sub DataToExternalControlUpdated() Handles Me.UpdateDataToExternalControlFinished

        ' Re-evaluated after an external control update, because the communication item may have
        ' changed.
        Me.cbxCyclicUpdate.Enabled = Not Me.FunctionArguments(C_AlarmSum_Current).CommunicationItem = ""

        ' Unchecking a disabled box makes the next success stop polling and close the connection.
        If Me.cbxCyclicUpdate.Enabled = False Then Me.cbxCyclicUpdate.Checked = False

    End Sub
#End Region


End Class
