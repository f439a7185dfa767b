Imports MIDETRA.DTM.PrivateFunctions
Imports PrFunc_pa45d901.GeneralUse
Imports ICS.DTM.Comm_PB.BMCP

''' <summary>
''' Displays argument C_BMCP as it stands. UpdateGUI parses it with CSlaveBMCP, shows the user
''' parameter data and names the status mode from its last two hex digits. SetLanguage refreshes
''' both of these texts and the labels.
''' </summary>
Public Class CShowBMCP
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

#Region "Constants"
    ''' <summary>
    ''' Argument 0 holds the bus master configuration, the value that CUtils.SetStatusMode edits.
    ''' It is shown as it is: nothing is read from the device.
    ''' </summary>
    Private Const C_BMCP As Integer = 0
#End Region

    ''' <summary>
    ''' InitializeComponent must come first because PrivateInit colours the controls and then calls
    ''' SetLanguage, which in turn runs UpdateGUI.
    ''' </summary>
    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)
        Me.InitializeComponent()
        PrivateInit(a_args, a_env)
    End Sub

    ''' <summary>
    ''' PrivateInit does not run, so no dictionary is loaded and no value is shown.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

#Region "Overrided Functions"
    Public Overrides Function Close() As Boolean
        Me.Dispose(True)
        Return MyBase.Close()
    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)
            With Me.Translator
                Me.lblHeader.Text = "  " & .GetEntry("BMCP_Header")
                Me.lblUserPrmData.Text = .GetEntry("BMCP_UserPrmData")
                Me.lblStatusMode.Text = .GetEntry("BMCP_StatusMode")
            End With
            ' UpdateGUI runs here, and not only at start-up, so the status mode text follows the
            ' new language.
            Me.UpdateGUI()
        Catch ex As Exception
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub
#End Region

#Region "Private Functions"
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND

        ' The dictionary is added before SetLanguage, whose GetEntry calls look their keys up in
        ' it.
        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.SetLanguage(a_env.Language)
    End Sub

    ''' <summary>
    ''' Shows the user parameter data in hex, and the status mode that its last byte selects (00
    ''' classic, 01 condensed), as SetStatusMode writes it.
    ''' </summary>
    Private Sub UpdateGUI()
        Dim BMCPSlave As New CSlaveBMCP(True)
        Dim tmpUserData As String
        Dim tmpLastByte As String = ""

        BMCPSlave.SetBMCP(Me.FunctionArguments(C_BMCP).Value)
        tmpUserData = BMCPSlave.Prm_User_Prm_Data
        Me.txtUserPrmData.Text = tmpUserData
        ' Only text of at least two characters yields a last byte. For example, "A501" gives "01",
        ' which is condensed. "5" or an empty string leaves it empty, and the Case Else then shows
        ' a blank label.
        If tmpUserData.Length >= 2 Then tmpLastByte = tmpUserData.Substring(tmpUserData.Length - 2)
        Select Case tmpLastByte
            Case "00"
                Me.lblStatusModeValue.Text = Me.Translator.GetEntry("BMCP_Classic")
            Case "01"
                Me.lblStatusModeValue.Text = Me.Translator.GetEntry("BMCP_Condensed")
            Case Else
                Me.lblStatusModeValue.Text = ""
        End Select
    End Sub
#End Region

End Class
