' Part of the frame stand-in: the call file that the user writes. Lines: the function's name, the
' language, the current action (read or write), the device file (relative to the call file), then
' one line per function argument: ID|Value|DefaultValue|CommunicationItem|DataSource|TreeItemFlags
' (the last ones may be left out). Empty lines and lines starting with # are skipped.

Imports System.IO
Imports MIDETRA.DTM.PrivateFunctions

Public Class CCallFile
    Public Property FunctionName() As String
    Public Property Language() As String
    Public Property Action() As TCurrentAction
    Public Property DevicePath() As String
    Public Property Arguments() As IFunctionArgument()

    Public Shared Function Load(ByVal a_path As String) As CCallFile
        Dim lines As String() = File.ReadAllLines(a_path).Where(Function(l) l.Trim() <> "" AndAlso Not l.StartsWith("#")).ToArray()
        Dim result As New CCallFile With {
            .FunctionName = lines(0).Trim(),
            .Language = lines(1).Trim(),
            .Action = If(lines(2).Trim().ToLower() = "write", TCurrentAction.CA_WRITE, TCurrentAction.CA_READ),
            .DevicePath = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(a_path)), lines(3).Trim())}
        result.Arguments = lines.Skip(4).Select(Function(l) ParseArgument(l)).ToArray()
        Return result
    End Function

    Public Shared Function ParseArgument(ByVal a_line As String) As IFunctionArgument
        Dim f As String() = a_line.Split("|"c)
        Dim field As Func(Of Integer, String) = Function(i) If(i < f.Length, f(i).Trim(), "")
        Dim source As TDataSource = TDataSource.DS_DefaultValue
        If field(4) <> "" Then source = CType([Enum].Parse(GetType(TDataSource), field(4)), TDataSource)
        Dim flags As TTreeItemFlags = 0
        If field(5) <> "" Then flags = CType([Enum].Parse(GetType(TTreeItemFlags), field(5)), TTreeItemFlags)
        Return New CFunctionArgument(field(0), field(1), field(2), field(3), source, flags)
    End Function
End Class
