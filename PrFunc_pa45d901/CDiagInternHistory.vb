' Shows a device's internal diagnosis history as two grids, one for the standard bit field and one
' for the extended bit field, and lets the user clear marked history bits or all of them. Each
' grid's rows come from a value table that maps bit numbers to dictionary names. The history
' values arrive as hex strings in the function arguments and are redrawn with set bits listed
' first. Every device action opens one connection and first reads the condensed status mode. It
' then continues step by step in the completion handler, driven by m_State and m_CommAction, until
' a final history read or an error closes the connection.
Imports MIDETRA.DTM.PrivateFunctions
Imports MIDETRA.DTM.DeviceDescriptions
Imports MIDETRA.DTM.ProtocolDescriptions
Imports MIDETRA.DTM.MetaData
Imports MIDETRA.DTM.CommunicationProtocol
Imports JALDETO.GUI
Imports JALDETO.GUI.Controls
Imports PrFunc_pa45d901.GeneralUse

Public Class CDiagInternHistory
    Inherits CJaldetoAuxPrivateGUIComm

#Region "private constants"
    ''' <summary>
    ''' Indexes into the function argument array; each one selects the argument that a step reads or
    ''' writes.
    ''' </summary>
    Private Const C_ServicePassword As Integer = 0
    Private Const C_DTM_AccessLevel As Integer = 1
    Private Const C_DiagStdTable As Integer = 2
    Private Const C_DiagStdHistory As Integer = 3
    Private Const C_DiagExtTable As Integer = 4
    Private Const C_DiagExtHistory As Integer = 5
    Private Const C_IdentNumberActive As Integer = 6
    Private Const C_CondensedStatusMode As Integer = 7
    Private Const C_DiagStdCondensedTable As Integer = 8
#End Region

    ' ++++++++++++++++++++++++++ public types +++++++++++++++++++++++++++
#Region "public types"
    ''' <summary>
    ''' Describes one history bit: BitStringPos is its single-bit mask, TableRow is the grid row
    ''' that currently shows it, DictionaryID is the translation key and BitName is the translated
    ''' text.
    ''' </summary>
    Public Structure T_BitInfo
        Public BitStringPos As Long
        Public TableRow As Integer
        Public DictionaryID As String
        Public BitName As String
    End Structure
#End Region

#Region "private types"
    ''' <summary>
    ''' Records which button started the current operation; the completion handler combines it with
    ''' m_CommAction to pick the next step.
    ''' </summary>
    Private Enum eStates
        NoAction
        ReadData_InProgress
        WriteData_InProgress
    End Enum
    ''' <summary>
    ''' Records which device step is pending, so the completion handler knows which transfer has
    ''' just finished.
    ''' </summary>
    Private Enum eCommTransAction
        NoAction
        ReadCondensedMode
        ReadDiagnosis
        WritePassword
        WriteResetMasks
    End Enum
#End Region

#Region "private vars"
    Private m_Diag() As T_BitInfo
    Private m_DiagExt() As T_BitInfo

    Private m_State As eStates
    Private m_CommAction As eCommTransAction
    ''' <summary>
    ''' Set by FlexGrid_AfterEdit when a grid has at least one row marked in column 2; these flags
    ''' gate the reset-marked button and are cleared when a reset is written.
    ''' </summary>
    Private m_StdBitForResetExists As Boolean
    Private m_ExtBitForResetExists As Boolean
    Private m_ResetAllBits As Boolean
    ''' <summary>
    ''' Makes OpenConnection refuse a second connection while one is in use.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean
#End Region

    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New(a_args, a_env)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call
        PrivateInit(a_args, a_env)
    End Sub
    ''' <summary>
    ''' Designer constructor: it runs no argument setup, so m_Diag and m_DiagExt stay Nothing.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call
    End Sub

    ' ################################################################################################
    ' ################################## public methods ##############################################
    ' ################################################################################################

    Public Overrides Function Close() As Boolean
        ' The connection is closed before Dispose so that a running operation does not leave it
        ' open.
        Call CloseConnection()
        Me.Dispose(True)
        Return MyBase.Close
    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)
            With Translator
                lblHeader.Text = "  " + .GetEntry("Diag_Intern_History_Header")
                btnUpdate.Text = .GetEntry("btn_Update")
                btnResetMarkedFlags.Text = .GetEntry("btn_ResetMarkedFlags")
                btnResetAllFlags.Text = .GetEntry("btn_ResetAllFlags")

                ' -------------- standard bit field --------------
                lblStdDiag.Text = .GetEntry("Diag_Standard")
                ' Row 0 is the header row of each grid; bit rows start at 1.
                FG_Std.Item(0, 0) = .GetEntry("Diag_colName")
                FG_Std.Item(0, 1) = .GetEntry("Diag_colValue")
                ' Needs m_Diag and m_DiagExt filled by InitDiagnosisFlexGrid first. Each name goes
                ' to the row that shows its bit.
                For i As Integer = 0 To m_Diag.Length - 1
                    ' The translated name is stored so that UpdateFlexGrid_1 can write it again
                    ' after it reorders the rows.
                    m_Diag(i).BitName = .GetEntry(m_Diag(i).DictionaryID)
                    FG_Std.Item(m_Diag(i).TableRow, 0) = m_Diag(i).BitName
                Next

                ' -------------- extended bit field --------------
                lblDiagExt.Text = .GetEntry("Diag_Extension")
                FG_Ext.Item(0, 0) = .GetEntry("Diag_colName")
                FG_Ext.Item(0, 1) = .GetEntry("Diag_colValue")
                For i As Integer = 0 To m_DiagExt.Length - 1
                    m_DiagExt(i).BitName = .GetEntry(m_DiagExt(i).DictionaryID)
                    FG_Ext.Item(m_DiagExt(i).TableRow, 0) = m_DiagExt(i).BitName
                Next
            End With
        Catch ex As Exception
            ' Errors are shown to the user and not passed to the caller.
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod(), ex, Me.AppEnvironment)
        End Try
    End Sub


#Region "general"
    Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        ' color settings.....
        Me.BackColor = CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        Me.btnUpdate.BackColor = System.Drawing.Color.Transparent
        Me.btnResetMarkedFlags.BackColor = System.Drawing.Color.Transparent
        Me.btnResetAllFlags.BackColor = System.Drawing.Color.Transparent
        ' Buttons are set before the grids exist; with an empty ident communication item every
        ' button stays disabled.
        Call SetButtonState(Not (a_args(C_IdentNumberActive).CommunicationItem = ""))

        ' init flex grid
        Call InitStandardDiagnosisFlexGrid(a_env)
        ' Both grids must be filled before SetLanguage below, which walks m_Diag and m_DiagExt.
        Call InitDiagnosisFlexGrid(Me.FG_Ext, a_args(C_DiagExtTable).Value, Me.m_DiagExt, a_env)

        ' change some layout parameters
        Dim MyCellRange As C1.Win.C1FlexGrid.CellRange = Me.FG_Std.GetCellRange(0, 0, 0, Me.FG_Std.Cols.Count - 1)
        ' Centers the header row; the same style object is assigned to the header rows of both
        ' grids.
        Dim Style As C1.Win.C1FlexGrid.CellStyle = FG_Std.Styles.Add("Gray", FG_Std.GetCellStyle(0, 0))
        Style.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        MyCellRange.Style = Style
        ' second grid
        MyCellRange = Me.FG_Ext.GetCellRange(0, 0, 0, Me.FG_Ext.Cols.Count - 1)
        MyCellRange.Style = Style

        ' add a dictionary file for the translator 
        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")

        ' ..and set the language (will be done as well in SetLanguages)
        Call SetLanguage(a_env.Language)

        ' With a device link available, an update read starts at once, and the completion handler
        ' later redraws the grids with the device values.
        If Not (a_args(C_IdentNumberActive).CommunicationItem = "") Then
            Call btnUpdate_Click(btnUpdate, EventArgs.Empty)
        Else
            Me.m_State = eStates.NoAction
            Me.m_CommAction = eCommTransAction.NoAction
        End If

        ' Draws the grids from the history values currently held in the arguments.
        Call UpdateGUI()
    End Sub

    Private Sub InitStandardDiagnosisFlexGrid(ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim TableIndex As Integer = C_DiagStdTable
        ' The condensed table is used only when the ident argument is not 128 and the condensed
        ' status mode argument is 1.
        If Me.FunctionArguments(C_IdentNumberActive).IntValue <> CLibTypes.e_IdentNumSelector.IFC090_Mode And Me.FunctionArguments(C_CondensedStatusMode).IntValue = 1 Then
            TableIndex = C_DiagStdCondensedTable
        End If
        ' Rebuilding replaces m_Diag with a fresh array, so the bit names stay empty until
        ' SetLanguage runs again.
        Call InitDiagnosisFlexGrid(FG_Std, Me.FunctionArguments(TableIndex).Value, Me.m_Diag, a_env)
    End Sub

    ''' <summary>
    ''' Reads the table as Value/Name pairs and sizes the grid to one header row plus one row per
    ''' pair. Each pair's bit number becomes a mask, for example Value "3" gives BitStringPos = 1
    ''' &lt;&lt; 3 = 8, and every "$" is stripped from the name. An empty table gives a zero-length
    ''' array and a grid with only the header row.
    ''' </summary>
    Private Sub InitDiagnosisFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_TableName As String, ByRef a_Diag() As T_BitInfo, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim ValueList As String = CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        Dim DictList(,) As String = CUtils.ValueListToArray(ValueList)
        ' The array holds two strings per entry, so half its length is the entry count; an odd
        ' total is rounded down.
        Dim MaxEntries As Integer = DictList.Length \ 2
        ReDim a_Diag(MaxEntries - 1)

        a_fg.Rows.Count = MaxEntries + 1
        For i As Integer = 0 To MaxEntries - 1
            a_Diag(i).TableRow = i + 1
            a_Diag(i).DictionaryID = DictList(i, 1).Replace("$", "")
            ' Bit numbers must lie from 0 to 63, because VB uses only the low six bits of a Long
            ' shift count.
            a_Diag(i).BitStringPos = 1L << CInt(DictList(i, 0))
        Next
    End Sub

    ''' <summary>
    ''' Lists set bits first and clear bits after them, each group in table order, and writes each
    ''' bit's new row back into TableRow. The array elements change in place, so m_Diag or m_DiagExt
    ''' follows the new order and ExtractMaskFromFlexGrid finds the right rows. Example: with masks
    ''' 1, 2 and 4 and value "5", masks 1 and 4 land on rows 1 and 2 and mask 2 lands on row 3.
    ''' </summary>
    Private Sub UpdateFlexGrid_1(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_DiagInfo() As T_BitInfo, ByVal a_DiagValue As String)
        Dim MyValue As Long
        Dim DiagValue As Boolean
        Dim Mask As Long
        Dim RowCount As Integer

        MyValue = CUtils.GetLongFromHex(a_DiagValue, False)

        ' set all bits to INACTIVE
        For Each BitInfo As T_BitInfo In a_DiagInfo
            BitInfo.TableRow = Nothing
        Next
        ' add the active entries in the respective flex grid
        RowCount = 1
        For i As Integer = 0 To a_DiagInfo.Length - 1
            Mask = a_DiagInfo(i).BitStringPos
            ' A bit counts as set when the value shares any bit with its mask; column 1 receives
            ' this Boolean.
            DiagValue = Not ((MyValue And Mask) = 0)
            If DiagValue Then
                ' active bit
                a_DiagInfo(i).TableRow = RowCount
                a_FG.Item(RowCount, 0) = a_DiagInfo(i).BitName
                a_FG.Item(RowCount, 1) = DiagValue
                RowCount += 1
            End If
        Next
        ' add the inactive entries in the respective flex grid
        For i As Integer = 0 To a_DiagInfo.Length - 1
            Mask = a_DiagInfo(i).BitStringPos
            DiagValue = Not ((MyValue And Mask) = 0)
            If Not (DiagValue) Then
                ' inactive bit
                a_DiagInfo(i).TableRow = RowCount
                a_FG.Item(RowCount, 0) = a_DiagInfo(i).BitName
                a_FG.Item(RowCount, 1) = DiagValue
                RowCount += 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Keeps table order and writes the masked value itself, not a Boolean, into column 1; with
    ''' value "5" and mask 4 the cell gets 4.
    ''' </summary>
    Private Sub UpdateFlexGrid_2(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_DiagInfo() As T_BitInfo, ByVal a_DiagValue As String)
        Dim MyValue As Long
        Dim Mask As Long
        MyValue = CUtils.GetLongFromHex(a_DiagValue, False)
        ' add the active entries in the respective flex grid
        For i As Integer = 0 To a_DiagInfo.Length - 1
            a_DiagInfo(i).TableRow = i + 1
            Mask = a_DiagInfo(i).BitStringPos
            a_FG.Item(i + 1, 0) = a_DiagInfo(i).BitName
            a_FG.Item(i + 1, 1) = MyValue And Mask
        Next
    End Sub

    Private Sub UpdateGUI()
        ' update the first flex grid with the standard masks
        Call UpdateFlexGrid_1(Me.FG_Std, Me.m_Diag, Me.FunctionArguments(C_DiagStdHistory).Value)
        ' update the last  flex grid with the standard masks
        Call UpdateFlexGrid_1(Me.FG_Ext, Me.m_DiagExt, Me.FunctionArguments(C_DiagExtHistory).Value)
    End Sub

    ''' <summary>
    ''' Builds a write mask of a_Len hex digits that starts with every bit set. It clears each bit
    ''' whose row is both shown as set (column 1) and marked (column 2). Example: with a_Len 8 and
    ''' only mask 4 marked on a set bit, the result is FFFFFFFB. a_Len must not exceed the 12 digits
    ''' of the source string.
    ''' </summary>
    Private Function ExtractMaskFromFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_Diag() As T_BitInfo, ByVal a_Len As Integer) As String
        Dim MySource As Long

        MySource = CUtils.GetLongFromHex("FFFFFFFFFFFF".Substring(0, a_Len), False)
        For i As Integer = 0 To a_Diag.Length - 1
            ' TableRow must match the current grid order, which UpdateFlexGrid_1 maintains.
            If CBool(a_fg.Item(a_Diag(i).TableRow, 1)) AndAlso CBool(a_fg.Item(a_Diag(i).TableRow, 2)) Then
                ' bit shall be reset
                MySource = MySource And Not a_Diag(i).BitStringPos
            End If
        Next
        Return CUtils.GetHexFromLong(MySource, a_Len, False)
    End Function

    ''' <summary>
    ''' With a_ena False every button is disabled. Otherwise Update needs a non-empty ident
    ''' communication item, reset-all also needs access level 1 or higher, and reset-marked also
    ''' needs a marked bit in either grid. All three also require that no operation is running.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)
        Dim EnaReset As Boolean = False
        Dim EnaResetMarked As Boolean = False
        Dim EnaAutoClock As Boolean = False
        If a_ena Then
            EnaReset = Not (Me.FunctionArguments(C_IdentNumberActive).CommunicationItem = "")
            If Me.FunctionArguments(C_DTM_AccessLevel).IntValue >= 1 Then
                ' medium or high access level
                EnaAutoClock = EnaReset
                EnaResetMarked = EnaReset And (Me.m_StdBitForResetExists Or Me.m_ExtBitForResetExists)
            End If
        End If

        ' enable / disable 
        Me.btnUpdate.Enabled = EnaReset And Me.m_State = eStates.NoAction
        Me.btnResetMarkedFlags.Enabled = EnaResetMarked And Me.m_State = eStates.NoAction
        Me.btnResetAllFlags.Enabled = EnaAutoClock And Me.m_State = eStates.NoAction
    End Sub
#End Region

#Region "communication with device"
    ''' <summary>
    ''' Returns False without a new attempt while a connection is already open, so a second click
    ''' during an operation starts nothing; with no ICommunication it also returns False.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        If Me.m_IsConnectionOpened Then
            Return False
        End If
        If Not IsNothing(Me.ICommunication) Then
            Me.m_IsConnectionOpened = Me.ICommunication.openConnection(a_type)
        End If
        Return Me.m_IsConnectionOpened
    End Function

    ''' <summary>
    ''' The flag is cleared even when ICommunication is Nothing, so a later OpenConnection can try
    ''' again.
    ''' </summary>
    Private Sub CloseConnection()
        If Me.m_IsConnectionOpened Then
            If Not IsNothing(Me.ICommunication) Then
                Me.ICommunication.closeConnection()
            End If
            Me.m_IsConnectionOpened = False
        End If
    End Sub

    Private Sub ReadCondensedMode()
        Dim MyFuncArguments(1) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        MyFuncArguments(0) = Me.FunctionArguments(C_IdentNumberActive)
        MyFuncArguments(1) = Me.FunctionArguments(C_CondensedStatusMode)

        ' The completion handler picks the next step from m_CommAction, so it is set before the
        ' transfer starts; the other steps follow the same order.
        m_CommAction = eCommTransAction.ReadCondensedMode
        Call ReadFromDevice(MyFuncArguments)
    End Sub

    Private Sub ReadDiagnosisHistory()
        Dim MyFuncArguments(1) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        MyFuncArguments(0) = Me.FunctionArguments(C_DiagStdHistory)
        MyFuncArguments(1) = Me.FunctionArguments(C_DiagExtHistory)

        m_CommAction = eCommTransAction.ReadDiagnosis
        Call ReadFromDevice(MyFuncArguments)
    End Sub

    Private Sub WritePassword()
        m_CommAction = eCommTransAction.WritePassword
        Call WriteToDevice(Me.FunctionArguments(C_ServicePassword))
    End Sub

    Private Sub ResetDiagnosisHistory()
        Dim MyMaskStd As String
        Dim MyMaskExt As String
        Dim MyFuncArguments(1) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        ' The marked flags are cleared here, so reset-marked stays disabled until another edit
        ' sets them again.
        Me.m_StdBitForResetExists = False
        Me.m_ExtBitForResetExists = False

        ' A zero position means that history bit is to be cleared, so all-zero masks clear every
        ' bit; the widths match the 8 and 12 digits used for the marked case.
        If Me.m_ResetAllBits Then
            ' reset all bits
            MyMaskStd = "00000000"
            MyMaskExt = "000000000000"
        Else
            ' reset only the marked ones
            MyMaskStd = Me.ExtractMaskFromFlexGrid(Me.FG_Std, Me.m_Diag, 8)
            MyMaskExt = Me.ExtractMaskFromFlexGrid(Me.FG_Ext, Me.m_DiagExt, 12)
        End If

        ' The masks overwrite the history arguments; the grids are redrawn only after the
        ' following history read replaces these values.
        Me.FunctionArguments(C_DiagStdHistory).Value = MyMaskStd
        Me.FunctionArguments(C_DiagExtHistory).Value = MyMaskExt

        MyFuncArguments(0) = Me.FunctionArguments(C_DiagStdHistory)
        MyFuncArguments(1) = Me.FunctionArguments(C_DiagExtHistory)

        m_CommAction = eCommTransAction.WriteResetMasks
        Call WriteToDevice(MyFuncArguments)
    End Sub

#End Region

#Region "eventhandler"

    Private Sub FlexGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG_Std.Resize, FG_Ext.Resize
        ' resize the column with according to the flex grid edit.
        Dim MyFG As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        With MyFG
            ' Column 0 takes all but 100 pixels; narrower grids keep their widths, so the width
            ' never goes negative.
            If .Width > 100 Then .Cols(0).Width = .Width - 100
        End With
    End Sub
    Private Sub FlexGrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FG_Std.AfterEdit, FG_Ext.AfterEdit
        Dim MyFG As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        Dim BitFound As Boolean

        ' inhibit that a bit can be set, only for medium and high access level 
        With MyFG
            ' Column 2 holds the reset marks. With access level 1 or higher, a mark on a bit that
            ' is not set is undone; below that level every mark is undone and the user is asked
            ' for the service password.
            If e.Col = 2 Then
                If Me.FunctionArguments(C_DTM_AccessLevel).IntValue >= 1 Then
                    ' medium or high access level
                    If Not CBool(.Item(e.Row, 1)) Then
                        .Item(e.Row, e.Col) = False
                    End If
                Else
                    ' not allowed -> reset the action and return
                    .Item(e.Row, e.Col) = False
                    CUtils.FrameMessage(Me.AppEnvironment, "$msg_EnterServicePassword", "$cpt_IFC100FlowDTM", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                End If
            End If
        End With

        ' check, if a bit has been marked
        BitFound = False
        With MyFG
            ' Row 0 is the header, so the scan starts at row 1 and stops at the first mark.
            For i As Integer = 1 To .Rows.Count - 1
                If CBool(.Item(i, 2)) Then
                    BitFound = True
                    Exit For
                End If
            Next
        End With
        ' enable the reset button, if a bit has been found
        If MyFG.Name = "FG_Std" Then
            Me.m_StdBitForResetExists = BitFound
        Else
            Me.m_ExtBitForResetExists = BitFound
        End If
        Call SetButtonState(True)
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' Each button opens the connection and starts with the condensed mode read; m_State alone
        ' tells the handler whether a read or a reset follows. If opening fails, nothing changes.
        If OpenConnection(TValidateType.vTypeOperation) Then
            m_State = eStates.ReadData_InProgress
            Call SetButtonState(False)
            Call ReadCondensedMode()
        End If
    End Sub

    Private Sub btnResetMarkedFlags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetMarkedFlags.Click
        If OpenConnection(TValidateType.vTypeOperation) Then
            ' Chooses between marked masks and all-zero masks in ResetDiagnosisHistory.
            Me.m_ResetAllBits = False
            m_State = eStates.WriteData_InProgress
            Call SetButtonState(False)
            Call ReadCondensedMode()
        End If
    End Sub

    Private Sub btnResetAllFlags_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetAllFlags.Click
        If OpenConnection(TValidateType.vTypeOperation) Then
            Me.m_ResetAllBits = True
            m_State = eStates.WriteData_InProgress
            Call SetButtonState(False)
            Call ReadCondensedMode()
        End If
    End Sub


    ''' <summary>
    ''' Update runs ReadCondensedMode, then ReadDiagnosis, then closes. Reset runs
    ''' ReadCondensedMode, then WritePassword, then WriteResetMasks, then ReadDiagnosis, then
    ''' closes. The connection stays open between the steps.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles Me.CommTransactionsFinished
        Select Case m_CommAction
            Case eCommTransAction.ReadCondensedMode
                ' update the standard diagnosis flex grid
                Call InitStandardDiagnosisFlexGrid(Me.AppEnvironment)
                Call SetLanguage(Me.AppEnvironment.Language)
                'again... is necessary, because the standard grid has been initialized (grid values are gone)
                Call UpdateGUI()
                Select Case m_State
                    Case eStates.ReadData_InProgress
                        Call ReadDiagnosisHistory()
                    Case eStates.WriteData_InProgress
                        Call WritePassword()
                End Select
                ' do not release the lock -> it's again necessary in the next step

            Case eCommTransAction.ReadDiagnosis
                ' close connection
                Call CloseConnection()
                ' This is the last step of both sequences: resetting state and action re-enables
                ' the buttons and makes later completions a no-op.
                m_CommAction = eCommTransAction.NoAction
                m_State = eStates.NoAction
                Call SetButtonState(True)
                Call UpdateGUI()

            Case eCommTransAction.WritePassword
                m_CommAction = eCommTransAction.WriteResetMasks
                Call ResetDiagnosisHistory()

            Case eCommTransAction.WriteResetMasks
                ' Switching to the read state makes a reset end like an update, with the closing
                ' history read.
                m_State = eStates.ReadData_InProgress
                Call ReadDiagnosisHistory()

            ' A completion with no pending step is ignored.
            Case eCommTransAction.NoAction
        End Select
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles Me.CommTransactionsFinishedWithError
        ' Errors outside an operation are ignored; otherwise the whole sequence is dropped, not
        ' retried.
        If m_State <> eStates.NoAction Then
            'an error in the communcation
            ' close the connection
            Call CloseConnection()
            ' release all locks
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
            Call SetButtonState(True)
        End If
    End Sub

    Private Sub DataToExternalControlUpdated() Handles Me.UpdateDataToExternalControlFinished
        ' also if there was no communication
        Call SetButtonState(True)
    End Sub
#End Region

    ''' <summary>
    ''' Does nothing; setup runs from the argument constructor through PrivateInit.
    ''' </summary>
    Private Sub CDiagInternHistory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
