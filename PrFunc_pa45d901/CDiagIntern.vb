' Shows two tables of diagnosis flags, a standard one and an extension one, where each row is one
' named bit of a hex device value. At start the bit lists are built from value lists named by the
' function arguments, the names are translated, and the grids are filled from the current argument
' values. Device reads run as a chain driven by m_State: a first read in ReadCondensedMode
' rebuilds the standard list and is followed by ReadDiagnosis reads, which repeat while cyclic
' update is checked. Results arrive through the base class transaction events, and an error, an
' uncheck or closing ends the chain and closes the connection.
Partial Public Class CDiagIntern
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    ''' <summary>
    ''' Step of the read chain; the success handler branches on it, and NoAction means no read is
    ''' pending.
    ''' </summary>
    Private Enum eStates As Integer
        NoAction
        ReadCondensedMode
        ReadDiagnosis
    End Enum

#Region "Constants"
    ''' <summary>
    ''' Indexes into FunctionArguments: the even ones hold the name of a value list of bits, the odd
    ''' ones hold the hex diagnosis value shown for that list.
    ''' </summary>
    Private Const C_DiagStdTable As Integer = 0
    Private Const C_DiagStd As Integer = 1
    Private Const C_DiagExtTable As Integer = 2
    Private Const C_DiagExt As Integer = 3

#End Region
#Region "Functions"

#Region "CDiagIntern"

#Region "Public Fields"

    ''' <summary>
    ''' One flag: BitStringPos is a mask with only the flag's bit set, TableRow is the grid row
    ''' showing it, DictionaryID is its translation key and BitName is its translated text.
    ''' </summary>
    Public Structure T_BitInfo
        Public BitStringPos As Long
        Public TableRow As Integer
        Public DictionaryID As String
        Public BitName As String
    End Structure
#End Region

#Region "Private Fields"

    ''' <summary>
    ''' Flags of FG_Std, replaced whole by InitDiagnosisFlexGrid; Nothing until that has run.
    ''' </summary>
    Private m_Diag() As T_BitInfo

    Private m_DiagExt() As T_BitInfo

    ''' <summary>
    ''' Set only by a successful OpenConnection and cleared by CloseConnection, so closing is
    ''' skipped when nothing was opened.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean
    Private m_State As eStates

#End Region

#End Region

#End Region


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' PrivateInit must follow InitializeComponent, since it sets up the grids and checkbox that
    ''' call creates.
    ''' </summary>
    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New(a_args, a_env)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        PrivateInit(a_args, a_env)
    End Sub

    'wird von Windows Form-Designer benötigt
    Public Sub New()
        ' PrivateInit is not called here, so the flag arrays stay Nothing.
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

#Region "Overrided Functions"

    ''' <summary>
    ''' Function to close the Gui
    ''' </summary>
    ''' <returns>True if close is allowed, false if not</returns>
    ''' <remarks></remarks>
    Public Overrides Function Close() As Boolean
        ' Unchecking first raises CheckedChanged, which then only refreshes the grids, and makes a
        ' read that finishes later close the connection instead of starting another.
        If cbxCyclicUpdate.Checked Then
            cbxCyclicUpdate.Checked = False
        End If

        CloseConnection()

        Dispose(True)


        Return MyBase.Close()
    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try

            MyBase.SetLanguage(a_lng)
            With Me.Translator
                Me.lblHeader.Text = "  " & .GetEntry("Diag_Intern_Header")
                Me.cbxCyclicUpdate.Text = .GetEntry("cbx_CyclicUpdate")

                ' Diag Registers
                lblStdDiag.Text = .GetEntry("Diag_Standard")
                ' Row 0 of each grid is the header row, so its two cells get the column titles.
                FG_Std.Item(0, 0) = .GetEntry("Diag_colName")
                FG_Std.Item(0, 1) = .GetEntry("Diag_colValue")

                ' Each name goes to the row that shows its flag. The bit arrays must already be
                ' built.
                For i As Integer = 0 To m_Diag.Length - 1
                    m_Diag(i).BitName = .GetEntry(m_Diag(i).DictionaryID)
                    ' TableRow is where UpdateFlexGrid_1 last put the flag, so after a sort the
                    ' name lands in the row that now shows that flag.
                    FG_Std.Item(m_Diag(i).TableRow, 0) = m_Diag(i).BitName
                Next

                Me.lblDiagExt.Text = .GetEntry("Diag_Extension")
                Me.FG_Ext.Item(0, 0) = .GetEntry("Diag_colName")
                Me.FG_Ext.Item(0, 1) = .GetEntry("Diag_colValue")

                For i As Integer = 0 To m_DiagExt.Length - 1
                    m_DiagExt(i).BitName = .GetEntry(m_DiagExt(i).DictionaryID)
                    FG_Ext.Item(m_DiagExt(i).TableRow, 0) = m_DiagExt(i).BitName
                Next
            End With
        Catch ex As Exception
            ' A failure, such as flag arrays that are still Nothing, is shown to the user instead
            ' of being thrown.
            GeneralUse.CUtils.ShowException(System.Reflection.MethodInfo.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub
#End Region

#Region "Private Functions"
    Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        cbxCyclicUpdate.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND

        ' Reading is offered only when the standard value argument has a communication item; index
        ' 1 is C_DiagStd.
        Me.cbxCyclicUpdate.Enabled = Me.FunctionArguments(1).CommunicationItem <> ""

        ' Add Dicbionary
        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")

        ' Grids must be built before SetLanguage, which fills BitName, and SetLanguage must run
        ' before UpdateGUI, which writes BitName into the rows.
        InitStandardDiagnosisFlexGrid(a_env)
        InitDiagnosisFlexGrid(FG_Ext, a_args(C_DiagExtTable).Value, m_DiagExt, a_env)

        Dim l_cellRange As C1.Win.C1FlexGrid.CellRange
        l_cellRange = FG_Std.GetCellRange(0, 0, 0, FG_Std.Cols.Count - 1)
        ' A copy of the header cell style is centered and applied to row 0 of both grids.
        Dim style As C1.Win.C1FlexGrid.CellStyle = FG_Std.Styles.Add("Gray", FG_Std.GetCellStyle(0, 0))
        style.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        l_cellRange.Style = style

        l_cellRange = FG_Ext.GetCellRange(0, 0, 0, FG_Ext.Cols.Count - 1)
        l_cellRange.Style = style


        ' Set header language
        Me.SetLanguage(a_env.Language)
        UpdateGUI()
        ' With reading enabled a first read starts at once; otherwise the form stays idle and
        ' shows the argument values.
        If cbxCyclicUpdate.Enabled Then
            ReadInternalDiag()
        Else
            m_State = eStates.NoAction
        End If

    End Sub

    ''' <summary>
    ''' Initializes the standard diagnosis flexgrid
    ''' </summary>
    ''' <param name="a_env">Application environment</param>
    ''' <remarks></remarks>
    Private Sub InitStandardDiagnosisFlexGrid(ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        InitDiagnosisFlexGrid(FG_Std, Me.FunctionArguments(C_DiagStdTable).Value, m_Diag, a_env)
    End Sub

    ''' <summary>
    ''' Initializes the diagnosis flexgrid
    ''' </summary>
    ''' <param name="a_FG">Flexgrid to initialize</param>
    ''' <param name="a_TableName">Table name need for BitString</param>
    ''' <param name="a_Diag"></param>
    ''' <param name="a_env">Application environment</param>
    ''' <remarks></remarks>
    Private Sub InitDiagnosisFlexGrid(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, _
        ByVal a_TableName As String, ByRef a_Diag As T_BitInfo(), _
        ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)

        ' The value list becomes a two-column array, with the bit number in column 0 and the name
        ' in column 1, so half the element count is the row count.
        Dim l_value As String = GeneralUse.CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        Dim l_values(,) As String = GeneralUse.CUtils.ValueListToArray(l_value)
        Dim l_count As Integer = l_values.Length \ 2
        ' ByRef lets the new array replace the caller's field; an empty list gives a zero-length
        ' array and a grid with only the header row.
        ReDim a_Diag(l_count - 1)

        'Set row size of diagnosis table
        a_FG.Rows.Count = l_count + 1
        'set register content
        For i As Integer = 0 To l_count - 1
            ' Row 0 is the header, so flags start at row 1, in list order.
            a_Diag(i).TableRow = i + 1
            ' The '$' signs are stripped to get the dictionary key.
            a_Diag(i).DictionaryID = l_values(i, 1).Replace("$", "")
            ' The bit number becomes a one-bit mask, for example "3" gives 1L << 3 = 8; Visual
            ' Basic masks the shift count of a Long to the range 0..63.
            a_Diag(i).BitStringPos = 1L << CInt(l_values(i, 0))
        Next
    End Sub

    ''' <summary>
    ''' Updates the flexgrid 1 content
    ''' </summary>
    ''' <param name="a_FG">Flexgrid to update</param>
    ''' <param name="a_DiagInfo">DiagBit info passed from diagnosis initialization</param>
    ''' <param name="a_DiagValue">Diag value read from the device</param>
    ''' <remarks></remarks>
    Private Sub UpdateFlexGrid_1(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, _
        ByVal a_DiagInfo() As T_BitInfo, ByVal a_DiagValue As String)
        Dim l_BitPos As Long
        Dim l_DiagActive As Boolean
        Dim l_row As Integer
        ' The hex text is read as a Long, and each flag is tested against it with And, where any
        ' nonzero result counts as True.
        Dim ldiagValue As Long = GeneralUse.CUtils.GetLongFromHex(a_DiagValue, False)

        'Clear Table row
        For Each l_info As T_BitInfo In a_DiagInfo
            l_info.TableRow = 0
        Next

        ' Two passes list the set flags first and the cleared flags after, each in list order, and
        ' store the new row in TableRow; with masks 1, 2, 4, 8 and value 0A (10), the rows become
        ' mask 2, mask 8, mask 1, mask 4.
        l_row = 1
        'set register content
        For i As Integer = 0 To a_DiagInfo.Length - 1
            l_BitPos = a_DiagInfo(i).BitStringPos
            l_DiagActive = ldiagValue And l_BitPos
            If l_DiagActive Then
                a_DiagInfo(i).TableRow = l_row
                a_FG(l_row, 0) = a_DiagInfo(i).BitName
                ' The value cell gets a Boolean.
                a_FG(l_row, 1) = l_DiagActive
                l_row += 1
            End If
        Next

        For i As Integer = 0 To a_DiagInfo.Length - 1
            l_BitPos = a_DiagInfo(i).BitStringPos
            l_DiagActive = ldiagValue And l_BitPos
            If Not l_DiagActive Then
                a_DiagInfo(i).TableRow = l_row
                a_FG(l_row, 0) = a_DiagInfo(i).BitName
                a_FG(l_row, 1) = l_DiagActive
                l_row += 1
            End If

        Next
    End Sub

    ''' <summary>
    ''' Updates the flexgrid 2 content
    ''' </summary>
    ''' <param name="a_FG">Flexgrid to update</param>
    ''' <param name="a_DiagInfo">DiagBit info passed from diagnosis initialization</param>
    ''' <param name="a_DiagValue">Diag value read from the device</param>
    ''' <remarks></remarks>
    Private Sub UpdateFlexGrid_2(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, _
            ByVal a_DiagInfo() As T_BitInfo, ByVal a_DiagValue As String)
        Dim l_BitPos As Long
        Dim l_DiagActive As Long

        ' Unlike UpdateFlexGrid_1, rows keep list order and the value cell gets the masked Long,
        ' so a set flag shows its mask (10 And 8 gives 8) rather than True.
        Dim ldiagvaluedouble As Long = GeneralUse.CUtils.GetLongFromHex(a_DiagValue, False)

        'set register content
        For i As Integer = 0 To a_DiagInfo.Length - 1
            l_BitPos = a_DiagInfo(i).BitStringPos
            l_DiagActive = ldiagvaluedouble And l_BitPos
            a_FG(i + 1, 0) = a_DiagInfo(i).BitName
            a_FG(i + 1, 1) = l_DiagActive

        Next
    End Sub

    ''' <summary>
    ''' Updates both grids the flexgrid content
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateGUI()
        ' Both grids are redrawn from the current values in the odd arguments.
        UpdateFlexGrid_1(FG_Std, m_Diag, Me.FunctionArguments(C_DiagStd).Value)
        UpdateFlexGrid_1(FG_Ext, m_DiagExt, Me.FunctionArguments(C_DiagExt).Value)
    End Sub

    Private Function OpenConnection(ByVal a_type As MIDETRA.DTM.PrivateFunctions.TValidateType) As Boolean
        ' A connection that is already open returns False, so False alone does not mean failure;
        ' without ICommunication the result also stays False.
        If m_IsConnectionOpened Then Return False

        'opens the connection to the device		
        If Not IsNothing(Me.ICommunication) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened
    End Function

    Private Sub CloseConnection()
        if m_IsConnectionOpened then
			'Closes the Communication with idevice
			if not IsNothing(ICommunication) then iCommunication.closeConnection()
			' The flag is cleared even when no ICommunication is present.
			m_IsConnectionOpened = false
		end if
    End Sub

    Private Sub ReadInternalDiag()
        Dim args(1) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument
        args(0) = Me.FunctionArguments(C_DiagStd)
        args(1) = Me.FunctionArguments(C_DiagExt)

        ' Both reads send the same two arguments; only the state differs, and it tells the success
        ' handler whether to rebuild the standard list first.
        m_State = eStates.ReadCondensedMode
        ReadFromDevice(args)
    End Sub

    Private Sub ReadDiagnosis()
        Dim args(1) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument
        args(0) = Me.FunctionArguments(C_DiagStd)
        args(1) = Me.FunctionArguments(C_DiagExt)

        m_State = eStates.ReadDiagnosis
        ReadFromDevice(args)
    End Sub

#End Region


    Private Sub FlexGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG_Std.Resize, FG_Ext.Resize
        Dim l_fg As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)

        With l_fg
            If (.Width > 100) Then
                ' The name column takes all but 100 pixels, which are left to the value column;
                ' grids 100 wide or narrower keep their column widths.
                .Cols(0).Width = .Width - 100
            End If
        End With
    End Sub

    Private Sub cbxCyclicUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCyclicUpdate.CheckedChanged
        If Me.cbxCyclicUpdate.Checked Then
            OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.read)
            ' A read still pending goes on into the cycle, so no second one is started beside it.
            If m_State = eStates.NoAction Then ReadInternalDiag()
        End If
        ' Runs on both check and uncheck, redrawing from the argument values.
        UpdateGUI()
    End Sub

    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        ' Completions that arrive in NoAction are ignored.
        Select Case m_State
            Case eStates.ReadCondensedMode
                ' Rebuilding replaces m_Diag with fresh entries whose BitName is empty, so
                ' SetLanguage must run before the grid is redrawn.
                InitStandardDiagnosisFlexGrid(Me.AppEnvironment)
                SetLanguage(Me.AppEnvironment.Language)
                ReadDiagnosis()
            Case eStates.ReadDiagnosis
                ' Unchecking cyclic update ends the chain here, when the next read completes.
                If cbxCyclicUpdate.Checked Then
                    ReadDiagnosis()
                Else
                    CloseConnection()
                    m_State = eStates.NoAction
                End If
                UpdateGUI()
        End Select
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        ' An error during a read ends both the chain and the cycle; outside a read it is ignored.
        If m_State <> eStates.NoAction Then
            m_State = eStates.NoAction
            CloseConnection()
            cbxCyclicUpdate.Checked = False
        End If
    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        ' Disabling the checkbox also unchecks it, which stops a running cycle after its current
        ' read.
        Me.cbxCyclicUpdate.Enabled = Me.FunctionArguments(C_DiagStd).CommunicationItem <> ""
        If Not cbxCyclicUpdate.Enabled Then
            cbxCyclicUpdate.Checked = False
        End If
    End Sub

End Class
