Imports MIDETRA.DTM.PrivateFunctions

Public Class CShowBMCP
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)
        Me.InitializeComponent()
    End Sub

    Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

End Class
