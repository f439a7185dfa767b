' Stand-in for the conversion library (JALDETO.Conversion) and the device library's type codes
' (JALDETO.Devices.IFC100.LibTypes).

Imports MIDETRA.DTM.PrivateFunctions
Imports IXRIRIO.TurboDataSet

Namespace JALDETO.Conversion

    Public Class CUnitConversion

        ''' <summary>
        ''' args(0) names the unit table of the data model (columns Value, Factor, Offset: a value in
        ''' that unit times Factor plus Offset is the value in the base unit), args(1) holds the unit
        ''' to convert to, args(2) the unit that the values args(3..) are in. The values are
        ''' converted in place, and args(2) then holds args(1)'s unit. A unit that the table does not
        ''' hold leaves the values as they are.
        ''' </summary>
        Public Shared Sub DoUnitConversion(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
            Dim ds As New CTurboDataSet
            ds.readXml(a_env.AppPath & "\XMLData\DTMDataModel.xml")
            Dim table As CTurboDataTable = ds.getTable(a_args(0).Value)
            Dim fromRow As Integer = -1
            Dim toRow As Integer = -1
            If table IsNot Nothing Then
                fromRow = table.findRowIndex(table.indexOfColumn("Value"), a_args(2).Value)
                toRow = table.findRowIndex(table.indexOfColumn("Value"), a_args(1).Value)
            End If
            If fromRow >= 0 And toRow >= 0 Then
                For i As Integer = 3 To a_args.Length - 1
                    Dim baseValue As Double = a_args(i).DoubleValue * Number(table, "Factor", fromRow, 1) + Number(table, "Offset", fromRow, 0)
                    a_args(i).DoubleValue = (baseValue - Number(table, "Offset", toRow, 0)) / Number(table, "Factor", toRow, 1)
                Next
            End If
            a_args(2).Value = a_args(1).Value
        End Sub

        Private Shared Function Number(ByVal a_table As CTurboDataTable, ByVal a_column As String, ByVal a_row As Integer, ByVal a_default As Double) As Double
            Dim text As String = a_table.getItem(a_column, a_row)
            If text = "" Then Return a_default
            Return Double.Parse(text, Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace

Namespace JALDETO.Devices.IFC100.LibTypes

    ''' <summary>Codes of the cyclic process values.</summary>
    Public Enum eQV
        C_DA = 1
        C_DB = 2
        C_DC = 3
    End Enum

End Namespace
