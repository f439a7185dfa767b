' Part of the frame stand-in: the application environment that the frame hands to the DTM's
' functions. With an output, messages are written there with their caption and a Yes/No question
' reads its answer (Y or N) from a line of the input; without one, they are message boxes.

Imports System.IO
Imports MIDETRA.DTM.PrivateFunctions

Public Class CFrameEnvironment
    Implements IAppEnvironment

    Private ReadOnly m_AppPath As String
    Private ReadOnly m_Language As String
    Private ReadOnly m_Action As TCurrentAction
    Private ReadOnly m_Input As TextReader

    Public Sub New(ByVal a_appPath As String, ByVal a_language As String, ByVal a_action As TCurrentAction, _
                   ByVal a_input As TextReader, ByVal a_output As TextWriter)
        m_AppPath = a_appPath
        m_Language = a_language
        m_Action = a_action
        m_Input = a_input
        Output = a_output
    End Sub

    Public Property Output() As TextWriter

    Public ReadOnly Property AppPath() As String Implements IAppEnvironment.AppPath
        Get
            Return m_AppPath
        End Get
    End Property

    Public ReadOnly Property Language() As String Implements IAppEnvironment.Language
        Get
            Return m_Language
        End Get
    End Property

    Public ReadOnly Property CurrentAction() As TCurrentAction Implements IAppEnvironment.CurrentAction
        Get
            Return m_Action
        End Get
    End Property

    Public Function ShowMessage(ByVal a_text As String, ByVal a_caption As String, ByVal a_buttons As MessageBoxButtons, _
                                ByVal a_icon As MessageBoxIcon, ByVal a_defaultButton As MessageBoxDefaultButton) As DialogResult Implements IAppEnvironment.ShowMessage
        If Output Is Nothing Then Return MessageBox.Show(a_text, a_caption, a_buttons, a_icon, a_defaultButton)
        Output.WriteLine("[" & a_caption & "] " & a_text)
        If a_buttons <> MessageBoxButtons.YesNo Then Return DialogResult.OK
        Output.Write("(Y/N) ")
        Dim answer As String = m_Input.ReadLine()
        If answer IsNot Nothing AndAlso answer.Trim().ToUpper().StartsWith("Y") Then Return DialogResult.Yes
        Return DialogResult.No
    End Function

End Class
