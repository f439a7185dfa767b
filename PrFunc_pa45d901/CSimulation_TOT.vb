Imports PrFunc_pa45d901.GeneralUse.CUtils
Imports MIDETRA.DTM.PrivateFunctions
Imports PrFunc_pa45d901.GeneralUse

''' <summary>
''' Page for an OUT value, its quality and status, and the target mode. PrivateInit builds the
''' code/name tables, SetLanguage fills the combo boxes from them and UpdateGUI copies the function
''' arguments into the controls. Read, Write and Write-and-Read start device transactions with all
''' buttons disabled. The two completion handlers re-enable them, and the first successful
''' transaction ends the initial state.
''' </summary>
Public Class CSimulation_TOT
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    ''' <summary>
    ''' Each table has one row per entry, with the numeric code as text in column 0 and the display
    ''' name in column 1. A leading "$" in the name marks a translator key.
    ''' </summary>
    Private m_Unit As String(,)
    Private m_Quality As String(,)
    Private m_Status As String(,)
    ''' <summary>
    ''' Always the three rows built in PrivateInit, so the SelectedIndex of the mode combo boxes is
    ''' also the row index.
    ''' </summary>
    Private m_FB_Mode As String(,)

    ''' <summary>
    ''' Set by Write-and-Read. It is cleared when the follow-up read starts, on a transaction error,
    ''' or when WriteData rejects the input.
    ''' </summary>
    Private m_ReadAfterWrite As Boolean = False
    Private m_ControlToTerminate As Boolean = False
    ''' <summary>
    ''' True until the first successful transaction. While it is set, the Write buttons stay
    ''' disabled and the unit label stays blank.
    ''' </summary>
    Private m_InitialState As Boolean = True

    ''' <summary>
    ''' These values index a_args and FunctionArguments, so their order must match the argument list
    ''' passed in.
    ''' </summary>
    Enum SimData
        IdentNumberActive = 0
        CondensedStatusMode = 1

        UnitTable = 2
        QualityTable = 3
        StatusTable = 4
        QualityCondensedTable = 5
        FB_ModeTable = 6

        OUT_Value = 7
        OUT_Quality = 8
        OUT_Status = 9
        OUT_Unit = 10

        ActualMode = 11
        TargetMode = 12
    End Enum


    ''' <summary>
    ''' InitializeComponent must run first because PrivateInit sets controls. PrivateInit ends with
    ''' SetLanguage and UpdateGUI.
    ''' </summary>
    Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)

        Me.InitializeComponent()
        PrivateInit(a_args, a_env)

    End Sub

    Sub New()
        MyBase.New()
        Me.InitializeComponent()

    End Sub

    Public Overloads Overrides Function Close() As Boolean

        ' As on the AI page, Leave events raised while disposing show no message boxes.
        Me.m_ControlToTerminate = True
        Me.Dispose(True)

        Return (MyBase.Close())

    End Function

    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)
            With Me.Translator
                Me.lblHeader.Text = "  " & .GetEntry("SimTot_Header")
                Me.btnWriteRead.Text = .GetEntry("btn_WriteRead")
                Me.btnRead.Text = .GetEntry("btn_Read")
                Me.btnWrite.Text = .GetEntry("btn_Write")

                Me.lblOUT.Text = .GetEntry("SimTot_OutData")
                Me.lblOUT_Val.Text = .GetEntry("Sim_Value")
                Me.lblOUT_Quality.Text = .GetEntry("Sim_Quality")
                Me.lblOUT_Status.Text = .GetEntry("Sim_Status")

                Me.lblMode.Text = .GetEntry("Sim_AI_Mode")
                Me.lblActualMode.Text = .GetEntry("Sim_AI_ActualMode")
                Me.lblTargetMode.Text = .GetEntry("Sim_AI_TargetMode")

                SetVListToCombobox(Me.cbxOUT_Quality, m_Quality)
                SetVListToCombobox(Me.cbxOUT_Status, m_Status)
                ' Refilling keeps the current selection, because the mode codes 8, 16 and 128
                ' never equal the default a_Val of 0. A selected index of 2 stays 2, and on the
                ' first fill the index moves from -1 to 0.
                SetVListToCombobox(Me.cbxActualMode, m_FB_Mode)
                SetVListToCombobox(Me.cbxTargetMode, m_FB_Mode)
            End With

        Catch ex As Exception
            ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub

#Region "PrivateMethods"

    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Dim tmpList As String
        Dim tmpArr As String(,)
        Dim index As Integer

        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA

        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.btnWriteRead.BackColor = System.Drawing.Color.Transparent
        Me.btnRead.BackColor = System.Drawing.Color.Transparent
        Me.btnWrite.BackColor = System.Drawing.Color.Transparent
        ' m_InitialState is still True here, so this call disables all three buttons.
        ' DataToExternalControlUpdated enables Read later.
        Me.SetButtonState(False)

        Me.LoadVListToArray(m_Unit, a_args(SimData.UnitTable).Value, a_env)
        ' The quality table is picked from the argument values as passed in.
        ' OperationWithDevice_Success picks it again once the device values have been read.
        Me.InitQualityArray(a_env)
        Me.LoadVListToArray(m_Status, a_args(SimData.StatusTable).Value, a_env)

        tmpList = GetValueList(a_args(SimData.FB_ModeTable).Value, "Value", "Name", a_env)
        tmpArr = ValueListToArray(tmpList)

        ' The modes 8 (AUTO), 16 (MAN) and 128 (O/S) are offered in this order, named from the
        ' FB_ModeTable value list, as on the AI page.
        Me.m_FB_Mode = New String(2, 1) {}
        Me.m_FB_Mode(0, 0) = "8"
        Me.m_FB_Mode(1, 0) = "16"
        Me.m_FB_Mode(2, 0) = "128"
        ' Length counts both columns, so a list of 5 rows has Length 10 and the loop runs over
        ' indexes 0 to 4. Codes are compared as text, so a list code of "08" would not match "8".
        For index = 0 To (tmpArr.Length \ 2) - 1
            If (m_FB_Mode(0, 0) = tmpArr(index, 0)) Then
                m_FB_Mode(0, 1) = tmpArr(index, 1)
            End If
            If (m_FB_Mode(1, 0) = tmpArr(index, 0)) Then
                m_FB_Mode(1, 1) = tmpArr(index, 1)
            End If
            If (m_FB_Mode(2, 0) = tmpArr(index, 0)) Then
                m_FB_Mode(2, 1) = tmpArr(index, 1)
            End If
        Next

        ' Both dictionaries are added before SetLanguage, whose GetEntry calls need them.
        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")

        Me.SetLanguage(a_env.Language)
        ' UpdateGUI comes after SetLanguage because it sets SelectedIndex on combo boxes that
        ' SetLanguage fills.
        Me.UpdateGUI()

    End Sub

    Private Sub LoadVListToArray(ByRef a_arr As String(,), ByVal a_TableName As String, ByVal a_env As IAppEnvironment)
        Dim list As String = GetValueList(a_TableName, "Value", "Name", a_env)
        a_arr = ValueListToArray(list)
    End Sub

    ''' <summary>
    ''' Rebuilds the items from column 1, translating "$" keys. The previous index is kept unless a
    ''' row code equals a_Val. When several rows match, the last one wins because the loop does not
    ''' stop early.
    ''' </summary>
    Private Sub SetVListToCombobox(ByVal a_cbx As ComboBox, ByVal a_arr As String(,), Optional ByVal a_Val As Integer = 0)
        Dim listLen As Integer = a_arr.Length \ 2
        Dim value As String
        Dim index As Integer
        Dim tmp As Integer
        tmp = a_cbx.SelectedIndex
        a_cbx.Items.Clear()
        For index = 0 To (listLen - 1)
            value = a_arr(index, 1)
            If value.StartsWith("$") Then value = Me.Translator.GetEntry(value.Remove(0, 1))
            a_cbx.Items.Add(value)
            If CInt(a_arr(index, 0)) = a_Val Then tmp = index
        Next
        ' An index outside the new item list, such as -1 on the first fill, falls back to 0.
        If tmp < 0 Or tmp >= a_cbx.Items.Count Then tmp = 0
        a_cbx.SelectedIndex = tmp
    End Sub

    ''' <summary>
    ''' Returns the first row whose code equals a_Val, or 0 when none does. For example, TargetMode
    ''' 16 gives row 1, while an unlisted code such as 4 gives row 0, so the AUTO entry shows.
    ''' </summary>
    Private Function GetCorrespondingIndex(ByVal a_arr As String(,), ByVal a_Val As Integer) As Integer
        Dim listLen As Integer = a_arr.Length \ 2
        Dim index As Integer
        Dim tmp As Integer = 0

        For index = 0 To (listLen - 1)
            ' CInt throws on a code that is not numeric. UpdateGUI, the only caller, catches this
            ' and shows it through ShowException.
            If CInt(a_arr(index, 0)) = a_Val Then
                tmp = index
                Exit For
            End If
        Next
        Return tmp

    End Function

    ''' <summary>
    ''' Returns the name of the first row with code a_Val, or "NDEF" when none matches. "NDEF" has
    ''' no "$" and is therefore returned as it is.
    ''' </summary>
    Private Function GetCorrespondingText(ByVal a_arr As String(,), ByVal a_Val As Integer) As String
        Dim listLen As Integer = a_arr.Length \ 2
        Dim index As Integer
        Dim tmp As String = "NDEF"

        For index = 0 To (listLen - 1)
            If CInt(a_arr(index, 0)) = a_Val Then
                tmp = a_arr(index, 1)
                Exit For
            End If
        Next

        If tmp.StartsWith("$") Then tmp = Me.Translator.GetEntry(tmp.Remove(0, 1))

        Return tmp

    End Function

    Private Sub InitQualityArray(ByVal a_env As IAppEnvironment)
        Dim QualityTable As String

        ' As on the AI page: the condensed table only when IdentNumberActive is not 128 and
        ' CondensedStatusMode is 1.
        If ((Me.FunctionArguments(SimData.IdentNumberActive).IntValue <> CLibTypes.e_IdentNumSelector.IFC090_Mode) And (Me.FunctionArguments(SimData.CondensedStatusMode).IntValue = 1)) Then
            QualityTable = Me.FunctionArguments(SimData.QualityCondensedTable).Value
        Else
            QualityTable = Me.FunctionArguments(SimData.QualityTable).Value
        End If

        ' LoadVListToArray replaces m_Quality, so the combo boxes keep their old items until
        ' SetVListToCombobox runs again.
        Me.LoadVListToArray(m_Quality, QualityTable, a_env)

    End Sub

    ''' <summary>
    ''' Sets the enabled states from the target combo box first, then loads every control from the
    ''' arguments. Setting cbxTargetMode.SelectedIndex to a new index raises
    ''' cbxTargetMode_SelectedIndexChanged, which stores that row's code and calls UpdateGUI again.
    ''' </summary>
    Private Sub UpdateGUI()
        Dim unit As String
        Try
            ' The OUT inputs are editable only with target MAN.
            Me.txtOUT_Val.Enabled = IsBlockMode_MAN()
            Me.cbxOUT_Quality.Enabled = IsBlockMode_MAN()
            Me.cbxOUT_Status.Enabled = IsBlockMode_MAN()

            ' The unit stays blank until the first successful read.
            unit = GetCorrespondingText(m_Unit, Me.FunctionArguments(SimData.OUT_Unit).IntValue)
            If Me.m_InitialState Then unit = ""
            Me.lblOUT_Unit.Text = unit

            Me.txtOUT_Val.Text = Me.FunctionArguments(SimData.OUT_Value).Value
            Me.cbxOUT_Quality.SelectedIndex = GetCorrespondingIndex(m_Quality, Me.FunctionArguments(SimData.OUT_Quality).IntValue)
            Me.cbxOUT_Status.SelectedIndex = GetCorrespondingIndex(m_Status, Me.FunctionArguments(SimData.OUT_Status).IntValue)

            Me.cbxActualMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, Me.FunctionArguments(SimData.ActualMode).IntValue)
            ' An unlisted TargetMode such as 4 selects row 0. If that changes the index, the
            ' handler stores 8 in TargetMode.
            Me.cbxTargetMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, Me.FunctionArguments(SimData.TargetMode).IntValue)

        Catch ex As Exception
            ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub

    Private Function IsBlockMode_MAN() As Boolean
        Return (m_FB_Mode(Me.cbxTargetMode.SelectedIndex, 0) = "16")
    End Function

#End Region

    ''' <summary>
    ''' Write buttons stay disabled until the first read has succeeded. Read always follows a_ena.
    ''' </summary>
    Private Sub SetButtonState(ByVal a_ena As Boolean)
        If Me.m_InitialState Then
            Me.btnWriteRead.Enabled = False
            Me.btnWrite.Enabled = False
        Else
            Me.btnWriteRead.Enabled = a_ena
            Me.btnWrite.Enabled = a_ena
        End If
        Me.btnRead.Enabled = a_ena
    End Sub

    Private Sub ReadData()
        ' Disabling the buttons first keeps a second transaction from starting. A completion
        ' handler enables them again.
        Me.SetButtonState(False)
        ' The last two slots carry IdentNumberActive and CondensedStatusMode, so that the first
        ' read can choose the quality table again.
        Dim args(7) As IFunctionArgument
        args(0) = Me.FunctionArguments(SimData.OUT_Value)
        args(1) = Me.FunctionArguments(SimData.OUT_Quality)
        args(2) = Me.FunctionArguments(SimData.OUT_Status)
        args(3) = Me.FunctionArguments(SimData.OUT_Unit)
        args(4) = Me.FunctionArguments(SimData.TargetMode)
        args(5) = Me.FunctionArguments(SimData.ActualMode)
        args(6) = Me.FunctionArguments(SimData.IdentNumberActive)
        args(7) = Me.FunctionArguments(SimData.CondensedStatusMode)
        MyBase.ReadFromDevice(args)

    End Sub

    Private Sub WriteData()
        ' The target mode is always written; MAN adds the three OUT values.
        Dim args(0) As IFunctionArgument
        args(0) = Me.FunctionArguments(SimData.TargetMode)
        ' The code comes from the selected row, so index 1 writes 16.
        args(0).IntValue = CInt(m_FB_Mode(Me.cbxTargetMode.SelectedIndex, 0))

        If Me.IsBlockMode_MAN Then
            ' Invalid text stops the whole write, target mode included, and leaves the buttons as
            ' they were.
            If Not IsNumeric(Me.txtOUT_Val.Text) Then
                FrameMessage(Me.AppEnvironment, "$msg_IncorrectSimValue", "$cpt_InputError", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
                Me.m_ReadAfterWrite = False
                Exit Sub
            End If

            ' Bound 3 gives four slots, and Preserve keeps the target mode in args(0).
            ReDim Preserve args(3)
            args(1) = Me.FunctionArguments(SimData.OUT_Value)
            args(1).DoubleValue = CDbl(Me.txtOUT_Val.Text)
            args(2) = Me.FunctionArguments(SimData.OUT_Quality)
            args(2).IntValue = CInt(m_Quality(Me.cbxOUT_Quality.SelectedIndex, 0))
            args(3) = Me.FunctionArguments(SimData.OUT_Status)
            args(3).IntValue = CInt(m_Status(Me.cbxOUT_Status.SelectedIndex, 0))
        End If

        Me.SetButtonState(False)
        Me.WriteToDevice(args)

    End Sub

    Private Sub TextBox_Leave(ByVal sender As System.Object, _
                   ByVal e As System.EventArgs) Handles txtOUT_Val.Leave
        Dim txtBox As TextBox = CType(sender, TextBox)

        ' As on the AI page, invalid text is reverted to the value before the edit when possible.
        If Me.m_ControlToTerminate Then Exit Sub
        If Not IsNumeric(txtBox.Text) Then
            FrameMessage(Me.AppEnvironment, "$msg_IncorrectInput", "$cpt_InputError", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
            If txtBox.CanUndo Then txtBox.Undo()
        End If
        ' ClearUndo runs after valid and invalid text alike, so the next Undo cannot go back past
        ' this point.
        txtBox.ClearUndo()
    End Sub

#Region "EventHandler"

    ''' <summary>
    ''' UpdateGUI selects the same index again from the stored code, so this handler does not run a
    ''' second time.
    ''' </summary>
    Private Sub cbxTargetMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxTargetMode.SelectedIndexChanged
        Me.FunctionArguments(SimData.TargetMode).IntValue = CInt(m_FB_Mode(Me.cbxTargetMode.SelectedIndex, 0))
        Me.UpdateGUI()
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Me.ReadData()
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Me.WriteData()
    End Sub

    Private Sub btnWriteRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteRead.Click
        ' The flag is set before WriteData, which clears it again if the input is rejected.
        Me.m_ReadAfterWrite = True
        Me.WriteData()
    End Sub

    ''' <summary>
    ''' After the first read the quality list is chosen again from the modes just read.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        If Me.m_InitialState Then
            Me.InitQualityArray(AppEnvironment)
            ' Only the quality combo box depends on this table. UpdateGUI below then selects from
            ' the argument just read, since the Write buttons are still disabled in the initial
            ' state.
            Me.SetVListToCombobox(Me.cbxOUT_Quality, m_Quality)
            Me.m_InitialState = False
        End If

        ' After Write-and-Read, the buttons stay disabled while the follow-up read runs, and that
        ' read's own success enables them.
        If Me.m_ReadAfterWrite Then
            Me.m_ReadAfterWrite = False
            Me.ReadData()
        Else
            Me.SetButtonState(True)
            Me.UpdateGUI()
        End If
    End Sub

    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        Me.m_ReadAfterWrite = False
        Me.SetButtonState(True)
    End Sub

    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        ' The buttons are enabled only when the total has a communication item assigned.
        Me.SetButtonState(FunctionArguments(SimData.OUT_Value).CommunicationItem <> "")
        Me.UpdateGUI()
    End Sub

#End Region

End Class
