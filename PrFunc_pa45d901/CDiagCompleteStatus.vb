' Shows a device's status bits in a grid, one row per bit, with set bits listed ahead of clear
' ones. The bit layout comes from a value table named by the first function argument. Each table
' row gives a bit index, a dictionary name and a group, and the group picks one of 22 status words
' held as hex strings in function arguments 1 to 22. A read of those arguments from the device can
' be started here, and while the cyclic box is checked each finished read starts the next one. An
' error or unchecking the box ends the loop and closes the connection, and m_State lets the
' completion handlers ignore transactions not started here.
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports MIDETRA.DTM.PrivateFunctions
Imports JALDETO.GUI
Imports PrFunc_pa45d901.GeneralUse

Public Class CDiagCompleteStatus
    Inherits CJaldetoAuxPrivateGUIComm
    Public Structure T_BitInfo
        ''' <summary>
        ''' Index into the 22 status words, so it must lie in 0 to 21 or the lookup in the grid
        ''' update goes out of range.
        ''' </summary>
        Public Group As Integer
        ''' <summary>
        ''' Single-bit mask tested against the group's status word, for example 32 for bit index 5.
        ''' </summary>
        Public BitStringPos As Long
        ''' <summary>
        ''' Grid row that currently shows this bit; it starts as the table order plus one and is
        ''' reassigned on each sorted redraw.
        ''' </summary>
        Public TableRow As Integer
        Public DictionaryID As String
        Public BitName As String
    End Structure
    ''' <summary>
    ''' Matches the hard-coded 0 to 21 loops and the argument indexes 1 to 22 used for the status
    ''' words.
    ''' </summary>
    Const NO_OF_STATUS_GROUPS As Integer = 22

    Const C_CS_StatusBits As Integer = 0
    Const C_STATUS_GROUPS As Integer = 1
    Const C_CompleteStatus As Integer = 10
    Const SV_PARAM_DIST As Integer = 5

    Private m_Diag() As T_BitInfo
    Private m_IsConnectionOpened As Boolean
    Private Enum eStates
        NoAction
        ReadCompleteStatus
    End Enum

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        PrivateInit(a_args, a_env)
    End Sub

    Public Overloads Overrides Function Close() As Boolean
        If cbxCyclicUpdate.Checked Then
            cbxCyclicUpdate.Checked = False
        End If
        CloseConnection()
        ' Disposing before the base Close is the order used here; unchecking the box first goes
        ' through CheckedChanged, which only redraws when unchecked.
        Me.Dispose(True)
        Return MyBase.Close()
    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)
            With Me.Translator
                lblHeader.Text = "  " & .GetEntry("CompleteDiagnosis_Header")
                cbxCyclicUpdate.Text = .GetEntry("cbx_CyclicUpdate")

                ' Row 0 is the header row styled in PrivateInit; bit rows start at 1.
                FG_Complete.Item(0, 0) = .GetEntry("Diag_colName")
                FG_Complete.Item(0, 1) = .GetEntry("Diag_colValue")

                Dim i As Integer
                For i = 0 To m_Diag.Length - 1
                    ' Translated names are kept so the re-sorted grid reuses them; each one goes
                    ' to the row that shows its bit.
                    m_Diag(i).BitName = .GetEntry(m_Diag(i).DictionaryID)
                    FG_Complete.Item(m_Diag(i).TableRow, 0) = m_Diag(i).BitName
                Next
            End With
        Catch ex As Exception
            ShowException(MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub

    Private Overloads Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Me.BackColor = CStyleGuideColors.COLOR_BACK_APP_AREA
        lblHeader.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        Label2.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        cbxCyclicUpdate.BackColor = CStyleGuideColors.COLOR_BACKGROUND
        ' Cyclic reading is offered only when argument 10 names a communication item.
        cbxCyclicUpdate.Enabled = (Me.FunctionArguments(C_CompleteStatus).CommunicationItem <> "")

        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")

        ' Must run before SetLanguage, which walks m_Diag to fill in the translated names.
        InitDiagnosisFlexGrid(FG_Complete, Me.FunctionArguments(0).Value, m_Diag, a_env)

        ' The whole header row gets a centred copy of cell (0,0)'s style, added to the grid under
        ' the name "Gray".
        Dim cr As CellRange = FG_Complete.GetCellRange(0, 0, 0, (FG_Complete.Cols.Count - 1))
        Dim cs As C1.Win.C1FlexGrid.CellStyle
        cs = FG_Complete.Styles.Add("Gray", FG_Complete.GetCellStyle(0, 0))
        cs.TextAlign = TextAlignEnum.CenterCenter
        cr.Style = cs

        SetLanguage(a_env.Language)
        ' First drawing uses whatever values the arguments already hold, before any device read.
        UpdateGUI()
        If cbxCyclicUpdate.Enabled Then
            ' One read is started even with the box unchecked; when it finishes, the success
            ' handler sees the box clear and returns to NoAction.
            Read_CompleteStatus()
        Else
            m_State = eStates.NoAction
        End If
    End Sub

    Private Sub InitDiagnosisFlexGrid(ByVal a_fg As C1FlexGrid, ByVal a_TableName As String, ByRef a_Diag() As T_BitInfo, _
                                      ByVal a_env As IAppEnvironment)
        Dim valueString As String = GetValueListComplete(a_TableName, "Value", "Name", "Group", a_env)
        Dim valueList(,) As String = ValueListToArrayComplete(valueString)
        ' The array has three columns, so Length counts every cell: 40 rows give 120 cells, and
        ' 120 \ 3 = 40 bits.
        Dim cnt As Integer = valueList.Length \ 3
        ReDim a_Diag(cnt - 1)
        ' One extra row for the header.
        a_fg.Rows.Count = cnt + 1
        For i As Integer = 0 To cnt - 1
            a_Diag(i).Group = CType(valueList(i, 2), Integer)
            a_Diag(i).TableRow = i + 1
            ' Dictionary IDs are the table names with every "$" removed.
            a_Diag(i).DictionaryID = valueList(i, 1).Replace("$", "")
            ' Turns the bit index into a mask: "5" gives 1L << 5 = 32.
            a_Diag(i).BitStringPos = 1L << CInt(valueList(i, 0))
        Next
    End Sub

    Private Sub UpdateFlexGrid_1(ByVal a_FG As C1FlexGrid, ByVal a_DiagInfo() As T_BitInfo, ByVal a_DiagValue() As String)
        Dim BitStringPos As Long
        Dim BitValue As Boolean
        Dim AlarmWarningIndex As Integer
        Dim StatusInfo(NO_OF_STATUS_GROUPS - 1) As Long
        ' Each hex string becomes the Long status word for its group.
        For i As Integer = 0 To 21
            StatusInfo(i) = GetLongFromHex(a_DiagValue(i), False)
        Next
        For Each d As T_BitInfo In a_DiagInfo
            d.TableRow = 0
        Next
        ' value = true 
        AlarmWarningIndex = 1
        For i As Integer = 0 To a_DiagInfo.Length - 1
            BitStringPos = a_DiagInfo(i).BitStringPos
            BitValue = (StatusInfo(a_DiagInfo(i).Group) And BitStringPos) <> 0
            If BitValue Then
                ' Recording the row lets SetLanguage put each translated name on the row where its
                ' bit now appears.
                a_DiagInfo(i).TableRow = AlarmWarningIndex
                a_FG.Item(AlarmWarningIndex, 0) = a_DiagInfo(i).BitName
                a_FG.Item(AlarmWarningIndex, 1) = BitValue
                AlarmWarningIndex += 1
            End If
        Next
        ' value = false
        For i As Integer = 0 To a_DiagInfo.Length - 1
            BitStringPos = a_DiagInfo(i).BitStringPos
            BitValue = (StatusInfo(a_DiagInfo(i).Group) And BitStringPos) <> 0
            If Not BitValue Then
                a_DiagInfo(i).TableRow = AlarmWarningIndex
                a_FG.Item(AlarmWarningIndex, 0) = a_DiagInfo(i).BitName
                a_FG.Item(AlarmWarningIndex, 1) = BitValue
                AlarmWarningIndex += 1
            End If
        Next
    End Sub

    Private Sub UpdateFlexGrid_2(ByVal a_FG As C1FlexGrid, ByVal a_DiagInfo() As T_BitInfo, ByVal a_DiagValue() As String)
        Dim BitStringPos As Long
        Dim StatusInfo(NO_OF_STATUS_GROUPS - 1) As Long
        For i As Integer = 0 To 21
            StatusInfo(i) = GetLongFromHex(a_DiagValue(i), False)
        Next
        For i As Integer = 0 To a_DiagInfo.Length - 1
            BitStringPos = a_DiagInfo(i).BitStringPos
            a_FG.Item(i + 1, 0) = a_DiagInfo(i).BitName
            ' This writes the masked word rather than a Boolean, so a set bit 5 shows as 32 and a
            ' clear one as 0, in table order.
            a_FG.Item(i + 1, 1) = StatusInfo(a_DiagInfo(i).Group) And BitStringPos
        Next
    End Sub

    Private Sub UpdateGUI()
        Dim drs(NO_OF_STATUS_GROUPS - 1) As String
        For i As Integer = 0 To 21
            ' Status words sit in arguments 1 to 22, so argument 0 (the table name) is skipped.
            drs(i) = Me.FunctionArguments(1 + i).Value
        Next
        UpdateFlexGrid_1(FG_Complete, m_Diag, drs)
    End Sub

    Private Function OpenConnection(ByVal a_type As TValidateType) As Boolean
        If m_IsConnectionOpened Then
            ' An already open connection returns False as well, so the result does not tell a
            ' failure from a second call.
            Return False
        End If
        If Not IsNothing(Me.ICommunication) Then
            m_IsConnectionOpened = Me.ICommunication.openConnection(a_type)
        End If
        Return m_IsConnectionOpened
    End Function

    Private Sub CloseConnection()
        If m_IsConnectionOpened Then
            If Not IsNothing(Me.ICommunication) Then
                Me.ICommunication.closeConnection()
            End If
            ' The flag is cleared even without a communication object, so a later OpenConnection
            ' can try again.
            m_IsConnectionOpened = False
        End If
    End Sub

    Private m_State As eStates
    Private Sub Read_CompleteStatus()
        Dim a(NO_OF_STATUS_GROUPS - 1) As IFunctionArgument
        For i As Integer = 1 To NO_OF_STATUS_GROUPS
            a(i - 1) = Me.FunctionArguments(i)
        Next

        ' The state is set before the read starts because both completion handlers return early on
        ' NoAction.
        m_State = eStates.ReadCompleteStatus
        Me.ReadFromDevice(a)
    End Sub

    Private Sub FG_Complete_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG_Complete.Resize
        Dim a_fg As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)

        With a_fg
            ' Column 0 takes all but 100 pixels, which are left for the value column; narrower
            ' grids are left alone so the width never goes to zero or below.
            If .Width > 100 Then
                .Cols(0).Width = a_fg.Width - 100
            End If
        End With
    End Sub

    Private Sub cbxCyclicUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCyclicUpdate.CheckedChanged
        If cbxCyclicUpdate.Checked Then
            OpenConnection(TValidateType.online)
            ' A read still pending goes on into the cycle, so no second one is started beside it.
            If m_State = eStates.NoAction Then Read_CompleteStatus()
        End If
        UpdateGUI()
    End Sub

    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        If m_State = eStates.NoAction Then
            Return
        End If
        ' Starting the next read from the completion handler is what makes the update cyclic;
        ' there is no timer.
        If cbxCyclicUpdate.Checked Then
            Read_CompleteStatus()
        Else
            CloseConnection()
            m_State = eStates.NoAction
        End If
        ' Redraws from the argument values after every finished read.
        UpdateGUI()
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        If m_State = eStates.NoAction Then
            Return
        End If
        ' The state is cleared before the checkbox, so the CheckedChanged event raised by
        ' unchecking it only redraws and starts no read.
        m_State = eStates.NoAction
        cbxCyclicUpdate.Checked = False
        CloseConnection()
    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        cbxCyclicUpdate.Enabled = (Me.FunctionArguments(C_CompleteStatus).CommunicationItem <> "")
        If Not cbxCyclicUpdate.Enabled Then
            ' Unchecking stops the cycle; a read still pending then closes the connection when it
            ' finishes.
            cbxCyclicUpdate.Checked = False
        End If
    End Sub

End Class
