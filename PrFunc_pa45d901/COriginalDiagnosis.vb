' Shows a device's standard and extension diagnosis flags in two grids, each row holding a flag's
' name, its current value and a filter checkbox taken from a mask, and lets a user with enough
' access write edited masks back. Grid rows come from value lists that map bit numbers to
' dictionary names, and hex strings from the function arguments are tested against each row's bit
' mask. Device traffic runs as a chain of asynchronous steps: m_State records the user's
' operation, m_CommAction records the pending step, and the CommTransactionsFinished handler
' starts the next step from them. An update reads the condensed-status mode once before the
' diagnosis values, while a mask write sends the service password, then the masks, then rereads
' the values.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region
#Region " Imports "

Imports JALDETO.GUI.Controls
Imports JALDETO.GUI
Imports PrFunc_pa45d901.GeneralUse

#End Region

#Region "Comments "

' using library:
'TurboDataSet
'MIDETRA.DTM.PrivateFunctions

#End Region

Public Class COriginalDiagnosis
    Inherits CJaldetoAuxPrivateGUIComm

#Region " Contants "

    ''' <summary>
    ''' Indexes into the function argument array passed to the constructor and read back through
    ''' FunctionArguments; each names the argument the code reads or writes at that position.
    ''' </summary>
    Private Const C_ServicePassword As Integer = 0
    Private Const C_DTM_AccessLevel As Integer = 1
    Private Const C_DiagStdTable As Integer = 2
    Private Const C_DiagExtTable As Integer = 3
    Private Const C_DiagStdOrg As Integer = 4
    Private Const C_DiagExtOrg As Integer = 5
    Private Const C_DiagStdMaskM As Integer = 6
    Private Const C_DiagExtMaskM As Integer = 7
    Private Const C_IdentNumberActive As Integer = 8
    Private Const C_CondensedStatusMode As Integer = 9
    Private Const C_DiagStdCondensedTable As Integer = 10

#End Region
#Region " Structures "

    ''' <summary>
    ''' Describes one diagnosis flag: BitStringPos is its single-bit mask, TableRow is the grid row
    ''' currently showing it, DictionaryID is the translator key and BitName is the translated text.
    ''' </summary>
    Structure T_BitInfo
        Public BitStringPos As Long
        Public TableRow As Integer
        Public DictionaryID As String
        Public BitName As String
    End Structure

#End Region
#Region " Local vars "

    ' Diagnose Variablen
    Dim m_Diag() As T_BitInfo
    Dim m_DiagExt() As T_BitInfo
    ''' <summary>
    ''' The user-level operation in progress; buttons stay disabled unless this is NoAction.
    ''' </summary>
    Private Enum eStates
        NoAction
        ReadData_InProgress
        WriteData_InProgress
    End Enum

    ''' <summary>
    ''' The device step whose completion is awaited; OperationWithDevice_Success picks the next step
    ''' from it.
    ''' </summary>
    Private Enum eCommTransAction
        NoAction
        ReadCondensedMode
        ReadDiagnosis
        WritePassword
        WriteMasks
    End Enum

    'zustandsvariable
    Dim m_State As eStates
    Dim m_CommAction As eCommTransAction
    Dim m_IsConnectionOpened As Boolean
    ''' <summary>
    ''' Set once the condensed-status mode has been read; until then an update reads it first and
    ''' the mask write button stays disabled. An error clears it so the next update reads it again.
    ''' </summary>
    Dim m_CondensedModeUploaded As Boolean = False

#End Region
#Region " Constructor "

    Public Sub New(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New(a_args, a_env)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        PrivateInit(a_args, a_env)

    End Sub
    ''' <summary>
    ''' Designer constructor: PrivateInit is not called, so the bit arrays stay unset and the grids
    ''' hold no diagnosis rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region
#Region " Close "

    ''' <summary>
    ''' The connection is closed before disposing so an open device session is not left behind.
    ''' </summary>
    Public Overrides Function Close() As Boolean

        CloseConnection()
        Dispose(True)
        Return MyBase.Close

    End Function

#End Region
#Region " SetLanguage "

    ''' <summary>
    ''' Needs the bit arrays built by InitDiagnosisFlexGrid; if they are unset, the Length access
    ''' throws and the exception is shown through CUtils.ShowException.
    ''' </summary>
    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)

            With Me.Translator()
                lblHeader.Text = "  " & .GetEntry("OriginalDiagnosis_Header")
                btnUpdate.Text = .GetEntry("btn_Update")
                btnWriteMasks.Text = .GetEntry("btn_WriteMasks")

                lblStdDiag.Text = .GetEntry("Diag_Standard")
                FG_Std(0, 0) = .GetEntry("Diag_colName")
                FG_Std(0, 1) = .GetEntry("Diag_colValue")
                FG_Std(0, 2) = .GetEntry("Diag_colFilter")
                For ii As Integer = 0 To m_Diag.Length - 1
                    ' Each name goes to the row that shows its flag.
                    m_Diag(ii).BitName = .GetEntry(m_Diag(ii).DictionaryID)
                    FG_Std(m_Diag(ii).TableRow, 0) = m_Diag(ii).BitName
                Next

                lblDiagExt.Text = .GetEntry("Diag_Extension")
                FG_Ext(0, 0) = .GetEntry("Diag_colName")
                FG_Ext(0, 1) = .GetEntry("Diag_colValue")
                FG_Ext(0, 2) = .GetEntry("Diag_colFilter")
                ' TableRow is used so that each name lands on the row where UpdateFlexGrid_1
                ' placed that bit, which can differ from the order in the table.
                For ii As Integer = 0 To m_DiagExt.Length - 1
                    m_DiagExt(ii).BitName = .GetEntry(m_DiagExt(ii).DictionaryID)
                    FG_Ext(m_DiagExt(ii).TableRow, 0) = m_DiagExt(ii).BitName
                Next

            End With
        Catch ex As Exception
            CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod(), ex, AppEnvironment)
        End Try
    End Sub

#End Region

#Region " Private Init "

    Private Sub PrivateInit(ByVal a_args() As MIDETRA.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        ' GUI Stuff
        Me.BackColor = CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = CStyleGuideColors.COLOR_BACKGROUND

        btnUpdate.BackColor = Color.Transparent
        btnWriteMasks.BackColor = Color.Transparent


        SetButtonState(a_args(C_IdentNumberActive).CommunicationItem = "")

        ' Both grids must be built before the styles and SetLanguage below, because those read the
        ' row counts and the bit arrays.
        InitStandardDiagnosisFlexGrid(a_env)
        InitDiagnosisFlexGrid(FG_Ext, (a_args(C_DiagExtTable).Value), m_DiagExt, a_env)

        '' Diese Asignat muss nach dem Initialisieren des Grides geschehen !
        Dim cr As C1.Win.C1FlexGrid.CellRange = FG_Std.GetCellRange(1, 1, FG_Std.Rows.Count - 1, 1)
        Dim st As C1.Win.C1FlexGrid.CellStyle

        ' One shared gray, centred style is applied to the value column and the header row of both
        ' grids.
        st = FG_Std.Styles.Add("Gray", FG_Std.GetCellStyle(1, 1))
        st.BackColor = Color.FromKnownColor(KnownColor.Control)
        st.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cr.Style = st

        cr = FG_Std.GetCellRange(0, 0, 0, FG_Std.Cols.Count - 1)
        cr.Style = st

        cr = FG_Ext.GetCellRange(1, 1, FG_Ext.Rows.Count - 1, 1)
        cr.Style = st

        cr = FG_Ext.GetCellRange(0, 0, 0, FG_Ext.Cols.Count - 1)
        cr.Style = st

        'Translator vorbereiten
        Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")
        SetLanguage(a_env.Language)

        ' With a communication item configured, the first read starts at once; otherwise both
        ' state machines are set to idle.
        If a_args(C_IdentNumberActive).CommunicationItem <> "" Then
            btnUpdate_Click(btnUpdate, EventArgs.Empty)
        Else
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
        End If

        UpdateGUI()

    End Sub

    ''' <summary>
    ''' Uses the condensed table only when the ident selector is not IFC090 mode and the
    ''' condensed-status argument is 1; in every other case it uses the standard table. This runs
    ''' again after the condensed mode is read, so the row set can change.
    ''' </summary>
    Private Sub InitStandardDiagnosisFlexGrid(ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim tableIndex As Integer

        If Me.FunctionArguments(C_IdentNumberActive).IntValue = CLibTypes.e_IdentNumSelector.IFC090_Mode Or Me.FunctionArguments(C_CondensedStatusMode).IntValue <> 1 Then
            tableIndex = C_DiagStdTable
        Else
            tableIndex = C_DiagStdCondensedTable
        End If

        InitDiagnosisFlexGrid(FG_Std, Me.FunctionArguments(tableIndex).Value, m_Diag, a_env)
    End Sub

    ''' <summary>
    ''' Replaces a_Diag with one entry per value-list row and sizes the grid to that count plus a
    ''' header row.
    ''' </summary>
    Private Sub InitDiagnosisFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_TableName As String, ByRef a_Diag() As T_BitInfo, ByVal a_env As MIDETRA.DTM.PrivateFunctions.IAppEnvironment)
        Dim tmp As String = CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        Dim mStrTable(,) As String = CUtils.ValueListToArray(tmp)
        ' The array has two columns (value, name), so half its element count is the number of
        ' rows.
        Dim RowCount As Integer = mStrTable.Length \ 2

        ReDim a_Diag(0 To RowCount - 1)
        a_fg.Rows.Count = RowCount + 1

        For ii As Integer = 0 To RowCount - 1
            a_Diag(ii).TableRow = ii + 1
            ' The "$" marker is removed from the name so it can be used as a translator key.
            a_Diag(ii).DictionaryID = mStrTable(ii, 1).Replace("$", "")
            ' The value column holds a bit number, turned here into a mask: a value of 3 gives 1L
            ' << 3 = 8.
            a_Diag(ii).BitStringPos = 1L << CInt(mStrTable(ii, 0))
        Next

    End Sub

#End Region
#Region " UpdateGUI "

    ''' <summary>
    ''' Lists flags that are set first, then flags that are clear, each group in table order, and
    ''' records each flag's new row in TableRow so SetLanguage and ExtractMaskFromFlexGrid find it.
    ''' For example, with bits 0, 1 and 2 and a value of 5, bit 0 goes to row 1, bit 2 to row 2 and
    ''' bit 1 to row 3.
    ''' </summary>
    Private Sub UpdateFlexGrid_1(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, ByRef a_DiagInfo() As T_BitInfo, ByVal a_DiagValue As String, ByVal a_DiagMaskValue As String)
        Dim boolDiagMsg As Boolean
        Dim Rowindex As Integer
        Dim DiagValue As Long
        Dim DiagMaskValue As Long

        DiagValue = CUtils.GetLongFromHex(a_DiagValue, False)
        DiagMaskValue = CUtils.GetLongFromHex(a_DiagMaskValue, False)

        For Each detail As T_BitInfo In a_DiagInfo
            detail.TableRow = 0
        Next

        ' Row 0 is the header, so data rows start at 1.
        Rowindex = 1

        For BitCount As Integer = 0 To a_DiagInfo.Length - 1
            Dim checkBit As Long = a_DiagInfo(BitCount).BitStringPos

            boolDiagMsg = (DiagValue And checkBit) <> 0
            If boolDiagMsg Then
                a_DiagInfo(BitCount).TableRow = Rowindex
                a_FG(Rowindex, 0) = a_DiagInfo(BitCount).BitName
                a_FG(Rowindex, 1) = boolDiagMsg
                ' Stores the masked Long, not a Boolean; a nonzero result reads as checked, which
                ' ExtractMaskFromFlexGrid relies on through CBool.
                a_FG(Rowindex, 2) = DiagMaskValue And checkBit

                Rowindex += 1
            End If
        Next

        For BitCount As Integer = 0 To a_DiagInfo.Length - 1
            Dim checkBit As Long = a_DiagInfo(BitCount).BitStringPos

            boolDiagMsg = (DiagValue And checkBit) <> 0
            If Not boolDiagMsg Then
                a_DiagInfo(BitCount).TableRow = Rowindex
                a_FG(Rowindex, 0) = a_DiagInfo(BitCount).BitName
                a_FG(Rowindex, 1) = boolDiagMsg
                a_FG(Rowindex, 2) = DiagMaskValue And checkBit

                Rowindex += 1
            End If
        Next

    End Sub

    Private Sub UpdateFlexGrid_2(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, ByRef a_DiagInfo() As T_BitInfo, ByVal a_DiagValue As String, ByVal a_DiagMaskValue As String)
        Dim DiagValue As Long
        Dim DiagMaskValue As Long

        DiagValue = CUtils.GetLongFromHex(a_DiagValue, False)
        DiagMaskValue = CUtils.GetLongFromHex(a_DiagMaskValue, False)

        For ii As Integer = 0 To a_DiagInfo.Length - 1
            Dim Bitpos As Long
            a_DiagInfo(ii).TableRow = ii + 1
            Bitpos = a_DiagInfo(ii).BitStringPos
            a_FG(ii + 1, 0) = a_DiagInfo(ii).BitName
            a_FG(ii + 1, 1) = (DiagValue And Bitpos)
            a_FG(ii + 1, 2) = (DiagMaskValue And Bitpos)
        Next

    End Sub

    ''' <summary>
    ''' Redraws both grids from the value and mask strings currently held in the function arguments.
    ''' </summary>
    Private Sub UpdateGUI()
        UpdateFlexGrid_1(Me.FG_Std, m_Diag, Me.FunctionArguments(C_DiagStdOrg).Value, Me.FunctionArguments(C_DiagStdMaskM).Value)
        UpdateFlexGrid_1(Me.FG_Ext, m_DiagExt, Me.FunctionArguments(C_DiagExtOrg).Value, Me.FunctionArguments(C_DiagExtMaskM).Value)
    End Sub

#End Region
#Region " Helpers "

    ''' <summary>
    ''' Builds a mask of a_Len hex digits that starts with every bit set and clears each flag whose
    ''' filter cell is unchecked. With a_Len 8 and the flag of mask 4 unchecked, the result is
    ''' FFFFFFFB. a_Len cannot exceed 12, the length of the literal.
    ''' </summary>
    Private Function ExtractMaskFromFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_Diag() As T_BitInfo, ByVal a_Len As Integer) As String
        Dim ret As Long

        ret = CUtils.GetLongFromHex("FFFFFFFFFFFF".Substring(0, a_Len), False)

        For ii As Integer = 0 To a_Diag.Length - 1
            ' TableRow must be the row that UpdateFlexGrid_1 last put this bit in, or the wrong
            ' row's filter is read.
            If CBool(a_fg(a_Diag(ii).TableRow, 2)) = False Then
                ret = ret And Not a_Diag(ii).BitStringPos
            End If
        Next
        Return CUtils.GetHexFromLong(ret, a_Len, False)
    End Function


    ''' <summary>
    ''' Passing False disables both buttons. Otherwise, update needs a configured communication
    ''' item, and mask writing also needs access level 1 or higher and a completed condensed-mode
    ''' read. Both also require m_State to be NoAction.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)
        Dim l_update As Boolean = False
        Dim l_WriteMask As Boolean = False

        If a_ena Then


            l_update = Me.FunctionArguments(C_IdentNumberActive).CommunicationItem <> ""

            If Me.FunctionArguments(C_DTM_AccessLevel).IntValue >= 1 AndAlso _
                m_CondensedModeUploaded = True Then
                l_WriteMask = l_update
            Else
                l_WriteMask = False
            End If

        End If

        btnUpdate.Enabled = l_update And (m_State = eStates.NoAction)
        btnWriteMasks.Enabled = l_WriteMask And (m_State = eStates.NoAction)
    End Sub

#End Region
#Region " Communication Stuff "

    ''' <summary>
    ''' Returns False when a connection is already open, so a click during a running transaction
    ''' starts nothing. It also returns False when ICommunication is Nothing.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As MIDETRA.DTM.PrivateFunctions.TValidateType) As Boolean

        If m_IsConnectionOpened Then
            Return False
        End If

        If Not IsNothing(ICommunication) Then
            m_IsConnectionOpened = ICommunication.openConnection(a_type)
        End If

        Return m_IsConnectionOpened
    End Function

    Private Sub CloseConnection()
        If m_IsConnectionOpened Then
            If Not IsNothing(ICommunication) Then
                ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub

    ''' <summary>
    ''' The success handler reacts to this step by rebuilding the standard grid and then continuing
    ''' with the operation recorded in m_State.
    ''' </summary>
    Private Sub ReadCondensedMode()

        Dim l_Args(1) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        l_Args(0) = FunctionArguments(C_IdentNumberActive)
        l_Args(1) = FunctionArguments(C_CondensedStatusMode)

        m_CommAction = eCommTransAction.ReadCondensedMode
        ReadFromDevice(l_Args)
    End Sub

    ''' <summary>
    ''' Reads the value and mask for both grids into the function arguments; UpdateGUI shows them
    ''' once the transaction finishes.
    ''' </summary>
    Private Sub ReadDiagnosisData()
        'lese aktuellen Diagnosewert und Maske

        Dim l_Args(3) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        l_Args(0) = FunctionArguments(C_DiagStdOrg)
        l_Args(1) = FunctionArguments(C_DiagExtOrg)
        l_Args(2) = FunctionArguments(C_DiagStdMaskM)
        l_Args(3) = FunctionArguments(C_DiagExtMaskM)

        m_CommAction = eCommTransAction.ReadDiagnosis
        ReadFromDevice(l_Args)
    End Sub

    Private Sub WritePassword()
        m_CommAction = eCommTransAction.WritePassword
        WriteToDevice(FunctionArguments(C_ServicePassword))
    End Sub

    ''' <summary>
    ''' The standard mask is 8 hex digits (32 bits) and the extension mask is 12 hex digits (48
    ''' bits).
    ''' </summary>
    Private Sub WriteDiagnosisMask()

        Dim l_Args(1) As MIDETRA.DTM.PrivateFunctions.IFunctionArgument

        FunctionArguments(C_DiagStdMaskM).Value = ExtractMaskFromFlexGrid(FG_Std, m_Diag, 8)
        FunctionArguments(C_DiagExtMaskM).Value = ExtractMaskFromFlexGrid(FG_Ext, m_DiagExt, 12)

        l_Args(0) = FunctionArguments(C_DiagStdMaskM)
        l_Args(1) = FunctionArguments(C_DiagExtMaskM)

        m_CommAction = eCommTransAction.WriteMasks
        WriteToDevice(l_Args)
    End Sub

#End Region
#Region " FormHandler "

    ''' <summary>
    ''' The name column takes all width beyond 200 pixels, leaving 200 for the value and filter
    ''' columns. Narrower grids are left alone so the width never goes to zero or below.
    ''' </summary>
    Private Sub FlexGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG_Std.Resize, FG_Ext.Resize
        With CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            If .Width > 200 Then .Cols(0).Width = .Width - 200
        End With
    End Sub

    Private Sub FlexGrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles FG_Std.ValidateEdit, FG_Ext.ValidateEdit

        Dim fg As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)

        ' Below access level 1, edits to the filter column are cancelled and the user is asked for
        ' the service password.
        If e.Col = 2 AndAlso Me.FunctionArguments(C_DTM_AccessLevel).IntValue < 1 Then
            CUtils.FrameMessage(AppEnvironment, "$msg_EnterServicePassword", "$cpt_IFC100FlowDTM", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            e.Cancel = True
            Return
        End If

    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click


        If OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.ReadOnly) Then

            m_State = eStates.ReadData_InProgress

            SetButtonState(False)


            ' The condensed mode decides which table the standard grid uses, so it is read before
            ' the diagnosis values the first time.
            If Not m_CondensedModeUploaded Then
                ReadCondensedMode()
            Else
                ReadDiagnosisData()
            End If

        End If

    End Sub

    Private Sub btnWriteMasks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteMasks.Click

        ' A write opens the connection in command mode, while an update opens it read-only.
        If OpenConnection(MIDETRA.DTM.PrivateFunctions.TValidateType.COMMANDMODE) Then

            m_State = eStates.WriteData_InProgress

            SetButtonState(False)
            WritePassword()

        End If

    End Sub

    ''' <summary>
    ''' Handles CommTransactionsFinished and runs the step chain. Reading the condensed mode leads
    ''' to the diagnosis read or the password write, a password leads to the mask write, and a mask
    ''' write leads to a reread. Only the final diagnosis read closes the connection and releases
    ''' the buttons.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        Select Case m_CommAction
            Case eCommTransAction.ReadCondensedMode
                m_CondensedModeUploaded = True

                InitStandardDiagnosisFlexGrid(AppEnvironment)
                SetLanguage(AppEnvironment.Language)
                UpdateGUI()

                Select Case m_State
                    Case eStates.ReadData_InProgress
                        ReadDiagnosisData()

                    Case eStates.WriteData_InProgress
                        WritePassword()

                End Select

            Case eCommTransAction.ReadDiagnosis
                CloseConnection()
                m_CommAction = eCommTransAction.NoAction
                m_State = eStates.NoAction

                SetButtonState(True)
                UpdateGUI()
            Case eCommTransAction.WritePassword
                m_CommAction = eCommTransAction.WriteMasks
                WriteDiagnosisMask()
            Case eCommTransAction.WriteMasks
                ' The state is switched so the button logic and any later steps treat the rest as
                ' a plain read.
                m_State = eStates.ReadData_InProgress
                ReadDiagnosisData()
            Case eCommTransAction.NoAction
        End Select
    End Sub

    ''' <summary>
    ''' Errors outside an operation are ignored. During one, it closes the connection, resets both
    ''' state machines and the condensed flag, and re-enables the buttons.
    ''' </summary>
    Private Sub OperationWithDevice_Error(ByVal a_args As MIDETRA.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError

        If m_State <> eStates.NoAction Then
            CloseConnection()
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
            m_CondensedModeUploaded = False

            SetButtonState(True)
        End If

    End Sub

    ''' <summary>
    ''' After data is pushed to an external control, the buttons are re-evaluated against the
    ''' current state and access level.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished

        SetButtonState(True)

    End Sub

#End Region

End Class
