' Stand-in for the DTM GUI library's controls (JALDETO.GUI.Controls): the button, the value bar
' and the parameter control (caption, value and unit) that the views place.

Imports MIDETRA.DTM.PrivateFunctions
Imports IXRIRIO.TurboDataSet

Namespace JALDETO.GUI.Controls

    Public Class CJaldetoButton
        Inherits Button

        Public Property ParentBackColorWhite() As Boolean
        Public Property TranslatorKey() As String
    End Class

    ''' <summary>Draws Value between ScaleMin and ScaleMax as a bar in BarColor.</summary>
    Public Class CJaldetoValueBar
        Inherits Control

        Private m_BarColor As Color = Color.Blue
        Private m_ScaleMin As Double
        Private m_ScaleMax As Double = 100
        Private m_Value As Double

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Property ScaleFixed() As Boolean

        Public Property BarColor() As Color
            Get
                Return m_BarColor
            End Get
            Set(ByVal a_value As Color)
                m_BarColor = a_value
                Invalidate()
            End Set
        End Property

        Public Property ScaleMin() As Double
            Get
                Return m_ScaleMin
            End Get
            Set(ByVal a_value As Double)
                m_ScaleMin = a_value
                Invalidate()
            End Set
        End Property

        Public Property ScaleMax() As Double
            Get
                Return m_ScaleMax
            End Get
            Set(ByVal a_value As Double)
                m_ScaleMax = a_value
                Invalidate()
            End Set
        End Property

        Public Property Value() As Double
            Get
                Return m_Value
            End Get
            Set(ByVal a_value As Double)
                m_Value = a_value
                Invalidate()
            End Set
        End Property

        ''' <summary>The filled part of the bar, 0 to 1; 0 for an empty scale.</summary>
        Private ReadOnly Property Fraction() As Double
            Get
                If m_ScaleMax <= m_ScaleMin Then Return 0
                Return Math.Max(0, Math.Min(1, (m_Value - m_ScaleMin) / (m_ScaleMax - m_ScaleMin)))
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using brush As New SolidBrush(m_BarColor)
                e.Graphics.FillRectangle(brush, 0, 0, CInt(Width * Fraction), Height)
            End Using
            e.Graphics.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1)
        End Sub
    End Class

    ''' <summary>
    ''' A caption, a value and a unit in one line. A tString control shows DblValue; a tTableEntry
    ''' control shows the Name of the row whose Value is IntValue in the data model table that Edit
    ''' names, translated where it starts with "$".
    ''' </summary>
    Public Class CParameterControl
        Inherits UserControl

        Public Enum e_DataState
            Undefined = -1
        End Enum

        Public Enum e_ParamType
            tString
            tTableEntry
        End Enum

        Private ReadOnly m_lblCaption As New Label With {.Dock = DockStyle.Left, .Width = 200}
        Private ReadOnly m_lblUnit As New Label With {.Dock = DockStyle.Right, .Width = 100}
        Private ReadOnly m_lblValue As New Label With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.FixedSingle}
        Private m_Caption As String = ""
        Private m_Translator As CJaldetoPrivateGUITranslator
        Private m_IntValue As Integer
        Private m_DblValue As Double
        Private m_TableName As String
        Private m_Table As CTurboDataTable

        Public Sub New()
            Controls.Add(m_lblValue)
            Controls.Add(m_lblUnit)
            Controls.Add(m_lblCaption)
        End Sub

        Public Property AppEnv() As IAppEnvironment
        Public Property FuncArg() As IFunctionArgument
        Public Property Locked() As Boolean
        Public Property Edit() As String = ""
        Public Property ControlType() As e_ParamType
        Public Property DataState() As e_DataState
        Public Property Conversion() As Double = 1.0
        Public Property Splitter1Pos() As Integer
        Public Property Splitter2Pos() As Integer
        Public Property StringLength() As Integer

        Public Property Caption() As String
            Get
                Return m_Caption
            End Get
            Set(ByVal a_value As String)
                m_Caption = a_value
                m_lblCaption.Text = a_value
            End Set
        End Property

        Public Property Unit() As String
            Get
                Return m_lblUnit.Text
            End Get
            Set(ByVal a_value As String)
                m_lblUnit.Text = a_value
            End Set
        End Property

        Public Property IntValue() As Integer
            Get
                Return m_IntValue
            End Get
            Set(ByVal a_value As Integer)
                m_IntValue = a_value
                m_lblValue.Text = If(ControlType = e_ParamType.tTableEntry, TableName(a_value), a_value.ToString())
            End Set
        End Property

        Public Property DblValue() As Double
            Get
                Return m_DblValue
            End Get
            Set(ByVal a_value As Double)
                m_DblValue = a_value
                m_lblValue.Text = a_value.ToString()
            End Set
        End Property

        ''' <summary>The text shown as the value.</summary>
        Public ReadOnly Property Proc() As String
            Get
                Return m_lblValue.Text
            End Get
        End Property

        Public Sub SetLanguage(ByVal a_translator As CJaldetoPrivateGUITranslator)
            m_Translator = a_translator
            m_lblCaption.Text = a_translator.GetEntry(m_Caption)
        End Sub

        Private Function TableName(ByVal a_value As Integer) As String
            If AppEnv Is Nothing OrElse Edit = "" Then Return a_value.ToString()
            ' The table is read once, and again only when Edit names another one.
            If m_TableName <> Edit Then
                Dim ds As New CTurboDataSet
                ds.readXml(System.IO.Path.Combine(AppEnv.AppPath, "XMLData", "DTMDataModel.xml"))
                m_Table = ds.getTable(Edit)
                m_TableName = Edit
            End If
            Dim table As CTurboDataTable = m_Table
            If table Is Nothing Then Return a_value.ToString()
            Dim row As Integer = table.findRowIndex(table.indexOfColumn("Value"), a_value.ToString())
            If row < 0 Then Return a_value.ToString()
            Dim name As String = table.getItem("Name", row)
            If name.StartsWith("$") Then name = m_Translator.GetEntry(name.Substring(1))
            Return name
        End Function
    End Class

End Namespace
