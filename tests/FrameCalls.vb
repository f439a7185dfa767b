Imports System.IO

' The views and the device stand-in are shared by the whole program, as in the frame: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Calls part 002's functions as the frame stand-in does, on arguments written like call file lines.</summary>
Public Module FrameCalls

    ''' <summary>Each line: ID|Value|DefaultValue|CommunicationItem|DataSource|TreeItemFlags.</summary>
    Public Function Args(ByVal ParamArray a_lines() As String) As IFunctionArgument()
        Return a_lines.Select(Function(l) Frame.CCallFile.ParseArgument(l)).ToArray()
    End Function

    ''' <summary>An environment whose Yes/No questions are answered by the lines of a_answers.</summary>
    Public Function Env(Optional ByVal a_answers As String = "", Optional ByVal a_action As TCurrentAction = TCurrentAction.CA_READ) As Frame.CFrameEnvironment
        Return New Frame.CFrameEnvironment(Frame.Frame.AppPath(), "en", a_action, New StringReader(a_answers), New StringWriter())
    End Function

    Public Function CallFunction(ByVal a_name As String, ByVal a_args() As IFunctionArgument, Optional ByVal a_env As Frame.CFrameEnvironment = Nothing) As Object
        Return Frame.Frame.CallFunction(a_name, a_args, If(a_env, Env()))
    End Function

    ''' <summary>The messages that the function showed, one a line: [caption] text.</summary>
    Public Function Messages(ByVal a_env As Frame.CFrameEnvironment) As String
        Return a_env.Output.ToString()
    End Function

End Module
