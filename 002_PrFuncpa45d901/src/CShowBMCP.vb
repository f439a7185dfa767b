Imports MIDETRA.DTM.PrivateFunctions
Imports PrFunc_pa45d901.GeneralUse
Imports ICS.DTM.Comm_PB.BMCP

''' <summary>
''' The bus master configuration part of argument 0, the value that CUtils.SetStatusMode edits:
''' its user parameter data in hex, and the status mode that the last byte selects (00 classic,
''' 01 condensed). It reads nothing from the device.
''' </summary>
Public Class CShowBMCP
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    Private Const C_BMCP As Integer = 0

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
            Me.UpdateGUI()
        Catch ex As Exception
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub

    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND

        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.SetLanguage(a_env.Language)
    End Sub

    Private Sub UpdateGUI()
        Dim BMCPSlave As New CSlaveBMCP(True)
        BMCPSlave.SetBMCP(Me.FunctionArguments(C_BMCP).Value)

        Dim userData As String = BMCPSlave.Prm_User_Prm_Data
        Me.txtUserPrmData.Text = userData
        ' The last byte selects the status mode, as SetStatusMode writes it.
        Select Case If(userData.Length >= 2, userData.Substring(userData.Length - 2), "")
            Case "00"
                Me.lblStatusModeValue.Text = Me.Translator.GetEntry("BMCP_Classic")
            Case "01"
                Me.lblStatusModeValue.Text = Me.Translator.GetEntry("BMCP_Condensed")
            Case Else
                Me.lblStatusModeValue.Text = ""
        End Select
    End Sub

End Class
