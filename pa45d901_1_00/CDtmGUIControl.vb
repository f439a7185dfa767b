' Exposes this package's GUI control to COM under fixed class, interface and events GUIDs and a
' ProgID, with the ActiveX behaviour inherited from the base class. When the assembly is
' registered or unregistered for COM, the two shared hooks pass the class type to the runtime
' registration services, and registration tags it with the Profibus protocol.
Imports DtmMainLib.Runtime
Imports System.Reflection

#Region " CDtmGUIControl "

<Microsoft.VisualBasic.ComClass(CDtmGUIControl.ClassId, CDtmGUIControl.InterfaceId, CDtmGUIControl.EventsId), _
 System.Runtime.InteropServices.ComVisible(True), _
 System.Runtime.InteropServices.ProgId("pa45d901_1_00.CDtmGUIControl")> _
Public Class CDtmGUIControl
    Inherits DtmMainLib.GUI.CKrohneActiveXInterface

    ' -------------------------------------------------------------------------
#Region " COM registration "

    ' GUIDs are globally UNIQUE for each DTM
    Public Const ClassId As String = "1CEB0975-1C50-48F2-97EC-F7F1380C6642"
    ''' <summary>
    ''' These GUIDs form the control's COM identity through the ComClass attribute, so changing them
    ''' leaves existing registrations and clients pointing at an identity that no longer exists.
    ''' </summary>
    Public Const InterfaceId As String = "DD63399B-25E1-4C58-919D-488C5EE9BABD"
    Public Const EventsId As String = "BF1370B5-F2DC-4D7C-9483-F90A84CBF5E1"

    Public Const ProgIdId As String = "pa45d901_1_00.CDtmGUIControl"

#End Region

    ' CKrohneActiveXInterface provides the basic DTM package functionality
    ' and should not be removed

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Public ReadOnly Property AssemblyName() As String
        Get

            Return System.Reflection.Assembly.GetExecutingAssembly.ToString
        End Get
    End Property


    ''' <summary>
    ''' COM registration tools call this shared method with the registered type.
    ''' </summary>
    <System.Runtime.InteropServices.ComRegisterFunctionAttribute()> _
        Public Shared Sub RegisterFunction(ByVal t As Type)        ' on registration
        IKS.DTM.FDT.Runtime.CRTRegisterServices.Register(t, FDT.Common.Data.RTCommProtocolId.Profibus)
    End Sub

    <System.Runtime.InteropServices.ComUnregisterFunctionAttribute()> _
       Public Shared Sub UnregisterFunction(ByVal t As Type)        ' on removing
        IKS.DTM.FDT.Runtime.CRTRegisterServices.Unregister(t)
    End Sub

End Class

#End Region
