' Plain stand-in for the frame, the program that loads a DTM. It creates part 001's COM classes by
' their ProgId, does the part of COM registration that calls their registration functions, and
' calls part 002's private functions by name with function arguments and an application
' environment, as the DTM framework does. A function that returns a view is shown in a window.
'
'   Frame <call file>      call a private function (README: the call file's format)
'   Frame --dtm            create the DTM and its user interface
'   Frame --register       record the DTM types with the FDT runtime stand-in
'   Frame --unregister     remove that record

Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports MIDETRA.DTM.PrivateFunctions

Public Module Frame

    Public Const PRIVATE_FUNCTIONS_ASSEMBLY As String = "PrFunc_pa45d901"
    Public Const DTM_ASSEMBLY As String = "pa45d901_1_00"

    <STAThread()>
    Public Function Main(ByVal a_cmdArgs() As String) As Integer
        If a_cmdArgs.Length <> 1 Then
            Console.Error.WriteLine("usage: Frame <call file> | --dtm | --register | --unregister")
            Return 2
        End If
        Select Case a_cmdArgs(0)
            Case "--dtm"
                RunDtm()
            Case "--register", "--unregister"
                Register(a_cmdArgs(0) = "--register", Console.Out)
            Case Else
                Return RunCall(a_cmdArgs(0))
        End Select
        Return 0
    End Function

    ''' <summary>The folder that holds the private functions' assembly and its XMLData.</summary>
    Public Function AppPath() As String
        Return Path.GetDirectoryName(New Uri(Assembly.Load(PRIVATE_FUNCTIONS_ASSEMBLY).CodeBase).LocalPath)
    End Function

    ''' <summary>Finds the public shared function of that name with the framework's signature, in any class of part 002.</summary>
    Public Function CallFunction(ByVal a_name As String, ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Object
        Dim signature() As Type = {GetType(IFunctionArgument()), GetType(IAppEnvironment)}
        For Each t As Type In Assembly.Load(PRIVATE_FUNCTIONS_ASSEMBLY).GetTypes()
            Dim method As MethodInfo = t.GetMethod(a_name, BindingFlags.Public Or BindingFlags.Static, Nothing, signature, Nothing)
            If method IsNot Nothing Then Return method.Invoke(Nothing, New Object() {a_args, a_env})
        Next
        Throw New MissingMethodException(PRIVATE_FUNCTIONS_ASSEMBLY, a_name)
    End Function

    ''' <summary>
    ''' A window that shows a view; once shown, the frame has updated the view's data, as the
    ''' framework tells it. Closing the window calls the view's Close.
    ''' </summary>
    Public Function ViewWindow(ByVal a_view As IExternGUIControl) As Form
        Dim control As JALDETO.GUI.CJaldetoAuxPrivateGUIComm = CType(a_view, JALDETO.GUI.CJaldetoAuxPrivateGUIComm)
        Dim window As New Form With {.Text = control.Name, .ClientSize = control.Size}
        control.Dock = DockStyle.Fill
        window.Controls.Add(control)
        AddHandler window.Shown, Sub() control.RaiseUpdateDataEvent()
        AddHandler window.FormClosing, Sub() a_view.Close()
        Return window
    End Function

    Private Function RunCall(ByVal a_callFile As String) As Integer
        Dim callFile As CCallFile = CCallFile.Load(a_callFile)
        Device.CDevice.Connected = New Device.CDevice(callFile.DevicePath)
        Dim env As New CFrameEnvironment(AppPath(), callFile.Language, callFile.Action, Console.In, Console.Out)
        Dim result As Object = CallFunction(callFile.FunctionName, callFile.Arguments, env)
        If TypeOf result Is IExternGUIControl Then
            env.Output = Nothing
            Application.Run(ViewWindow(CType(result, IExternGUIControl)))
            Return 0
        End If
        Console.WriteLine("Result: " & Convert.ToString(result))
        For Each arg As IFunctionArgument In callFile.Arguments
            Console.WriteLine(arg.ID & " = " & arg.Value & " (" & arg.TreeItemFlags.ToString() & ")")
        Next
        Return 0
    End Function

    ''' <summary>Creates a class of the DTM by its ProgId, as COM does.</summary>
    Public Function CreateComObject(ByVal a_progId As String) As Object
        Assembly.Load(DTM_ASSEMBLY)
        Return CreateObject(a_progId)
    End Function

    Private Sub RunDtm()
        Dim dtm As Object = CreateComObject(DTM_ASSEMBLY & ".CDtmMain")
        dtm.RTContext = New CFrameEnvironment(AppPath(), "en", TCurrentAction.CA_READ, Console.In, Nothing)
        dtm.AboutDialog()
        Dim gui As Object = CreateComObject(DTM_ASSEMBLY & ".CDtmGUIControl")
        Console.WriteLine("AssemblyName: " & gui.AssemblyName)
        Dim window As New Form With {.Text = DTM_ASSEMBLY, .ClientSize = CType(gui, Control).Size}
        window.Controls.Add(CType(gui, Control))
        Application.Run(window)
    End Sub

    ''' <summary>Calls the COM (un)registration functions of the DTM's classes, then writes what the FDT runtime holds.</summary>
    Public Sub Register(ByVal a_register As Boolean, ByVal a_out As TextWriter)
        Dim attribute As Type = If(a_register, GetType(Runtime.InteropServices.ComRegisterFunctionAttribute), GetType(Runtime.InteropServices.ComUnregisterFunctionAttribute))
        For Each t As Type In Assembly.Load(DTM_ASSEMBLY).GetTypes()
            If Not t.IsPublic Then Continue For
            For Each method As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static)
                If method.IsDefined(attribute, False) Then method.Invoke(Nothing, New Object() {t})
            Next
        Next
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(IKS.DTM.FDT.Runtime.CRTRegisterServices.REGISTRY_PATH)
            If key Is Nothing Then Return
            For Each name As String In key.GetSubKeyNames()
                Using entry As RegistryKey = key.OpenSubKey(name)
                    a_out.WriteLine(name & " ProgId=" & CStr(entry.GetValue("ProgId")) & " Protocol=" & CStr(entry.GetValue("Protocol")))
                End Using
            Next
        End Using
    End Sub

End Module
