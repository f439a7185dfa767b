' Exposes the package's main DTM object to COM on top of the Profibus prototype base, which
' receives the assembly's install folder at construction. AboutDialog reports the assembly version
' in a message box.
#Region " CDtmMain "

<Microsoft.VisualBasic.ComClass(CDtmMain.ClassId, CDtmMain.InterfaceId, CDtmMain.EventsId), _
 System.Runtime.InteropServices.ComVisible(True), _
 System.Runtime.InteropServices.ProgId("pa45d901_1_00.CDtmMain")> _
Public Class CDtmMain
    Inherits DtmMainLib.DtmMain.CDtmMainPrototypeProfibus

    ' -------------------------------------------------------------------------
#Region " COM registration "

    ' GUIDs are globally UNIQUE for each DTM
    Public Const ClassId As String = "0E1AEC59-9A6E-478E-B740-6685D0CC34FC"
    Public Const InterfaceId As String = "4F7DF2EF-4444-4218-A28F-8E64678D46AB"
    Public Const EventsId As String = "107A0297-4CC4-4F9F-98E0-896FF7841EDA"

    Public Const ProgIdId As String = "pa45d901_1_00.CDtmMain"

#End Region

#Region " Construction "

    Public Sub New()
        ' GetInstallationPath is Shared because it must run before the base constructor, when no
        ' instance yet exists.
        MyBase.New(GetInstallationPath(), False)
    End Sub

    ' returns the folder the DTM assembly is installed in
    Private Shared Function GetInstallationPath() As String
        Dim codeBaseUri As New System.Uri(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Assembly.CodeBase)
        Return System.IO.Path.GetDirectoryName(codeBaseUri.LocalPath)
    End Function

#End Region

#Region " implementation of _CDtmMain "

    Public Overrides Sub AboutDialog()

        Dim sVersion As String = "IKS DTM Version: "
        ' Without a runtime context, no version is appended and the box shows only the prefix
        ' text.
        If Not Me.RTContext Is Nothing Then
            Dim version As System.Version = System.Reflection.Assembly.GetAssembly(Me.GetType).GetName.Version
            If Not version Is Nothing Then
                Dim s As String = String.Format("{0}.{1}.{2}.{3}", version.Major, version.Minor, version.Build, version.Revision)
                sVersion += s
            Else
                sVersion += "not yet accessible"
            End If
        End If
        MessageBox.Show(sVersion, "About IKS DTM")
    End Sub

#End Region

End Class

#End Region
