#Region "Option Statements"

#End Region

#Region "Imports Directives - Related to Assembly(Language)"
Imports System.IO
Imports System.Reflection

Imports C1.Win.C1FlexGrid

#End Region

#Region "Imports Directives Interface"
Imports MIDETRA.DTM.PrivateFunctions

#End Region

#Region "Imports Directives - Related to JALDETO"
Imports PrFunc_pa45d901.GeneralUse
#End Region

Public Class CDiagnosisHistory
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

#Region "Constants, Enumerations and Types"

    ''' <summary>
    ''' Indices into the function argument array given to the constructor, which is the same array
    ''' read later through FunctionArguments. Each constant names the slot this panel reads or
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

    ''' <summary>
    ''' One diagnosis flag. BitStringPos holds a single-bit mask rather than a bit number, and
    ''' TableRow is the grid row where UpdateFlexGrid_1 last placed the flag.
    ''' </summary>
    Public Structure T_BitInfo
        Public BitStringPos As Long
        Public TableRow As Integer

        Public DictionaryID As String
        Public BitName As String
    End Structure

    ''' <summary>
    ''' Records what the user started. After the condensed mode read, this decides whether the
    ''' history is read or the service password and then the reset masks are written.
    ''' </summary>
    Private Enum eStates As Integer
        NoAction = 0
        ReadData_InProgress
        WriteData_InProgress
    End Enum

    ''' <summary>
    ''' Records the transaction in flight, so that OperationWithDevice_Success knows which step
    ''' follows. Set it before every read or write.
    ''' </summary>
    Private Enum eCommTransAction As Integer
        NoAction = 0
        ReadCondensedMode
        ReadDiagnosis
        WritePassword
        WriteResetMasks
    End Enum

#End Region

#Region "Private Members"

    Private m_Diag() As T_BitInfo
    Private m_DiagExt() As T_BitInfo
    Private m_State As eStates
    Private m_CommAction As eCommTransAction
    Private m_StdBitForResetExists As Boolean
    Private m_ExtBitForResetExists As Boolean
    Private m_ResetAllBits As Boolean
    ''' <summary>
    ''' Lets OpenConnection and CloseConnection each act only once per sequence.
    ''' </summary>
    Private m_IsConnectionOpened As Boolean

#End Region

#Region "Constructors and finalizer"

    '---------------------------------------------------------------------------------
    ' function:     New
    ' 
    ' description:  Constructor
    '
    ' arguments:    Function arguments
    '               Application environment  
    ' returns:     
    ' exceptions:   -
    '---------------------------------------------------------------------------------

    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        ' This call is required by the Windows Form Designer.
        MyBase.New(a_args, a_env)
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        PrivateInit(a_args, a_env)
    End Sub

    '---------------------------------------------------------------------------------
    ' function:     New
    ' 
    ' description:  Constructor
    '
    ' arguments:    -
    '               
    ' returns:      
    ' exceptions:   -
    '---------------------------------------------------------------------------------

    Public Sub New()
        'This constructor is required by Windows Form Designer
        InitializeComponent()

    End Sub

#End Region
#Region "Properties"

#End Region
#Region "Methods - Public"


    '---------------------------------------------------------------------------------
    ' function:     Close
    ' 
    ' description:  This public function shall be called by the framework before the 
    '               tab is closed the user function using the ActiveX control shall 
    '               deallocate all allocated resources. 
    '
    ' arguments:    -     
    ' returns:      bool : true       : Close is successful
    ' exceptions:   -
    '---------------------------------------------------------------------------------
    Overrides Function Close() As Boolean
        ' The device connection is closed before disposing, so a sequence still running does not
        ' keep it open.
        CloseConnection()
        'need to call the private dispose to insure
        'som code introduced will not fail. needed
        'for wizards
        Me.Dispose(True)
        Return MyBase.Close
    End Function

    '---------------------------------------------------------------------------------
    ' function:     SetLanguage
    ' 
    ' description:  This method shall be called by framework after creating the IFC 
    '               core private GUI component in order to inform the IFC core private 
    '               GUI component about current GUI language.
    '
    ' arguments:    a_lng     : identification of the used language
    ' returns:      -
    ' exceptions:   Depending on configuration file settings.
    '---------------------------------------------------------------------------------
    Overrides Sub SetLanguage(ByVal a_lng As String)
        ' Besides being called by the framework, this runs after every condensed mode read,
        ' because the standard table may have been rebuilt with empty names.
        Try
            MyBase.SetLanguage(a_lng)
            With Me.Translator
                Me.lblHeader.Text = "  " & .GetEntry("Diag_History_Header")
                Me.btnUpdate.Text = .GetEntry("btn_Update")
                Me.btnResetMarkedFlags.Text = .GetEntry("btn_ResetMarkedFlags")
                Me.btnResetAllFlags.Text = .GetEntry("btn_ResetAllFlags")
                Me.lblStdDiag.Text = .GetEntry("Diag_Standard")
                ' Row 0 is the header; each flag's name goes to the row that shows the flag.
                Me.FG_Std(0, 0) = .GetEntry("Diag_colName")
                Me.FG_Std(0, 1) = .GetEntry("Diag_colValue")
                For i As Integer = 0 To m_Diag.Length - 1
                    ' The translated name is cached in BitName, so grid refreshes reuse it without
                    ' another dictionary lookup.
                    m_Diag(i).BitName = .GetEntry(m_Diag(i).DictionaryID)
                    Me.FG_Std(m_Diag(i).TableRow, 0) = m_Diag(i).BitName
                Next
                Me.lblDiagExt.Text = .GetEntry("Diag_Extension")
                Me.FG_Ext(0, 0) = .GetEntry("Diag_colName")
                Me.FG_Ext(0, 1) = .GetEntry("Diag_colValue")
                For i As Integer = 0 To m_DiagExt.Length - 1
                    m_DiagExt(i).BitName = .GetEntry(m_DiagExt(i).DictionaryID)
                    Me.FG_Ext(m_DiagExt(i).TableRow, 0) = m_DiagExt(i).BitName
                Next
            End With
        Catch ex As Exception
            CUtils.ShowException(MethodInfo.GetCurrentMethod, ex, MyBase.AppEnvironment)
        End Try
    End Sub

#End Region

#Region "Methods - Private"

    '---------------------------------------------------------------------------------
    ' function:     PrivateInit
    ' 
    ' description:  Used for initialization in c-tors
    '
    ' arguments:    Function arguments
    '               Application environment  
    ' returns:     
    ' exceptions:   -
    '---------------------------------------------------------------------------------
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA
        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.btnUpdate.BackColor = Color.Transparent
        Me.btnResetMarkedFlags.BackColor = Color.Transparent
        Me.btnResetAllFlags.BackColor = Color.Transparent

        'enable / disable button update due to the ident
        Me.SetButtonState(a_args(C_IdentNumberActive).CommunicationItem <> "")
        ' Both tables must exist before SetLanguage, which loops over m_Diag and m_DiagExt.
        InitStandardDiagnosisFlexGrid(a_env)
        InitDiagnosisFlexGrid(Me.FG_Ext, a_args(C_DiagExtTable).Value, m_DiagExt, a_env)

        Dim ltmpcs As CellStyle
        Dim ltmpCR As CellRange
        ' The header row of both grids shares one centered style, copied from cell (0, 0) of the
        ' standard grid.
        ltmpCR = Me.FG_Std.GetCellRange(0, 0, 0, Me.FG_Std.Cols.Count - 1)
        ltmpcs = Me.FG_Std.Styles.Add("Gray", Me.FG_Std.GetCellStyle(0, 0))
        ltmpcs.TextAlign = TextAlignEnum.CenterCenter
        ltmpCR.Style = ltmpcs

        ltmpCR = Me.FG_Ext.GetCellRange(0, 0, 0, Me.FG_Ext.Cols.Count - 1)
        ltmpCR.Style = ltmpcs
        ' The dictionaries must be loaded before SetLanguage, or GetEntry cannot resolve the keys.
        With MyBase.Translator
            .AddDictionaryFile("PrFunc_pa45d901")
            .AddDictionaryFile("DTMDataModel")
        End With
        Me.SetLanguage(a_env.Language)

        ' With an ident, the first read starts at once. Without one, the panel stays idle and
        ' shows the argument values as they are.
        If a_args(C_IdentNumberActive).CommunicationItem <> "" Then
            Me.btnUpdate_Click(Me.btnUpdate, EventArgs.Empty)
        Else
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
        End If

        ' update GUI
        UpdateGUI()
    End Sub

    '---------------------------------------------------------------------------------
    ' function:     InitStandardDiagnosisFlexGrid
    ' 
    ' description:  init the flexgrid for standard iagnosis, chooseing the right list of
    ' arguments:    
    ' returns:     
    ' exceptions:   -
    '---------------------------------------------------------------------------------
    Private Sub InitStandardDiagnosisFlexGrid(ByVal a_env As IAppEnvironment)
        Dim ltmpFunctionArgIndexTable As Integer

        ' The condensed table is used only when the ident argument is not 128 and the condensed
        ' status mode argument is 1. Any other combination uses the standard table.
        If Me.FunctionArguments(C_IdentNumberActive).IntValue <> CLibTypes.e_IdentNumSelector.IFC090_Mode And _
            Me.FunctionArguments(C_CondensedStatusMode).IntValue = 1 Then
            ltmpFunctionArgIndexTable = C_DiagStdCondensedTable
        Else
            ltmpFunctionArgIndexTable = C_DiagStdTable
        End If
        Me.InitDiagnosisFlexGrid(Me.FG_Std, Me.FunctionArguments(ltmpFunctionArgIndexTable).Value, m_Diag, a_env)
    End Sub


    '---------------------------------------------------------------------------------
    ' function:     InitDiagnosisFlexGrid
    ' 
    ' description:  init the flexgrid
    '
    ' arguments:    Function arguments
    '               Application environment  
    ' returns:     
    ' exceptions:   -
    '---------------------------------------------------------------------------------
    Private Sub InitDiagnosisFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_TableName As String, ByRef a_Diag() As T_BitInfo, ByVal a_env As IAppEnvironment)
        Dim tmpValueList As String
        Dim tmpValueArray(,) As String
        Dim lenTable As Integer
        tmpValueList = CUtils.GetValueList(a_TableName, "Value", "Name", a_env)
        tmpValueArray = CUtils.ValueListToArray(tmpValueList)
        ' The value list has two columns per entry, Value and Name, so 6 elements give 3 flags and
        ' a grid of 4 rows including the header. An empty list gives an empty array and a grid
        ' with only the header row.
        lenTable = tmpValueArray.Length \ 2

        ReDim a_Diag(lenTable - 1)
        a_fg.Rows.Count = lenTable + 1
        For i As Integer = 0 To lenTable - 1
            a_Diag(i).TableRow = i + 1
            ' The Name column carries dictionary keys with a "$" marker, which is stripped so the
            ' key can be passed to GetEntry.
            a_Diag(i).DictionaryID = tmpValueArray(i, 1).Replace("$", "")
            ' Value holds a bit number, which is turned into a mask: "5" gives 1L << 5 = 32
            ' (&H20).
            a_Diag(i).BitStringPos = 1L << CInt(tmpValueArray(i, 0))
        Next
    End Sub

    ''' <summary>
    ''' Update the flexgrid with the current list of errors
    ''' </summary>
    Private Sub UpdateFlexGrid_1(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, _
                                ByVal a_DiagInfo() As T_BitInfo, _
                                ByVal a_DiagValue As String)
        Dim tmpLong As Long
        Dim bitSet As Boolean
        Dim tmpBitMask As Long
        Dim lRow As Integer

        ' The history value arrives as a hex string, and each flag is tested against it by its
        ' mask.
        tmpLong = CUtils.GetLongFromHex(a_DiagValue, False)

        For Each info As T_BitInfo In a_DiagInfo
            info.TableRow = 0
        Next

        ' Set flags are listed first and clear flags after them. Every flag gets exactly one row
        ' between 1 and Length, so row order changes with each read, and TableRow must be
        ' refreshed before masks are taken from the grid.
        lRow = 1

        ' actives first
        For i As Integer = 0 To a_DiagInfo.Length - 1
            tmpBitMask = a_DiagInfo(i).BitStringPos
            bitSet = ((tmpLong And tmpBitMask) <> 0)

            If bitSet Then
                a_DiagInfo(i).TableRow = lRow
                a_FG(lRow, 0) = a_DiagInfo(i).BitName
                ' Column 1 holds the device state as a Boolean, and column 2 holds the user's
                ' reset mark.
                a_FG(lRow, 1) = bitSet
                lRow += 1
            End If
        Next

        ' inactives
        For i As Integer = 0 To a_DiagInfo.Length - 1
            tmpBitMask = a_DiagInfo(i).BitStringPos
            bitSet = ((tmpLong And tmpBitMask) <> 0)

            If Not bitSet Then
                a_DiagInfo(i).TableRow = lRow
                a_FG(lRow, 0) = a_DiagInfo(i).BitName
                a_FG(lRow, 1) = bitSet
                lRow += 1
            End If
        Next
    End Sub

    Private Sub UpdateFlexGrid_2(ByVal a_FG As C1.Win.C1FlexGrid.C1FlexGrid, _
                                    ByVal a_DiagInfo() As T_BitInfo, _
                                    ByVal a_DiagValue As String)
        Dim tmpLong As Long
        Dim tmpBit As Long
        tmpLong = CUtils.GetLongFromHex(a_DiagValue, False)
        For i As Integer = 0 To a_DiagInfo.Length - 1
            a_DiagInfo(i).TableRow = i + 1
            tmpBit = a_DiagInfo(i).BitStringPos
            a_FG(i + 1, 0) = a_DiagInfo(i).BitName
            a_FG(i + 1, 1) = tmpLong And tmpBit
        Next
    End Sub

    '---------------------------------------------------------------------------------
    ' function:     UpdateGUI
    ' 
    ' description:  update flexgrids
    '
    ' arguments:   
    ' returns:     
    ' exceptions:   -
    '---------------------------------------------------------------------------------
    Private Sub UpdateGUI()
        Me.UpdateFlexGrid_1(Me.FG_Std, m_Diag, Me.FunctionArguments(C_DiagStdHistory).Value)
        Me.UpdateFlexGrid_1(Me.FG_Ext, Me.m_DiagExt, Me.FunctionArguments(C_DiagExtHistory).Value)
    End Sub

    '---------------------------------------------------------------------------------
    ' function:     ExtractMaskFromFlexGrid
    ' 
    ' description:  Parse the flexgrid, for to create a mask with the bit reseted.
    '               Those bits are reseted where are fulfilled the following conditions
    '               - is checked the bit "bit" clicked in the flexgrid
    '               - is checked the check-box in the flexgrid
    '
    ' arguments:    a_fg        : The flexgrid
    '               a_Diag      : Info about bits
    '               a_len       : Length of the String with the bits
    ' returns:     
    ' exceptions:   -
    '---------------------------------------------------------------------------------
    Private Function ExtractMaskFromFlexGrid(ByVal a_fg As C1.Win.C1FlexGrid.C1FlexGrid, _
                                                    ByVal a_Diag() As T_BitInfo, _
                                                    ByVal a_Len As Integer) As String
        Dim retVal As String
        Dim tmpLongRetVal As Long
        ' The mask starts as all ones over a_Len hex digits, so 8 gives FFFFFFFF. a_Len may not
        ' exceed 12, or Substring throws.
        retVal = "FFFFFFFFFFFF".Substring(0, a_Len)

        tmpLongRetVal = CUtils.GetLongFromHex(retVal, False)
        For i As Integer = 0 To a_Diag.Length - 1
            ' A bit is cleared only when the flag is both set and marked, and a marked flag that
            ' is not set keeps its 1. With bits 0 and 3 set and marked, the standard mask becomes
            ' FFFFFFF6.
            If CBool(a_fg(a_Diag(i).TableRow, 1)) AndAlso CBool(a_fg(a_Diag(i).TableRow, 2)) Then
                tmpLongRetVal = tmpLongRetVal And Not a_Diag(i).BitStringPos

            End If
        Next
        ' The result is formatted back to exactly a_Len hex digits, the width the device argument
        ' expects.
        retVal = CUtils.GetHexFromLong(tmpLongRetVal, a_Len, False)

        Return retVal
    End Function

    ''' <summary>
    ''' Passing False disables every button. Every button also requires m_State to be NoAction.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)
        Dim tmpBtnUpdate As Boolean = False
        Dim tmpBtnReset As Boolean = False

        Dim bit_updateMarkedEnabled As Boolean = False

        If a_ena Then
            tmpBtnUpdate = (Me.FunctionArguments(C_IdentNumberActive).CommunicationItem <> "")
            If Me.FunctionArguments(C_DTM_AccessLevel).IntValue >= 1 Then
                bit_updateMarkedEnabled = tmpBtnUpdate
                tmpBtnReset = tmpBtnUpdate And (m_StdBitForResetExists Or m_ExtBitForResetExists)
            End If
        End If

        Me.btnUpdate.Enabled = (tmpBtnUpdate) And (m_State = eStates.NoAction)
        ' Reset Marked also needs access level 1 or higher and at least one marked flag in either
        ' grid.
        Me.btnResetMarkedFlags.Enabled = (tmpBtnReset) And (m_State = eStates.NoAction)
        Me.btnResetAllFlags.Enabled = (bit_updateMarkedEnabled) And (m_State = eStates.NoAction)
    End Sub

    ''' <summary>
    ''' Returns False when a connection is already open, so a second click cannot start a parallel
    ''' sequence.
    ''' </summary>
    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        If m_IsConnectionOpened Then
            Return False
        End If
        If Not IsNothing(MyBase.ICommunication) Then
            m_IsConnectionOpened = MyBase.ICommunication.openConnection(a_type)
        End If
        Return m_IsConnectionOpened
    End Function

    ''' <summary>
    ''' When nothing is open, this does nothing, so the error path and Close may both call it.
    ''' </summary>
    Private Sub CloseConnection()
        If m_IsConnectionOpened Then
            If Not IsNothing(MyBase.ICommunication) Then
                MyBase.ICommunication.closeConnection()
            End If
            m_IsConnectionOpened = False
        End If
    End Sub


    '---------------------------------------------------------------------------------
    ' function:     ReadCondensedMode
    ' 
    ' description:  Read from device if the diagnosis is in condensed mode
    '
    ' arguments:    
    ' returns:     
    ' exceptions:   -
    '---------------------------------------------------------------------------------
    Private Sub ReadCondensedMode()
        ' The ident and the condensed mode are read together, and the next step uses both to pick
        ' the standard table.
        Dim tmpFA(1) As IFunctionArgument
        tmpFA(0) = Me.FunctionArguments(C_IdentNumberActive)
        tmpFA(1) = Me.FunctionArguments(C_CondensedStatusMode)
        m_CommAction = eCommTransAction.ReadCondensedMode
        Me.ReadFromDevice(tmpFA)
    End Sub

    '---------------------------------------------------------------------------------
    ' function:     ReadDiagnosisHistory
    ' 
    ' description:  Read error list
    '
    ' arguments:    
    ' returns:     
    ' exceptions:   -
    '---------------------------------------------------------------------------------
    Private Sub ReadDiagnosisHistory()
        Dim tmpFA(1) As IFunctionArgument
        tmpFA(0) = Me.FunctionArguments(C_DiagStdHistory)
        tmpFA(1) = Me.FunctionArguments(C_DiagExtHistory)
        m_CommAction = eCommTransAction.ReadDiagnosis
        Me.ReadFromDevice(tmpFA)
    End Sub

    '---------------------------------------------------------------------------------
    ' function:     WritePassword
    ' 
    ' description:  
    '
    ' arguments:    
    ' returns:     
    ' exceptions:   -
    '---------------------------------------------------------------------------------
    Private Sub WritePassword()
        m_CommAction = eCommTransAction.WritePassword
        WriteToDevice(Me.FunctionArguments(C_ServicePassword))
    End Sub

    '---------------------------------------------------------------------------------
    ' function:     ResetDiagnosisHistory
    ' 
    ' description:  Reset AMS
    '
    ' arguments:    
    ' returns:     
    ' exceptions:   -
    '---------------------------------------------------------------------------------
    Private Sub ResetDiagnosisHistory()
        Dim stdValue As String
        Dim extValue As String
        Dim tmpFA(1) As IFunctionArgument

        ' The marks are consumed by this write. The grids are refilled by the read that follows
        ' it.
        m_StdBitForResetExists = False
        m_ExtBitForResetExists = False
        If m_ResetAllBits Then
            ' The write carries a keep mask, where 0 resets a bit. Reset all therefore sends
            ' zeros: 8 hex digits (32 bits) for the standard history and 12 (48 bits) for the
            ' extended history.
            stdValue = "00000000"
            extValue = "000000000000"
        Else
            stdValue = ExtractMaskFromFlexGrid(Me.FG_Std, m_Diag, 8)
            extValue = ExtractMaskFromFlexGrid(Me.FG_Ext, m_DiagExt, 12)
        End If

        ' The masks are stored in the arguments because WriteToDevice sends argument values.
        Me.FunctionArguments(C_DiagStdHistory).Value = stdValue
        Me.FunctionArguments(C_DiagExtHistory).Value = extValue

        tmpFA(0) = Me.FunctionArguments(C_DiagStdHistory)
        tmpFA(1) = Me.FunctionArguments(C_DiagExtHistory)
        m_CommAction = eCommTransAction.WriteResetMasks
        WriteToDevice(tmpFA)
    End Sub


#End Region

#Region "Methods - Event Handlers"

    ''' <summary>
    ''' Column 0 takes all but 100 px, leaving room for the value and mark columns. Widths of 100 or
    ''' less are left alone, to avoid zero or negative widths.
    ''' </summary>
    Private Sub FlexGrid_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles FG_Ext.Resize, FG_Std.Resize
        Dim tmpSender As C1FlexGrid
        tmpSender = CType(sender, Global.C1.Win.C1FlexGrid.C1FlexGrid)
        With tmpSender
            If .Width > 100 Then
                .Cols(0).Width = .Width - 100
            End If
        End With
    End Sub

    Private Sub FlexGrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FG_Ext.AfterEdit, FG_Std.AfterEdit
        Dim tmpSender As Global.C1.Win.C1FlexGrid.C1FlexGrid
        Dim tmpBitFound As Boolean
        tmpSender = CType(sender, Global.C1.Win.C1FlexGrid.C1FlexGrid)
        ' Column 2 is the mark column. A mark is kept only on a set flag and only at access level
        ' 1 or higher. Otherwise it is reverted, and the user is asked for the service password.
        If e.Col = 2 Then
            If Me.FunctionArguments(C_DTM_AccessLevel).IntValue >= 1 Then
                If Not CBool(tmpSender(e.Row, 1)) Then
                    tmpSender(e.Row, e.Col) = False
                End If
            Else
                tmpSender(e.Row, e.Col) = False
                CUtils.FrameMessage(Me.AppEnvironment, "$msg_EnterServicePassword", "$cpt_IFC100FlowDTM", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            End If
        End If
        tmpBitFound = False
        ' All rows are scanned because this edit may have removed the last mark.
        For i As Integer = 1 To tmpSender.Rows.Count - 1
            If CBool(tmpSender(i, 2)) Then
                tmpBitFound = True
                Exit For
            End If
        Next
        ' The grids are told apart by Name, so renaming FG_Std would send standard marks to the
        ' extended flag.
        If tmpSender.Name = "FG_Std" Then
            m_StdBitForResetExists = tmpBitFound
        Else
            m_ExtBitForResetExists = tmpBitFound
        End If
        SetButtonState(True)
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' Every sequence starts with the condensed mode read. Update then reads the history, and
        ' the reset buttons write the service password, then the masks, and then read the history.
        If OpenConnection(TValidateType.VALIDATE_DD) Then
            m_State = eStates.ReadData_InProgress
            SetButtonState(False)
            ReadCondensedMode()
        End If
    End Sub

    Private Sub btnResetMarkedFlags_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetMarkedFlags.Click
        If OpenConnection(TValidateType.VALIDATE_DD) Then
            m_ResetAllBits = False
            m_State = eStates.WriteData_InProgress
            SetButtonState(False)
            ReadCondensedMode()
        End If
    End Sub

    Private Sub btnResetAllFlags_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetAllFlags.Click
        If OpenConnection(TValidateType.VALIDATE_DD) Then
            m_ResetAllBits = True
            m_State = eStates.WriteData_InProgress
            SetButtonState(False)
            ReadCondensedMode()
        End If
    End Sub

    ''' <summary>
    ''' Chain of steps: condensed mode read, then history read, or password write and mask write.
    ''' After a mask write the history is read again, so every successful sequence ends in
    ''' ReadDiagnosis, which closes the connection.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        Select Case m_CommAction

            Case eCommTransAction.ReadCondensedMode
                'In case of  the condensed mode is active/inactive
                'the store/reset table is changed
                InitStandardDiagnosisFlexGrid(Me.AppEnvironment)
                ' Rebuilding the standard table leaves the names empty, and SetLanguage fills them
                ' again in table order; UpdateGUI puts the names and values in step again.
                Me.SetLanguage(Me.AppEnvironment.Language)
                Me.UpdateGUI()
                Select Case m_State
                    Case eStates.ReadData_InProgress
                        Me.ReadDiagnosisHistory()
                    Case eStates.WriteData_InProgress
                        Me.WritePassword()
                End Select

            Case eCommTransAction.ReadDiagnosis
                CloseConnection()
                m_CommAction = eCommTransAction.NoAction
                m_State = eStates.NoAction
                ' The values just read may put the flags in other rows, so the reset marks are
                ' cleared rather than left on rows that then show other flags.
                For i As Integer = 1 To FG_Std.Rows.Count - 1
                    FG_Std(i, 2) = False
                Next
                For i As Integer = 1 To FG_Ext.Rows.Count - 1
                    FG_Ext(i, 2) = False
                Next
                m_StdBitForResetExists = False
                m_ExtBitForResetExists = False
                SetButtonState(True)
                UpdateGUI()

            Case eCommTransAction.WritePassword
                m_CommAction = eCommTransAction.WriteResetMasks
                ResetDiagnosisHistory()

            Case eCommTransAction.WriteResetMasks
                ' The grids must show what the device holds after the reset, so the history is
                ' read back.
                m_State = eStates.ReadData_InProgress
                ReadDiagnosisHistory()

            Case eCommTransAction.NoAction
                ' Just for notifying that the action is not active (The default is allways active

        End Select
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        ' Errors arriving while idle are ignored. Otherwise the sequence is abandoned, the
        ' connection is closed, and the buttons are enabled again.
        If m_State <> eStates.NoAction Then
            CloseConnection()
            m_State = eStates.NoAction
            m_CommAction = eCommTransAction.NoAction
            SetButtonState(True)
        End If
    End Sub

    ''' <summary>
    ''' Button states are checked again after argument data changes from outside.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        Me.SetButtonState(True)
    End Sub

#End Region

End Class
