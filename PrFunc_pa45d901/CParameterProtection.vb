Imports MIDETRA.DTM.PrivateFunctions
Imports PrFunc_pa45d901.GeneralUse

''' <summary>
''' Shows the write-lock state, the password-protection state and the access level, and lets the
''' user read them or send a service password. Read opens a read connection and runs ReadData. Write
''' checks the lock, opens a command-mode connection, writes the password and then runs ReadData on
''' the same connection. m_State names the outstanding step, and the finish handler uses it to
''' choose the next step or to close.
''' </summary>
Public Class CParameterProtection
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

#Region "private constants"
    ''' <summary>
    ''' Indexes into the function-argument array. The protection state holds the write lock (bit
    ''' value 128) and the password protection (bit value 16).
    ''' </summary>
    Private Const C_ProtectionState As Integer = 0
    Private Const C_ServicePassword As Integer = 1
    Private Const C_DTM_AccessLevel As Integer = 2
#End Region

#Region "private types"
    ''' <summary>
    ''' The finish handler branches on ReadData and WritePassword. NoAction means idle.
    ''' </summary>
    Private Enum eStates
        NoAction = 0
        ReadData
        WritePassword
    End Enum
#End Region

#Region "private vars"
    Private m_State As eStates
    ''' <summary>
    ''' True only between a successful OpenConnection and CloseConnection.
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
        Try
            MyBase.SetLanguage(a_lng)
            With Me.Translator
                Me.lblHeader.Text = "  " & .GetEntry("PP_Header")
                Me.lblLocked.Text = .GetEntry("PP_Locked")
                Me.lblPasswordProtection.Text = .GetEntry("PP_PasswordProtection")
                Me.lblAccessLevel.Text = .GetEntry("PP_AccessLevel")
                Me.lblPassword.Text = .GetEntry("PP_Password")
                Me.btnRead.Text = .GetEntry("btn_Read")
                Me.btnWrite.Text = .GetEntry("btn_Write")
            End With
            ' Refreshing here retranslates the On/Off texts after a language change. It also fills
            ' the labels during start-up.
            Me.UpdateGUI()
        Catch ex As Exception
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub

#Region "general"
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.btnRead.BackColor = System.Drawing.Color.Transparent
        Me.btnWrite.BackColor = System.Drawing.Color.Transparent

        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")
        Me.SetLanguage(a_env.Language)
        ' Both buttons become usable only if the protection state has a communication item.
        Me.SetButtonState(True)
    End Sub

    Private Sub UpdateGUI()
        ' A state of 144 (128+16) shows both as On, 16 shows locked Off and password On, and 0
        ' shows both Off.
        Dim l_state As Integer = Me.FunctionArguments(C_ProtectionState).IntValue
        With Me.Translator
            If (l_state And 128) = 128 Then
                Me.lblLockedState.Text = .GetEntry("PP_On")
            Else
                Me.lblLockedState.Text = .GetEntry("PP_Off")
            End If
            If (l_state And 16) = 16 Then
                Me.lblPasswordProtectionState.Text = .GetEntry("PP_On")
            Else
                Me.lblPasswordProtectionState.Text = .GetEntry("PP_Off")
            End If
        End With
        ' The access level is shown as the argument's raw Value text.
        Me.lblAccessLevelValue.Text = Me.FunctionArguments(C_DTM_AccessLevel).Value
    End Sub

    Private Sub SetButtonState(ByVal a_ena As Boolean)
        ' Both buttons share one condition, so they are always enabled or disabled together.
        Dim ena As Boolean = a_ena And (Me.FunctionArguments(C_ProtectionState).CommunicationItem <> "") And (m_State = eStates.NoAction)
        Me.btnRead.Enabled = ena
        Me.btnWrite.Enabled = ena
    End Sub
#End Region

#Region "communication with device"
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        If m_IsConnectionOpened Then
            Return False
        End If
        If Not IsNothing(Me.ICommunication) Then
            m_IsConnectionOpened = Me.ICommunication.openConnection(a_type)
        End If
        Return m_IsConnectionOpened
    End Function

    Private Sub CloseConnection()
        If m_IsConnectionOpened Then
            If Not IsNothing(Me.ICommunication) Then
                Me.ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub

    ''' <summary>
    ''' ReadData sets m_State itself, so it serves both the Read button and the step after the
    ''' password write.
    ''' </summary>
    Private Sub ReadData()
        Dim args(1) As IFunctionArgument
        args(0) = Me.FunctionArguments(C_ProtectionState)
        args(1) = Me.FunctionArguments(C_DTM_AccessLevel)
        m_State = eStates.ReadData
        Me.ReadFromDevice(args)
    End Sub
#End Region

#Region "eventhandler"
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        If OpenConnection(TValidateType.read) Then
            SetButtonState(False)
            ReadData()
        End If
    End Sub

    ''' <summary>
    ''' Writing is refused while the parameters are locked, the rule of PreWrite_CheckProtection.
    ''' </summary>
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        ' Only the protection state argument is checked. On refusal no connection is opened.
        If Not CFunctionCalls.PreWrite_CheckProtection(New IFunctionArgument() {Me.FunctionArguments(C_ProtectionState)}, Me.AppEnvironment) Then
            CUtils.FrameMessage(Me.AppEnvironment, "$msg_WritingIsImpossible", "$cap_ParameterProtection", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If OpenConnection(TValidateType.COMMANDMODE) Then
            SetButtonState(False)
            ' The typed password is copied into the argument at click time, so that is the value
            ' written.
            Me.FunctionArguments(C_ServicePassword).Value = Me.txtPassword.Text
            ' The state is set before writing, so the finish handler moves on to the read-back on
            ' the open connection.
            m_State = eStates.WritePassword
            Me.WriteToDevice(Me.FunctionArguments(C_ServicePassword))
        End If
    End Sub

    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        Select Case m_State
            Case eStates.WritePassword
                ' The access level follows the password, so both states are read back.
                ReadData()
            Case eStates.ReadData
                ' The connection closes only after the read-back, so the password write and the
                ' read share one command-mode session.
                CloseConnection()
                m_State = eStates.NoAction
                SetButtonState(True)
                UpdateGUI()
        End Select
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        ' A failure at any step closes the connection and returns to idle. UpdateGUI is not
        ' called, so the labels keep their earlier values.
        If m_State <> eStates.NoAction Then
            CloseConnection()
            m_State = eStates.NoAction
            SetButtonState(True)
        End If
    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        SetButtonState(True)
        ' The labels are redrawn from the argument values after an external update.
        UpdateGUI()
    End Sub
#End Region

End Class
