' Stand-in for the XML data set reader (IXRIRIO.TurboDataSet): reads a data model file with
' System.Data.DataSet.ReadXml and gives its tables by name, their cells as text.

Namespace IXRIRIO.TurboDataSet

    Public Class CTurboDataSet
        Private ReadOnly m_DataSet As New System.Data.DataSet

        Public Sub readXml(ByVal a_path As String)
            m_DataSet.ReadXml(a_path.Replace("\"c, "/"c))
        End Sub

        ''' <summary>Nothing when the file holds no such table.</summary>
        Public Function getTable(ByVal a_name As String) As CTurboDataTable
            If Not m_DataSet.Tables.Contains(a_name) Then Return Nothing
            Return New CTurboDataTable(m_DataSet.Tables(a_name))
        End Function
    End Class

    Public Class CTurboDataTable
        Private ReadOnly m_Table As System.Data.DataTable

        Friend Sub New(ByVal a_table As System.Data.DataTable)
            m_Table = a_table
        End Sub

        Public Function getRowCount() As Integer
            Return m_Table.Rows.Count
        End Function

        ''' <summary>An empty or missing cell gives "".</summary>
        Public Function getItem(ByVal a_column As String, ByVal a_row As Integer) As String
            If Not m_Table.Columns.Contains(a_column) Then Return ""
            Return m_Table.Rows(a_row)(a_column).ToString()
        End Function

        Public Function indexOfColumn(ByVal a_column As String) As Integer
            Return m_Table.Columns.IndexOf(a_column)
        End Function

        ''' <summary>The first row whose cell in that column is the key, or -1.</summary>
        Public Function findRowIndex(ByVal a_columnIndex As Integer, ByVal a_key As String) As Integer
            If a_columnIndex < 0 Then Return -1
            For i As Integer = 0 To m_Table.Rows.Count - 1
                If m_Table.Rows(i)(a_columnIndex).ToString() = a_key Then Return i
            Next
            Return -1
        End Function
    End Class

End Namespace
