' Stand-in for the grid control (C1.Win.C1FlexGrid) over System.Windows.Forms.DataGridView.
' Row 0 is the caption row; ColumnInfo sets the columns (count, widths, captions, AllowEditing,
' Boolean check box columns); styles apply to their cells; a click on an editable check box cell
' is the user's edit, which ValidateEdit may cancel and AfterEdit follows.

Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace C1.Win.C1FlexGrid

    Public Enum TextAlignEnum
        LeftCenter
        CenterCenter
    End Enum

    Public Enum HighLightEnum
        Never
    End Enum

    Public Class CellStyle
        Public Property TextAlign() As TextAlignEnum
        Public Property BackColor() As Color
    End Class

    Public Class CellStyleCollection
        ''' <summary>A new style named a_name, copied from a_basedOn.</summary>
        Public Function Add(ByVal a_name As String, ByVal a_basedOn As CellStyle) As CellStyle
            ' This stub does not keep the copy under a_name, so it cannot be looked up again by
            ' that name; C1FlexGrid adds the new style to its Styles collection under that name.
            Return New CellStyle With {.TextAlign = a_basedOn.TextAlign, .BackColor = a_basedOn.BackColor}
        End Function
    End Class

    Public Class CellRange
        Private ReadOnly m_Grid As C1FlexGrid
        Private ReadOnly m_r1, m_c1, m_r2, m_c2 As Integer

        Friend Sub New(ByVal a_grid As C1FlexGrid, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            m_Grid = a_grid
            m_r1 = r1 : m_c1 = c1 : m_r2 = r2 : m_c2 = c2
        End Sub

        Public Property Style() As CellStyle
            Get
                Return m_Grid.GetCellStyle(m_r1, m_c1)
            End Get
            Set(ByVal a_style As CellStyle)
                For r As Integer = m_r1 To m_r2
                    For c As Integer = m_c1 To m_c2
                        m_Grid.SetCellStyle(r, c, a_style)
                    Next
                Next
            End Set
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly m_View As DataGridView

        Friend Sub New(ByVal a_view As DataGridView)
            m_View = a_view
        End Sub

        ''' <summary>Counts the caption row.</summary>
        Public Property Count() As Integer
            Get
                Return m_View.RowCount + 1
            End Get
            Set(ByVal a_value As Integer)
                m_View.RowCount = Math.Max(0, a_value - 1)
            End Set
        End Property

        ''' <summary>The height of the rows, the caption row's too.</summary>
        Public Property DefaultSize() As Integer
            Get
                Return m_View.RowTemplate.Height
            End Get
            Set(ByVal a_value As Integer)
                m_View.RowTemplate.Height = a_value
                m_View.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                m_View.ColumnHeadersHeight = a_value
            End Set
        End Property
    End Class

    Public Class Column
        Private ReadOnly m_Column As DataGridViewColumn

        Friend Sub New(ByVal a_column As DataGridViewColumn)
            m_Column = a_column
        End Sub

        Public Property Width() As Integer
            Get
                Return m_Column.Width
            End Get
            Set(ByVal a_value As Integer)
                m_Column.Width = Math.Max(a_value, m_Column.MinimumWidth)
            End Set
        End Property
    End Class

    Public Class ColumnCollection
        Private ReadOnly m_View As DataGridView

        Friend Sub New(ByVal a_view As DataGridView)
            m_View = a_view
        End Sub

        ''' <summary>
        ''' Count has no setter in this stub, so only ColumnInfo changes the number of columns; in
        ''' C1FlexGrid, Cols.Count can be set and adds or removes columns.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return m_View.ColumnCount
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal a_index As Integer) As Column
            Get
                Return New Column(m_View.Columns(a_index))
            End Get
        End Property
    End Class

    Public Class RowColEventArgs
        Inherits EventArgs

        Public Sub New(ByVal a_row As Integer, ByVal a_col As Integer)
            Row = a_row
            Col = a_col
        End Sub

        Public ReadOnly Property Row() As Integer
        Public ReadOnly Property Col() As Integer
    End Class

    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs

        Public Sub New(ByVal a_row As Integer, ByVal a_col As Integer)
            MyBase.New(a_row, a_col)
        End Sub

        Public Property Cancel() As Boolean
    End Class

    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Public Event AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        Public Event ValidateEdit(ByVal sender As Object, ByVal e As ValidateEditEventArgs)

        Private ReadOnly m_View As New DataGridView With {.Dock = DockStyle.Fill, .RowHeadersVisible = False, _
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False, _
            .EnableHeadersVisualStyles = False, .SelectionMode = DataGridViewSelectionMode.CellSelect}
        Private m_ColumnInfo As String = ""
        Private m_ExtendLastCol As Boolean

        Public Sub New()
            Rows = New RowCollection(m_View)
            Cols = New ColumnCollection(m_View)
            Styles = New CellStyleCollection
            Controls.Add(m_View)
            AddHandler m_View.CellClick, AddressOf View_CellClick
        End Sub

        Public ReadOnly Property Rows() As RowCollection
        Public ReadOnly Property Cols() As ColumnCollection
        Public ReadOnly Property Styles() As CellStyleCollection
        ''' <summary>
        ''' StyleInfo, AutoResize and BorderStyle only store their value in this stub; in
        ''' C1FlexGrid, StyleInfo defines the grid's styles, AutoResize adjusts column widths when
        ''' the grid is data-bound, and BorderStyle draws the control's border.
        ''' </summary>
        Public Property StyleInfo() As String
        Public Property AutoResize() As Boolean
        ''' <summary>
        ''' In this stub the property is write-only and acts on Never alone, copying the current
        ''' normal colors into the selection colors once; C1FlexGrid also offers Always and
        ''' WithFocus and lets the setting be read back.
        ''' </summary>
        Public WriteOnly Property HighLight() As HighLightEnum
            Set(ByVal a_value As HighLightEnum)
                If a_value = HighLightEnum.Never Then
                    m_View.DefaultCellStyle.SelectionBackColor = m_View.DefaultCellStyle.BackColor
                    m_View.DefaultCellStyle.SelectionForeColor = m_View.DefaultCellStyle.ForeColor
                End If
            End Set
        End Property
        Public Property BorderStyle() As Util.BaseControls.BorderStyleEnum

        Public Property AllowEditing() As Boolean = True

        Public Property ExtendLastCol() As Boolean
            Get
                Return m_ExtendLastCol
            End Get
            Set(ByVal a_value As Boolean)
                m_ExtendLastCol = a_value
                SetLastColumnFill()
            End Set
        End Property

        Public Property ScrollBars() As ScrollBars
            Get
                Return m_View.ScrollBars
            End Get
            Set(ByVal a_value As ScrollBars)
                m_View.ScrollBars = a_value
            End Set
        End Property

        ''' <summary>The vertical bar, where the rows are higher than the grid and it is allowed.</summary>
        Public ReadOnly Property ScrollBarsVisible() As ScrollBars
            Get
                ' This stub reports only the vertical bar and ignores column widths; C1FlexGrid
                ' also reports a visible horizontal bar.
                Dim height As Integer = m_View.ColumnHeadersHeight + m_View.RowCount * m_View.RowTemplate.Height
                If (m_View.ScrollBars And ScrollBars.Vertical) <> 0 AndAlso height > ClientSize.Height Then Return ScrollBars.Vertical
                Return ScrollBars.None
            End Get
        End Property

        ''' <summary>"count,0,0,0,0,90,Columns:0{Width:..;Caption:"..";AllowEditing:False;Style:"DataType:System.Boolean;.."}&lt;tab&gt;1{..}".</summary>
        Public Property ColumnInfo() As String
            Get
                Return m_ColumnInfo
            End Get
            Set(ByVal a_value As String)
                m_ColumnInfo = a_value
                m_View.Columns.Clear()
                Dim count As Integer = CInt(a_value.Split(","c)(0))
                For i As Integer = 0 To count - 1
                    Dim info As Match = Regex.Match(a_value, "(?:Columns:|\t)" & i & "\{(.*?)\}(?=\t|$)")
                    Dim text As String = If(info.Success, info.Groups(1).Value, "")
                    Dim column As DataGridViewColumn
                    If text.Contains("DataType:System.Boolean") Then
                        column = New DataGridViewCheckBoxColumn
                    Else
                        column = New DataGridViewTextBoxColumn
                    End If
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                    Dim width As Match = Regex.Match(text, "(?:^|;)Width:(\d+)")
                    If width.Success Then column.Width = CInt(width.Groups(1).Value)
                    Dim caption As Match = Regex.Match(text, "Caption:""(.*?)""")
                    If caption.Success Then column.HeaderText = caption.Groups(1).Value
                    ' The cells change only through a user's edit (View_CellClick); Tag: the column allows editing.
                    column.ReadOnly = True
                    column.Tag = Not text.Contains("AllowEditing:False")
                    m_View.Columns.Add(column)
                Next
                SetLastColumnFill()
            End Set
        End Property

        Private Sub SetLastColumnFill()
            If m_ExtendLastCol AndAlso m_View.ColumnCount > 0 Then
                m_View.Columns(m_View.ColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End If
        End Sub

        Private Function IsBooleanColumn(ByVal a_col As Integer) As Boolean
            Return TypeOf m_View.Columns(a_col) Is DataGridViewCheckBoxColumn
        End Function

        ''' <summary>Row 0 is the caption row; a Boolean column keeps Boolean values.</summary>
        Default Public Property Item(ByVal a_row As Integer, ByVal a_col As Integer) As Object
            Get
                If a_row = 0 Then Return m_View.Columns(a_col).HeaderText
                Return m_View.Rows(a_row - 1).Cells(a_col).Value
            End Get
            Set(ByVal a_value As Object)
                If a_row = 0 Then
                    m_View.Columns(a_col).HeaderText = CStr(a_value)
                ElseIf IsBooleanColumn(a_col) AndAlso a_value IsNot Nothing Then
                    m_View.Rows(a_row - 1).Cells(a_col).Value = CBool(a_value)
                Else
                    m_View.Rows(a_row - 1).Cells(a_col).Value = a_value
                End If
            End Set
        End Property

        Public Function GetCellRange(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer) As CellRange
            Return New CellRange(Me, r1, c1, r2, c2)
        End Function

        Private Function CellStyleOf(ByVal a_row As Integer, ByVal a_col As Integer) As DataGridViewCellStyle
            If a_row = 0 Then Return m_View.Columns(a_col).HeaderCell.Style
            Return m_View.Rows(a_row - 1).Cells(a_col).Style
        End Function

        Public Function GetCellStyle(ByVal a_row As Integer, ByVal a_col As Integer) As CellStyle
            Dim style As DataGridViewCellStyle = CellStyleOf(a_row, a_col)
            Dim align As TextAlignEnum = TextAlignEnum.LeftCenter
            If style.Alignment = DataGridViewContentAlignment.MiddleCenter Then align = TextAlignEnum.CenterCenter
            Return New CellStyle With {.TextAlign = align, .BackColor = style.BackColor}
        End Function

        Friend Sub SetCellStyle(ByVal a_row As Integer, ByVal a_col As Integer, ByVal a_style As CellStyle)
            Dim style As DataGridViewCellStyle = CellStyleOf(a_row, a_col)
            Select Case a_style.TextAlign
                Case TextAlignEnum.CenterCenter : style.Alignment = DataGridViewContentAlignment.MiddleCenter
                Case Else : style.Alignment = DataGridViewContentAlignment.MiddleLeft
            End Select
            style.BackColor = a_style.BackColor
        End Sub

        Public Overloads Sub [Select](ByVal a_row As Integer, ByVal a_col As Integer)
            If a_row = 0 Or a_row > m_View.RowCount Then
                m_View.ClearSelection()
            Else
                m_View.CurrentCell = m_View.Rows(a_row - 1).Cells(a_col)
            End If
        End Sub

        ''' <summary>
        ''' In this stub only a click on an editable check box cell counts as an edit, and text
        ''' cells cannot be edited at all; C1FlexGrid also raises ValidateEdit and AfterEdit for
        ''' edits made through its cell editors, text cells included.
        ''' </summary>
        Private Sub View_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse Not AllowEditing OrElse Not IsBooleanColumn(e.ColumnIndex) OrElse Not CBool(m_View.Columns(e.ColumnIndex).Tag) Then Return
            Dim args As New ValidateEditEventArgs(e.RowIndex + 1, e.ColumnIndex)
            RaiseEvent ValidateEdit(Me, args)
            If args.Cancel Then Return
            Dim cell As DataGridViewCell = m_View.Rows(e.RowIndex).Cells(e.ColumnIndex)
            cell.Value = Not CBool(cell.Value)
            RaiseEvent AfterEdit(Me, New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum
        FixedSingle
    End Enum
End Namespace
