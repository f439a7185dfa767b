' Stand-in for the DTM base library of part 001 (DtmMainLib) and the FDT runtime's registration
' services (IKS.DTM.FDT.Runtime, FDT.Common.Data): the bases of the DTM's COM classes, and the
' record of the DTM type under the current user's registry (Mono keeps it in files).

Imports Microsoft.Win32

Namespace DtmMainLib.DtmMain

    Public Class CDtmMainPrototypeProfibus
        Public Sub New(ByVal a_installationPath As String, ByVal a_standAlone As Boolean)
        End Sub

        ''' <summary>The runtime context that the frame gives the DTM; Nothing before.</summary>
        Public Property RTContext() As Object

        Public Overridable Sub AboutDialog()
        End Sub
    End Class

End Namespace

Namespace DtmMainLib.GUI

    Public Class CKrohneActiveXInterface
        Inherits UserControl
    End Class

End Namespace

Namespace FDT.Common.Data

    Public Enum RTCommProtocolId
        Profibus
    End Enum

End Namespace

Namespace IKS.DTM.FDT.Runtime

    Public Class CRTRegisterServices
        ''' <summary>Where the DTM types are recorded, one key a GUID.</summary>
        Public Const REGISTRY_PATH As String = "Software\FDT\DTM"

        Public Shared Sub Register(ByVal a_type As Type, ByVal a_protocol As Global.FDT.Common.Data.RTCommProtocolId)
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(REGISTRY_PATH & "\" & a_type.GUID.ToString("B").ToUpper())
                key.SetValue("ProgId", ProgIdOf(a_type))
                key.SetValue("Protocol", a_protocol.ToString())
            End Using
        End Sub

        Public Shared Sub Unregister(ByVal a_type As Type)
            Registry.CurrentUser.DeleteSubKeyTree(REGISTRY_PATH & "\" & a_type.GUID.ToString("B").ToUpper(), False)
        End Sub

        Private Shared Function ProgIdOf(ByVal a_type As Type) As String
            Dim attr As Object() = a_type.GetCustomAttributes(GetType(System.Runtime.InteropServices.ProgIdAttribute), False)
            If attr.Length = 0 Then Return a_type.FullName
            Return CType(attr(0), System.Runtime.InteropServices.ProgIdAttribute).Value
        End Function
    End Class

End Namespace
