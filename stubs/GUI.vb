' Stand-in for the DTM GUI library (JALDETO.GUI): the base class of the views, which keeps the
' function arguments and the environment and passes reads and writes to the device stand-in,
' the translator of the dictionaries in XMLData, and the style guide colours.

Imports MIDETRA.DTM.PrivateFunctions
Imports IXRIRIO.TurboDataSet

Namespace JALDETO.GUI

    Public Class CStyleGuideColors
        Public Shared ReadOnly COLOR_BACK_APP_AREA As Color = Color.White
        Public Shared ReadOnly COLOR_BACKGROUND As Color = Color.FromArgb(203, 225, 241)
    End Class

    ''' <summary>
    ''' Reads the Dictionary table (column Key and one column per language) of each dictionary file
    ''' &lt;AppPath&gt;/XMLData/&lt;name&gt;.xml; GetEntry gives the text in the language that
    ''' RunTranslation picked, or the key itself where there is none.
    ''' </summary>
    Public Class CJaldetoPrivateGUITranslator
        Private ReadOnly m_env As IAppEnvironment
        Private ReadOnly m_Tables As New List(Of CTurboDataTable)
        Private m_Language As String = "en"

        Public Sub New(ByVal a_env As IAppEnvironment)
            m_env = a_env
        End Sub

        Public Sub AddDictionaryFile(ByVal a_name As String)
            Dim path As String = System.IO.Path.Combine(m_env.AppPath, "XMLData", a_name & ".xml")
            If Not System.IO.File.Exists(path) Then Return
            Dim ds As New CTurboDataSet
            ds.readXml(path)
            Dim table As CTurboDataTable = ds.getTable("Dictionary")
            If table IsNot Nothing Then m_Tables.Add(table)
        End Sub

        Public Sub RunTranslation(ByVal a_language As String)
            m_Language = a_language
        End Sub

        Public Function GetEntry(ByVal a_key As String) As String
            For Each table As CTurboDataTable In m_Tables
                Dim row As Integer = table.findRowIndex(table.indexOfColumn("Key"), a_key)
                If row >= 0 AndAlso table.getItem(m_Language, row) <> "" Then Return table.getItem(m_Language, row)
            Next
            Return a_key
        End Function
    End Class

    Public Class CCommunicationItemEventArgs
        Implements ICommunicationItemEventArgs
    End Class

    ''' <summary>
    ''' Base of every view. Reads and writes go to the connected device stand-in for each argument
    ''' that has a communication item; their completion is raised from a timer after the call has
    ''' returned, as the framework's communication answers later.
    ''' </summary>
    Public Class CJaldetoAuxPrivateGUIComm
        Inherits UserControl
        Implements IExternGUIControl

        Public Event CommTransactionsFinished()
        Public Event CommTransactionsFinishedWithError(ByVal a_args As ICommunicationItemEventArgs)
        Public Event UpdateDataToExternalControlFinished()

        Private m_FunctionArguments As IFunctionArgument()
        Private m_AppEnvironment As IAppEnvironment
        Private m_Translator As CJaldetoPrivateGUITranslator

        Public Sub New()
        End Sub

        Public Sub New(ByVal a_args As IFunctionArgument(), ByVal a_env As IAppEnvironment)
            m_FunctionArguments = a_args
            m_AppEnvironment = a_env
            m_Translator = New CJaldetoPrivateGUITranslator(a_env)
        End Sub

        Public ReadOnly Property FunctionArguments() As IFunctionArgument()
            Get
                Return m_FunctionArguments
            End Get
        End Property

        Public ReadOnly Property AppEnvironment() As IAppEnvironment
            Get
                Return m_AppEnvironment
            End Get
        End Property

        Public ReadOnly Property Translator() As CJaldetoPrivateGUITranslator
            Get
                Return m_Translator
            End Get
        End Property

        Public ReadOnly Property ICommunication() As MIDETRA.DTM.PrivateFunctions.ICommunication
            Get
                Return Device.CDevice.Connected
            End Get
        End Property

        Public Overridable Function Close() As Boolean Implements IExternGUIControl.Close
            Return True
        End Function

        Public Overridable Sub SetLanguage(ByVal a_lng As String)
            m_Translator.RunTranslation(a_lng)
        End Sub

        Public Sub ReadFromDevice(ByVal a_args As IFunctionArgument())
            Transfer(a_args, False)
        End Sub

        Public Sub WriteToDevice(ByVal a_args As IFunctionArgument())
            Transfer(a_args, True)
        End Sub

        Public Sub WriteToDevice(ByVal a_arg As IFunctionArgument)
            Transfer(New IFunctionArgument() {a_arg}, True)
        End Sub

        Public Sub RaiseUpdateDataEvent()
            Later(Sub() RaiseEvent UpdateDataToExternalControlFinished())
        End Sub

        Private Sub Transfer(ByVal a_args As IFunctionArgument(), ByVal a_write As Boolean)
            For Each arg As IFunctionArgument In a_args
                If arg Is Nothing OrElse arg.CommunicationItem = "" Then Continue For
                Dim done As Boolean = False
                If Device.CDevice.Connected IsNot Nothing Then
                    If a_write Then
                        done = Device.CDevice.Connected.Write(arg.CommunicationItem, arg.Value)
                    Else
                        Dim value As String = Nothing
                        done = Device.CDevice.Connected.Read(arg.CommunicationItem, value)
                        If done Then arg.Value = value
                    End If
                End If
                If Not done Then
                    Later(Sub() RaiseEvent CommTransactionsFinishedWithError(New CCommunicationItemEventArgs()))
                    Return
                End If
            Next
            Later(Sub() RaiseEvent CommTransactionsFinished())
        End Sub

        Private Sub Later(ByVal a_action As Action)
            Dim timer As New Timer With {.Interval = 1}
            AddHandler timer.Tick, Sub()
                                       timer.Dispose()
                                       If Not IsDisposed Then a_action()
                                   End Sub
            timer.Start()
        End Sub

    End Class

End Namespace
