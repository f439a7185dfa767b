' Plain stand-in for the flow converter on the bus: its parameters by communication item, loaded
' from a text file that the user writes (one item=value a line). A read gives the file's current
' value (the file is read again when it has changed), a write stores it and saves the file. It is
' the communication that the views open and close.

Imports System.IO
Imports MIDETRA.DTM.PrivateFunctions

Namespace Device

    Public Class CDevice
        Implements ICommunication

        ''' <summary>The device that the frame has connected; the views talk to it.</summary>
        Public Shared Property Connected() As CDevice

        Private ReadOnly m_Path As String
        Private ReadOnly m_Items As New List(Of KeyValuePair(Of String, String))
        Private m_Loaded As DateTime

        Public Sub New(ByVal a_path As String)
            m_Path = a_path
            Refresh()
        End Sub

        ''' <summary>Reads the file again when it has changed since it was last read or saved.</summary>
        Private Sub Refresh()
            Dim written As DateTime = File.GetLastWriteTimeUtc(m_Path)
            If written = m_Loaded Then Exit Sub
            m_Loaded = written
            m_Items.Clear()
            For Each line As String In File.ReadAllLines(m_Path)
                Dim pos As Integer = line.IndexOf("="c)
                If pos > 0 Then m_Items.Add(New KeyValuePair(Of String, String)(line.Substring(0, pos).Trim(), line.Substring(pos + 1).Trim()))
            Next
        End Sub

        Private Function IndexOf(ByVal a_item As String) As Integer
            Return m_Items.FindIndex(Function(p) p.Key = a_item)
        End Function

        ''' <summary>False when the device does not hold the item.</summary>
        Public Function Read(ByVal a_item As String, ByRef a_value As String) As Boolean
            Refresh()
            Dim i As Integer = IndexOf(a_item)
            If i < 0 Then Return False
            a_value = m_Items(i).Value
            Return True
        End Function

        ''' <summary>False when the device does not hold the item; otherwise stores and saves.</summary>
        Public Function Write(ByVal a_item As String, ByVal a_value As String) As Boolean
            Refresh()
            Dim i As Integer = IndexOf(a_item)
            If i < 0 Then Return False
            m_Items(i) = New KeyValuePair(Of String, String)(a_item, a_value)
            File.WriteAllLines(m_Path, m_Items.Select(Function(p) p.Key & "=" & p.Value).ToArray())
            m_Loaded = File.GetLastWriteTimeUtc(m_Path)
            Return True
        End Function

        Public Property IsOpen() As Boolean

        Public Function openConnection(ByVal a_type As TValidateType) As Boolean Implements ICommunication.openConnection
            IsOpen = True
            Return True
        End Function

        Public Sub closeConnection() Implements ICommunication.closeConnection
            IsOpen = False
        End Sub
    End Class

End Namespace
