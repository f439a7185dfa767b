' Shows a device's standard and extended diagnosis flags in two grids, one row per bit, each row a
' translated name and a true/false value. The row layouts come from value tables named in the
' function arguments, which are indexed by the constants below, and the flag values come from hex
' strings held in other arguments. When the standard diagnosis argument has a communication item,
' the control first reads the ident number and condensed-mode arguments and rebuilds the standard
' grid for that mode. It then reads the diagnosis values, and the transactions-finished handler
' repeats that read while cyclic update is checked, with m_State telling each completion which
' phase ended. Every refresh reorders the rows so that set flags are listed first.
Option Explicit On
Option Strict On

Imports JALDETO.GUI
Imports PrFunc_pa45d901.GeneralUse.CUtils
Imports C1.Win.C1FlexGrid
Imports MIDETRA.DTM.PrivateFunctions

Public Class CDiagnosis
    Inherits CJaldetoAuxPrivateGUIComm

    ''' <summary>
    ''' One grid row's flag: BitStringPos holds a single-bit mask rather than a bit number, TableRow
    ''' is the row currently showing the flag, and BitName is the translated text for DictionaryID.
    ''' </summary>
    Public Structure T_BitInfo
        Public BitStringPos As Long
        Public TableRow As Integer
        Public DictionaryID As String
        Public BitName As String
    End Structure

    ''' <summary>
    ''' Phase of the device read chain, checked when a transaction finishes; NoAction means no read
    ''' is pending.
    ''' </summary>
    Private Enum eStates
        NoAction = 0
        ReadCondensedMode = 1
        ReadDiagnosis = 2
    End Enum

    'Must be the same order as in FunctionArguments of public functions which are able to read diagnosis
    Private Const C_DiagStdTable As Integer = 0
    Private Const C_DiagStd As Integer = 1
    Private Const C_DiagStdMask As Integer = 2
    Private Const C_DiagExtTable As Integer = 3
    Private Const C_DiagExt As Integer = 4
    Private Const C_DiagExtMask As Integer = 5
    Private Const C_IdentNumberActive As Integer = 6
    Private Const C_CondensedStatusMode As Integer = 7 'Flag indicating the normal status mode: 00=Condensed status mode 01=Extended status mode
    Private Const C_DiagStdCondensedTable As Integer = 8

    ''' <summary>
    ''' Rebuilt by InitDiagnosisFlexGrid, so any TableRow or BitName values set earlier are lost
    ''' until SetLanguage and UpdateGUI run again.
    ''' </summary>
    Private m_Diag() As T_BitInfo
    Private m_DiagExt() As T_BitInfo
    ''' <summary>
    ''' Keeps opens and closes paired, so a second close or a redundant open does nothing.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean
    Private m_State As eStates


    ''' <summary>
    ''' The controls must exist before PrivateInit, which colours, sizes and fills them.
    ''' </summary>
    Public Sub New(ByVal a_args As MIDETRA.DTM.PrivateFunctions.IFunctionArgument(), _
                   ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New(a_args, a_env)
        InitializeComponent()
        PrivateInit(a_args, a_env)

    End Sub

    ''' <summary>
    ''' Constructor is called before the functionality is ignited.
    ''' </summary>
    ''' 
    ''' <remarks></remarks>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Function will be called when the object is deleted/closed. Use it to de-initialize things.
    ''' </summary>
    ''' 
    ''' <remarks></remarks>
    Public Overrides Function Close() As Boolean
        ' Unchecking first stops the success handler from starting another cyclic read.
        If cbxCyclicUpdate.Checked Then
            cbxCyclicUpdate.Checked = False 'trigger event to stop comm task
        End If
        CloseConnection()
        Dispose(True)
        Return MyBase.Close()
    End Function

    ''' <summary>
    ''' will be called when the language was changed by the user and a translation shall be ensured
    ''' </summary>
    ''' <param name="a_lng"></param>
    ''' 
    ''' <remarks></remarks>
    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            Dim i As Integer
            MyBase.SetLanguage(a_lng)
            With Me.Translator
                lblHeader.Text = "  " & .GetEntry("Diag_Header")
                cbxCyclicUpdate.Text = .GetEntry("cbx_CyclicUpdate")


                lblStdDiag.Text = .GetEntry("Diag_Standard")
                FG_Std.Item(0, 0) = .GetEntry("Diag_colName")
                FG_Std.Item(0, 1) = .GetEntry("Diag_colValue")

                'Diag Info
                For i = 0 To m_Diag.Length - 1
                    ' Names are kept in the array because UpdateFlexGrid_1 rewrites them whenever
                    ' the rows are reordered.
                    m_Diag(i).BitName = .GetEntry(m_Diag(i).DictionaryID)
                    ' Each name goes to the row that shows its flag.
                    FG_Std.Item(m_Diag(i).TableRow, 0) = m_Diag(i).BitName
                Next

                lblDiagExt.Text = .GetEntry("Diag_Extension")
                FG_Ext.Item(0, 0) = .GetEntry("Diag_colName")
                FG_Ext.Item(0, 1) = .GetEntry("Diag_colValue")

                'Diag Info
                For i = 0 To m_DiagExt.Length - 1
                    m_DiagExt(i).BitName = .GetEntry(m_DiagExt(i).DictionaryID)
                    FG_Ext.Item(m_DiagExt(i).TableRow, 0) = m_DiagExt(i).BitName
                Next
            End With

        Catch e As Exception
            ShowException(System.Reflection.MethodInfo.GetCurrentMethod, e, Me.AppEnvironment)
        End Try
    End Sub

    Private Sub PrivateInit(ByVal a_args As MIDETRA.DTM.PrivateFunctions.IFunctionArgument(), _
                            ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim cs As CellStyle
        Dim cr As CellRange

        Me.BackColor = CStyleGuideColors.COLOR_BACK_APP_AREA
        lblHeader.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        Label2.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        cbxCyclicUpdate.BackColor = CStyleGuideColors.COLOR_BACKGROUND

        ' Cyclic reading is offered only if the standard diagnosis argument is bound to a
        ' communication item.
        cbxCyclicUpdate.Enabled = (FunctionArguments(C_DiagStd).CommunicationItem <> "")

        Translator.AddDictionaryFile("PrFunc_pa45d901")
        Translator.AddDictionaryFile("DTMDataModel")

        'Diagnosis Flag 
        InitStandardDiagnosisFlexGrid(a_env)
        'Ext
        InitDiagnosisFlexGrid(FG_Ext, a_args(C_DiagExtTable).Value, m_DiagExt, a_env)

        ' Add a set of styles to the grid
        cr = FG_Std.GetCellRange(0, 0, 0, FG_Std.Cols.Count - 1)
        ' The header style is copied from cell (0,0) of the standard grid and then shared with the
        ' extension grid's header row.
        cs = FG_Std.Styles.Add("Gray", FG_Std.GetCellStyle(0, 0))
        cs.TextAlign = TextAlignEnum.CenterCenter
        cr.Style = cs

        cr = FG_Ext.GetCellRange(0, 0, 0, FG_Ext.Cols.Count - 1)
        cr.Style = cs


        ' The grids must be built first, because translation writes each name to the row given by
        ' TableRow.
        SetLanguage(a_env.Language)

        UpdateGUI()

        ' Without a communication item, nothing is read and the grids show the values already held
        ' in the arguments.
        If cbxCyclicUpdate.Enabled Then
            ReadCondensedMode()
        Else
            m_State = eStates.NoAction
        End If

    End Sub

    ''' <summary>
    ''' The condensed table is chosen only when the condensed-mode argument is 1 and the ident
    ''' number is not IFC090_Mode; any other combination uses the normal standard table.
    ''' </summary>
    Private Sub InitStandardDiagnosisFlexGrid(ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim diagFlagTable As Integer
        '---------------------------------------------------------

        'Standard Status Mode
        If FunctionArguments(C_IdentNumberActive).IntValue <> CLibTypes.e_IdentNumSelector.IFC090_Mode And _
           FunctionArguments(C_CondensedStatusMode).IntValue = 1 Then
            'Condensed Std Diagnosis flag
            diagFlagTable = C_DiagStdCondensedTable
        Else
            'Std Diagnosis Value
            diagFlagTable = C_DiagStdTable
        End If


        InitDiagnosisFlexGrid(FG_Std, FunctionArguments(diagFlagTable).Value, m_Diag, a_env)

    End Sub

    ''' <summary>
    ''' The table is parsed as pairs of bit number and "$"-prefixed dictionary key. a_Diag is ByRef
    ''' because ReDim replaces the caller's array.
    ''' </summary>
    Private Sub InitDiagnosisFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, _
                                      ByVal a_TableName As String, _
                                      ByRef a_Diag() As T_BitInfo, _
                                      ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        'Fields: bitmask;$bitname
        Dim val As String
        Dim diagList(,) As String
        Dim count As Integer
        Dim i As Integer
        '---------------------------------------------------------

        'Fill value table 
        val = GetValueList(a_TableName, "Value", "Name", a_env)
        diagList = ValueListToArray(val)
        ' The parsed array has two columns, so half its element count is the number of flags.
        count = diagList.Length \ 2

        ' With no entries this gives an empty array, and the grid keeps only its header row.
        ReDim a_Diag(count - 1)

        ' One extra row for the header at row 0.
        a_fg.Rows.Count = count + 1

        For i = 0 To count - 1
            a_Diag(i).TableRow = i + 1
            'Cut of "$", Bestellbezeichnung 
            a_Diag(i).DictionaryID = diagList(i, 1).Replace("$", "")
            ' The bit number becomes a mask, for example "3" gives 1 << 3 = 8.
            a_Diag(i).BitStringPos = 1L << CInt(diagList(i, 0)) '2^diagList(i, 0)
        Next

    End Sub

    ''' <summary>
    ''' The hex value is decoded, and each entry's TableRow is rewritten in the caller's array,
    ''' since the array itself is shared. SetLanguage then puts later names on the rows the flags
    ''' now occupy.
    ''' </summary>
    Private Sub UpdateFlexGrid_1(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, _
                                   ByVal a_DiagInfo() As T_BitInfo, _
                                   ByVal a_DiagValue As String, _
                                   ByVal a_DiagMaskValue As String)
        Dim BitStringPos As Long
        Dim DiagVal As Long
        Dim dv As Boolean
        Dim i As Integer
        Dim row As Integer
        Dim di As T_BitInfo

        '-----------------------------------------------------

        'Hex 2 Value
        DiagVal = GetLongFromHex(a_DiagValue, False)

        For Each di In a_DiagInfo
            di.TableRow = 0
        Next

        'First, set all true diagnosis flags
        row = 1

        ' Set flags go first, from row 1. For example, with value "05" and entries for bits 0, 1
        ' and 2, bits 0 and 2 take rows 1 and 2.
        For i = 0 To a_DiagInfo.Length - 1
            BitStringPos = a_DiagInfo(i).BitStringPos

            If (DiagVal And BitStringPos) = 0 Then
                dv = False
            Else
                dv = True
                a_DiagInfo(i).TableRow = row
                a_FG.Item(row, 0) = a_DiagInfo(i).BitName
                a_FG.Item(row, 1) = dv
                row += 1

            End If
        Next

        ' The clear flags follow in table order, so in the same example bit 1 takes row 3.
        For i = 0 To a_DiagInfo.Length - 1
            BitStringPos = a_DiagInfo(i).BitStringPos

            If (DiagVal And BitStringPos) = 0 Then
                dv = False

                a_DiagInfo(i).TableRow = row
                a_FG.Item(row, 0) = a_DiagInfo(i).BitName
                a_FG.Item(row, 1) = dv
                row += 1

            End If
        Next

    End Sub

    Private Sub UpdateFlexGrid_2(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, _
                                  ByVal a_DiagInfo() As T_BitInfo, _
                                  ByVal a_DiagValue As String, _
                                  ByVal a_DiagMaskValue As String)
        Dim BitStringPos As Long
        Dim DiagVal As Long
        Dim i As Integer


        '-----------------------------------------------------

        'Hex 2 Value
        DiagVal = GetLongFromHex(a_DiagValue, False)

        For i = 0 To a_DiagInfo.Length - 1
            BitStringPos = a_DiagInfo(i).BitStringPos

            a_FG.Item(i + 1, 0) = a_DiagInfo(i).BitName
            a_FG.Item(i + 1, 1) = (DiagVal And BitStringPos)

        Next
    End Sub

    ''' <summary>
    ''' Values come from the arguments as they stand, so this shows whatever the last device read
    ''' stored.
    ''' </summary>
    Private Sub UpdateGUI()
        'Standard Status Mode
        UpdateFlexGrid_1(FG_Std, m_Diag, FunctionArguments(C_DiagStd).Value, FunctionArguments(C_DiagStdMask).Value)

        'Extended Status Mode
        UpdateFlexGrid_1(FG_Ext, m_DiagExt, FunctionArguments(C_DiagExt).Value, FunctionArguments(C_DiagExtMask).Value)

    End Sub

    ''' <summary>
    ''' It returns False when a connection is already open, so True means this call opened it.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As MIDETRA.DTM.PrivateFunctions.TValidateType) As Boolean
        If m_IsConnectionOpened Then
            Return False
        End If

        If Not IsNothing(Me.ICommunication) Then
            m_IsConnectionOpened = Me.ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened
    End Function

    ''' <summary>
    ''' It closes only a connection this class opened, then clears the flag even when no
    ''' communication object exists.
    ''' </summary>
    Private Sub CloseConnection()
        If Not m_IsConnectionOpened Then
            Exit Sub
        End If

        If Not IsNothing(Me.ICommunication) Then
            Me.ICommunication.closeConnection()
        End If

        m_IsConnectionOpened = False

    End Sub

    ''' <summary>
    ''' The state is set before the read so that the completion handler knows to rebuild the
    ''' standard grid.
    ''' </summary>
    Private Sub ReadCondensedMode()
        Dim a_args(1) As IFunctionArgument

        a_args(0) = Me.FunctionArguments(C_IdentNumberActive)
        a_args(1) = Me.FunctionArguments(C_CondensedStatusMode)

        m_State = eStates.ReadCondensedMode
        ReadFromDevice(a_args)

    End Sub

    Private Sub ReadDiagnosis()
        Dim a_args(1) As IFunctionArgument

        a_args(0) = Me.FunctionArguments(C_DiagStd)
        a_args(1) = Me.FunctionArguments(C_DiagExt)

        m_State = eStates.ReadDiagnosis
        ReadFromDevice(a_args)
    End Sub

#Region " Event handler"

    ''' <summary>
    ''' The name column fills the width minus 100, which leaves 100 for the value column. Grids 100
    ''' wide or narrower keep their column widths.
    ''' </summary>
    Private Sub FlexGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG_Std.Resize, FG_Ext.Resize
        Dim fg As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)

        With fg
            If .Width > 100 Then
                .Cols(0).Width = .Width - 100
            End If
        End With
    End Sub

    ''' <summary>
    ''' Unchecking only refreshes the display; the read in progress then ends the chain, because the
    ''' success handler sees the box unchecked.
    ''' </summary>
    Private Sub cbxCyclicUpdate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCyclicUpdate.CheckedChanged
        If cbxCyclicUpdate.Checked Then
            OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.tvOnline)
            ' Each start reads the mode again, so the table choice follows the device's
            ' current mode. A read still pending goes on into the cycle instead.
            If m_State = eStates.NoAction Then ReadCondensedMode()
        End If
        UpdateGUI()
    End Sub

    ''' <summary>
    ''' Each completed transaction advances the chain according to m_State.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        Select Case m_State
            Case eStates.ReadCondensedMode 'after condensed status mode can read out, determine current diagnosis flags and read them
                ' The standard grid is rebuilt for the mode just read, which gives m_Diag fresh
                ' entries without names.
                InitStandardDiagnosisFlexGrid(Me.AppEnvironment)
                'After initialization, because the key for condensed std diag
                SetLanguage(Me.AppEnvironment.Language)
                ReadDiagnosis()

            Case eStates.ReadDiagnosis 'Diagnostic flags values are read
                ' While cyclic update is on, each finished read starts the next, so the connection
                ' stays open.
                If cbxCyclicUpdate.Checked Then
                    ReadDiagnosis()
                Else
                    'Update once
                    CloseConnection()
                    m_State = eStates.NoAction
                End If
                UpdateGUI()
        End Select

    End Sub

    ''' <summary>
    ''' Only a pending read is cancelled, and errors arriving while idle are ignored. The state is
    ''' cleared before unchecking, so the checkbox handler sees no read pending.
    ''' </summary>
    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        If Not m_State = eStates.NoAction Then
            m_State = eStates.NoAction
            CloseConnection()
            cbxCyclicUpdate.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Availability of cyclic reading is re-checked after the arguments are updated. Unchecking a
    ''' disabled box ends any running cycle after its current read.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        cbxCyclicUpdate.Enabled = (FunctionArguments(C_DiagStd).CommunicationItem <> "")
        If Not cbxCyclicUpdate.Enabled Then
            cbxCyclicUpdate.Checked = False
        End If
    End Sub

#End Region

End Class
