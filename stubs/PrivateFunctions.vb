' Stand-in for the DTM framework's private function interface (MIDETRA.DTM.PrivateFunctions):
' the function arguments and the application environment that the framework hands to the private
' functions, the view interface that they return, and the HELPER hex string class.

Imports System.Globalization

Namespace MIDETRA.DTM.PrivateFunctions

    Public Enum TDataSource
        DS_DefaultValue = 0
        ' the value was read from the device or edited by the user
        DS_Device = 1
    End Enum

    <Flags()> Public Enum TTreeItemFlags
        VisibleInTree = 1
        TriggerGroupUpdate = 2
    End Enum

    Public Enum TCurrentAction
        CA_READ
        CA_WRITE
    End Enum

    Public Enum TValidateType
        CommunicationError
        online
        COMMANDMODE
        validate_CYCUPD_C
        read
        tvOnline
        vTypeOperation
        VALIDATE_DD
        [ReadOnly]
    End Enum

    Public Interface IFunctionArgument
        ReadOnly Property ID() As String
        Property Value() As String
        Property IntValue() As Integer
        Property DoubleValue() As Double
        ReadOnly Property DefaultValue() As String
        ReadOnly Property DataSource() As TDataSource
        Property TreeItemFlags() As TTreeItemFlags
        ReadOnly Property CommunicationItem() As String
    End Interface

    Public Interface IAppEnvironment
        Function ShowMessage(ByVal a_text As String, ByVal a_caption As String, ByVal a_buttons As MessageBoxButtons, _
                             ByVal a_icon As MessageBoxIcon, ByVal a_defaultButton As MessageBoxDefaultButton) As DialogResult
        ReadOnly Property Language() As String
        ReadOnly Property AppPath() As String
        ReadOnly Property CurrentAction() As TCurrentAction
    End Interface

    ''' <summary>What a view function returns to the frame; the frame calls Close when its window closes.</summary>
    Public Interface IExternGUIControl
        Function Close() As Boolean
    End Interface

    Public Interface ICommunication
        Function openConnection(ByVal a_type As TValidateType) As Boolean
        Sub closeConnection()
    End Interface

    Public Interface ICommunicationItemEventArgs
    End Interface

    ''' <summary>
    ''' A function argument as the frame builds it. Value is the truth; IntValue and DoubleValue
    ''' read and write it in the invariant culture, an empty value reading as 0.
    ''' </summary>
    Public Class CFunctionArgument
        Implements IFunctionArgument

        Private m_ID As String
        Private m_Value As String
        Private m_DefaultValue As String
        Private m_CommunicationItem As String
        Private m_DataSource As TDataSource
        Private m_TreeItemFlags As TTreeItemFlags

        Public Sub New(ByVal a_ID As String, ByVal a_Value As String, Optional ByVal a_DefaultValue As String = "", _
                       Optional ByVal a_CommunicationItem As String = "", _
                       Optional ByVal a_DataSource As TDataSource = TDataSource.DS_DefaultValue, _
                       Optional ByVal a_TreeItemFlags As TTreeItemFlags = 0)
            m_ID = a_ID
            m_Value = a_Value
            m_DefaultValue = a_DefaultValue
            m_CommunicationItem = a_CommunicationItem
            m_DataSource = a_DataSource
            m_TreeItemFlags = a_TreeItemFlags
        End Sub

        Public ReadOnly Property ID() As String Implements IFunctionArgument.ID
            Get
                Return m_ID
            End Get
        End Property

        Public Property Value() As String Implements IFunctionArgument.Value
            Get
                Return m_Value
            End Get
            Set(ByVal a_value As String)
                m_Value = a_value
            End Set
        End Property

        Public Property IntValue() As Integer Implements IFunctionArgument.IntValue
            Get
                If m_Value = "" Then Return 0
                Return CInt(Double.Parse(m_Value, CultureInfo.InvariantCulture))
            End Get
            Set(ByVal a_value As Integer)
                m_Value = a_value.ToString(CultureInfo.InvariantCulture)
            End Set
        End Property

        Public Property DoubleValue() As Double Implements IFunctionArgument.DoubleValue
            Get
                If m_Value = "" Then Return 0
                Return Double.Parse(m_Value, CultureInfo.InvariantCulture)
            End Get
            Set(ByVal a_value As Double)
                m_Value = a_value.ToString("R", CultureInfo.InvariantCulture)
            End Set
        End Property

        Public ReadOnly Property DefaultValue() As String Implements IFunctionArgument.DefaultValue
            Get
                Return m_DefaultValue
            End Get
        End Property

        Public ReadOnly Property DataSource() As TDataSource Implements IFunctionArgument.DataSource
            Get
                Return m_DataSource
            End Get
        End Property

        Public Property TreeItemFlags() As TTreeItemFlags Implements IFunctionArgument.TreeItemFlags
            Get
                Return m_TreeItemFlags
            End Get
            Set(ByVal a_value As TTreeItemFlags)
                m_TreeItemFlags = a_value
            End Set
        End Property

        Public ReadOnly Property CommunicationItem() As String Implements IFunctionArgument.CommunicationItem
            Get
                Return m_CommunicationItem
            End Get
        End Property
    End Class

End Namespace

Namespace MIDETRA.DTM.PrivateFunctions.HELPER

    ''' <summary>Hex text and its number, most significant digit first.</summary>
    Public Class CHexString
        Private m_Value As String

        Public Sub New()
            m_Value = ""
        End Sub

        Public Sub New(ByVal a_hex As String)
            m_Value = a_hex
        End Sub

        Public ReadOnly Property Value() As String
            Get
                Return m_Value
            End Get
        End Property

        Public Sub ConvertToNumber(ByRef a_number As Long)
            If m_Value = "" Then
                a_number = 0
            Else
                a_number = Convert.ToInt64(m_Value, 16)
            End If
        End Sub

        ''' <summary>a_digits pads the text with leading zeros to that many digits; 0 gives the fewest.</summary>
        Public Sub ConvertFromNumber(ByVal a_number As Long, ByVal a_digits As Integer)
            m_Value = a_number.ToString("X").PadLeft(a_digits, "0"c)
        End Sub
    End Class

End Namespace
