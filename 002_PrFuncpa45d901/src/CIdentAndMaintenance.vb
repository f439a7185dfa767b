Imports MIDETRA.DTM.PrivateFunctions
Imports PrFunc_pa45d901.GeneralUse

''' <summary>
''' The device's identification and maintenance data: one grid row per function argument, its
''' dictionary name and its value. Update reads every argument that has a communication item.
''' </summary>
Public Class CIdentAndMaintenance
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    Private Enum eStates
        NoAction = 0
        ReadData_InProgress
    End Enum

    Private m_State As eStates
    Private m_IsConnectionOpened As Boolean

    Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)
        Me.InitializeComponent()
        PrivateInit(a_args, a_env)
    End Sub

    Sub New()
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
                Me.lblHeader.Text = "  " & .GetEntry("IM_Header")
                Me.btnUpdate.Text = .GetEntry("btn_Update")
                Me.FG_Ident(0, 0) = .GetEntry("Diag_colName")
                Me.FG_Ident(0, 1) = .GetEntry("Diag_colValue")
                For i As Integer = 0 To Me.FunctionArguments.Length - 1
                    Me.FG_Ident(i + 1, 0) = .GetEntry(Me.FunctionArguments(i).ID)
                Next
            End With
        Catch ex As Exception
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub

    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.btnUpdate.BackColor = System.Drawing.Color.Transparent

        Me.FG_Ident.Rows.Count = a_args.Length + 1

        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")
        Me.SetLanguage(a_env.Language)
        Me.UpdateGUI()

        ' As the history views do, the data is read once when the view opens.
        If Me.ReadableArguments().Length > 0 Then
            Me.btnUpdate_Click(Me.btnUpdate, EventArgs.Empty)
        Else
            Me.SetButtonState(True)
        End If
    End Sub

    Private Function ReadableArguments() As IFunctionArgument()
        Return Me.FunctionArguments.Where(Function(a) a.CommunicationItem <> "").ToArray()
    End Function

    Private Sub UpdateGUI()
        For i As Integer = 0 To Me.FunctionArguments.Length - 1
            Me.FG_Ident(i + 1, 1) = Me.FunctionArguments(i).Value
        Next
    End Sub

    Private Sub SetButtonState(ByVal a_ena As Boolean)
        Me.btnUpdate.Enabled = a_ena And (Me.ReadableArguments().Length > 0) And (m_State = eStates.NoAction)
    End Sub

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

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        If OpenConnection(TValidateType.read) Then
            m_State = eStates.ReadData_InProgress
            SetButtonState(False)
            Me.ReadFromDevice(Me.ReadableArguments())
        End If
    End Sub

    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        If m_State = eStates.NoAction Then Return
        CloseConnection()
        m_State = eStates.NoAction
        SetButtonState(True)
        UpdateGUI()
    End Sub

    ''' <summary>
    ''' An error ends the read; the values read before it stay, and Update is enabled again.
    ''' </summary>
    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        If m_State = eStates.NoAction Then Return
        CloseConnection()
        m_State = eStates.NoAction
        SetButtonState(True)
        UpdateGUI()
    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        SetButtonState(True)
    End Sub

End Class
