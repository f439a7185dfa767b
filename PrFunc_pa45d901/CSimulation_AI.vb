' Shows and edits a block's simulation, output, target and actual mode, scaling, limit and
' fail-safe values, all held in the function arguments indexed by SimData. The constructor loads
' code/text value lists into two-column string arrays, fills the combo boxes from them and copies
' argument values into the controls through UpdateGUI. Read, Write and Write+Read gather subsets
' of those arguments for the base class's ReadFromDevice and WriteToDevice. The base class's
' completion events then set button state, chain a read after a write and end the initial state.
' The target mode chosen in its combo box decides which input group is editable and what is
' written.
Imports PrFunc_pa45d901.GeneralUse.CUtils
Imports MIDETRA.DTM.PrivateFunctions
Imports DtmLib
Imports PrFunc_pa45d901.GeneralUse

Public Class CSimulation_AI
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

    ''' <summary>
    ''' Each value-list array has one row per entry: column 0 holds the numeric code as text, and
    ''' column 1 holds the display text, which may be a "$"-prefixed translator key.
    ''' </summary>
    Private m_Unit As String(,)
    Private m_SimEnabled As String(,)
    Private m_Quality As String(,)
    Private m_Status As String(,)
    Private m_FB_Mode As String(,)
    Private m_AI_FailSafeMode As String(,)

    ''' <summary>
    ''' Set by Write+Read and consumed by the success handler, which then issues ReadData instead of
    ''' re-enabling the buttons; an error or a rejected input clears it.
    ''' </summary>
    Private m_ReadAfterWrite As Boolean = False
    Private m_idx_ModeMAN As Integer
    Private m_idx_ModeAUTO As Integer
    Private m_idx_ModeOS As Integer
    Private m_idx_QualityOS As Integer

    ''' <summary>
    ''' Set in Close before Dispose, so Leave events raised while the form is torn down exit without
    ''' showing validation messages.
    ''' </summary>
    Private m_ControlToTerminate As Boolean = False

    ''' <summary>
    ''' Stays True until a transaction finishes on an unchanged channel; while True, unit labels are
    ''' blank and the write buttons stay disabled.
    ''' </summary>
    Private m_InitialState As Boolean = True
    ''' <summary>
    ''' Remembered so that a data update following a channel change can start a new read on its own.
    ''' </summary>
    Private m_btnRead_Pressed As Boolean = False

    ''' <summary>
    ''' Channel taken from the constructor arguments and compared after the first successful
    ''' transaction to detect a change.
    ''' </summary>
    Private m_ConnectedChannel As Integer

    ''' <summary>
    ''' Positions in the function-argument array handed to the constructor; the values must match
    ''' that array's order.
    ''' </summary>
    Enum SimData
        IdentNumberActive = 0
        CondensedStatusMode = 1

        UnitTable = 2
        QualityTable = 3
        StatusTable = 4

        QualityCondensedTable = 5

        OUT_Value = 6
        OUT_Quality = 7
        OUT_Status = 8

        OUT_Unit = 9

        OUT_Scale_0 = 10
        OUT_Scale_100 = 11

        SimEnabledTable = 12

        FB_ModeTable = 13

        AI_FailSafeModeTable = 14

        Channel = 15
        ChannelUnit = 16

        PV_Scale_0 = 17
        PV_Scale_100 = 18

        Sim_Enable = 19
        Sim_Value = 20
        Sim_Quality = 21
        Sim_Status = 22

        ActualMode = 23
        TargetMode = 24
        FailSafeMode = 25
        FailSafeValue = 26

        HiHi = 27
        Hi = 28
        Lo = 29
        LoLo = 30

    End Enum


    ''' <summary>
    ''' Full initialization path: the base class receives the arguments, then PrivateInit loads
    ''' value lists and fills the controls.
    ''' </summary>
    Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        MyBase.New(a_args, a_env)

        Me.InitializeComponent()
        PrivateInit(a_args, a_env)

    End Sub

    ''' <summary>
    ''' Without arguments PrivateInit does not run, so the value-list arrays stay unloaded.
    ''' </summary>
    Sub New()
        MyBase.New()
        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' The termination flag is set first so that Leave handlers fired during Dispose do nothing.
    ''' </summary>
    Public Overloads Overrides Function Close() As Boolean

        Me.m_ControlToTerminate = True
        Me.Dispose(True)

        Return (MyBase.Close())

    End Function

    ''' <summary>
    ''' Relabels every control from the translator and refills the combo boxes, because their
    ''' display texts may be "$" keys that depend on the language.
    ''' </summary>
    Public Overrides Sub SetLanguage(ByVal a_lng As String)
        Try
            MyBase.SetLanguage(a_lng)
            With Me.Translator
                Me.lblHeader.Text = "  " & .GetEntry("Sim_Header")
                Me.btnWriteRead.Text = .GetEntry("btn_WriteRead")
                Me.btnRead.Text = .GetEntry("btn_Read")
                Me.btnWrite.Text = .GetEntry("btn_Write")

                Me.lblSimulationData.Text = .GetEntry("Sim_SimulationData")
                Me.lblSimVal.Text = .GetEntry("Sim_Value")
                Me.lblSimQuality.Text = .GetEntry("Sim_Quality")
                Me.lblSimStatus.Text = .GetEntry("Sim_Status")
                Me.lblSimEnable.Text = .GetEntry("Sim_Enable")

                Me.lblAI_OUT.Text = .GetEntry("Sim_OutData")
                Me.lblAI_OUT_Val.Text = .GetEntry("Sim_Value")
                Me.lblAI_OUT_Quality.Text = .GetEntry("Sim_Quality")
                Me.lblAI_OUT_Status.Text = .GetEntry("Sim_Status")

                Me.lblAI_Config.Text = .GetEntry("Sim_AI_Config")
                Me.lblAI_Mode.Text = .GetEntry("Sim_AI_Mode")
                Me.lblAI_ActualMode.Text = .GetEntry("Sim_AI_ActualMode")
                Me.lblAI_TargetMode.Text = .GetEntry("Sim_AI_TargetMode")

                Me.lblScaling.Text = .GetEntry("Sim_Scaling")
                Me.lbl_0.Text = .GetEntry("Sim_0")
                Me.lbl_100.Text = .GetEntry("Sim_100")
                Me.lblPVScale.Text = .GetEntry("Sim_PVScale")
                Me.lblOUTScale.Text = .GetEntry("Sim_OUTScale")

                Me.lblLimits.Text = .GetEntry("Sim_Limits")
                Me.lblWarning.Text = .GetEntry("Sim_Warning")
                Me.lblAlarm.Text = .GetEntry("Sim_Alarm")
                Me.lblHiLim.Text = .GetEntry("Sim_HiLim")
                Me.lblLoLim.Text = .GetEntry("Sim_LoLim")

                Me.lblFailSafe.Text = .GetEntry("Sim_FailSafe")
                Me.lblFailSafeMode.Text = .GetEntry("Sim_FailSafeMode")
                Me.lblFailSafeVal.Text = .GetEntry("Sim_FailSafeVal")

                SetVListToCombobox(Me.cbxSimEnable, m_SimEnabled)
                SetVListToCombobox(Me.cbxSimQuality, m_Quality)
                SetVListToCombobox(Me.cbxSimStatus, m_Status)

                SetVListToCombobox(Me.cbxAI_OUT_Quality, m_Quality)
                SetVListToCombobox(Me.cbxAI_OUT_Status, m_Status)

                SetVListToCombobox(Me.cbxAI_ActualMode, m_FB_Mode)
                SetVListToCombobox(Me.cbxFailSafeMode, m_AI_FailSafeMode)

                SetVListToCombobox(Me.cbxAI_TargetMode, m_FB_Mode)
            End With


        Catch ex As Exception
            ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub
#Region "PrivateMethods"


    ''' <summary>
    ''' Order matters: value lists must be loaded before SetLanguage fills the combo boxes, and
    ''' UpdateGUI runs last because it selects entries in those boxes.
    ''' </summary>
    Private Sub PrivateInit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)

        Me.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_APP_AREA

        Me.lblHeader.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.Label2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.btnWriteRead.BackColor = System.Drawing.Color.Transparent
        Me.btnRead.BackColor = System.Drawing.Color.Transparent
        Me.btnWrite.BackColor = System.Drawing.Color.Transparent
        ' All buttons start disabled; DataToExternalControlUpdated enables Read once data is
        ' available.
        Me.SetButtonState(False)

        Me.LoadVListToArray(m_Unit, a_args(SimData.UnitTable).Value, a_env)
        Me.LoadVListToArray(m_SimEnabled, a_args(SimData.SimEnabledTable).Value, a_env)
        ' Reads Me.FunctionArguments, not a_args, to choose between the condensed and normal
        ' quality tables.
        Me.InitQualityArray(a_env)
        Me.LoadVListToArray(m_Status, a_args(SimData.StatusTable).Value, a_env)


        ' The mode table is loaded only to look up texts; the mode array itself keeps just the
        ' codes 8, 16 and 128 in fixed rows.
        Dim tmpList As String = GetValueList(a_args(SimData.FB_ModeTable).Value, "Value", "Name", a_env)
        Dim tmpArr As String(,) = ValueListToArray(tmpList)

        Me.m_ConnectedChannel = a_args(SimData.Channel).IntValue
        ' Bounds (2, 1) give three rows and two columns; a code missing from tmpArr leaves its
        ' text Nothing.
        Me.m_FB_Mode = New String(2, 1) {}
        Me.m_FB_Mode(0, 0) = "8"
        Me.m_FB_Mode(1, 0) = "16"
        Me.m_FB_Mode(2, 0) = "128"
        Dim index As Integer
        ' Length \ 2 is the row count because each row has two columns; for example, six elements
        ' give rows 0 to 2.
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
        Me.LoadVListToArray(m_AI_FailSafeMode, a_args(SimData.AI_FailSafeModeTable).Value, a_env)

        ' Dictionaries are added before SetLanguage so that its GetEntry calls can resolve the
        ' keys.
        Me.Translator.AddDictionaryFile("PrFunc_pa45d901")
        Me.Translator.AddDictionaryFile("DTMDataModel")


        Me.SetLanguage(a_env.Language)
        Me.UpdateGUI()

    End Sub

    ''' <summary>
    ''' ByRef replaces the caller's array with the one parsed from the named value list.
    ''' </summary>
    Private Sub LoadVListToArray(ByRef a_arr As String(,), ByVal a_TableName As String, ByVal a_env As IAppEnvironment)
        Dim list As String = GetValueList(a_TableName, "Value", "Name", a_env)
        a_arr = ValueListToArray(list)
    End Sub

    ''' <summary>
    ''' Rebuilds the items and keeps the previous index where it is still valid, unless a row's code
    ''' equals a_Val (0 by default). For example, with codes 1 and 0 and index 0 selected, the box
    ''' moves to index 1, the code-0 row.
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
            ' Texts starting with "$" are translator keys; the "$" is stripped before the lookup.
            If value.StartsWith("$") Then value = Me.Translator.GetEntry(value.Remove(0, 1))
            a_cbx.Items.Add(value)
            If CInt(a_arr(index, 0)) = a_Val Then tmp = index
        Next
        ' An index left out of range, such as -1 on an empty box before filling, falls back to the
        ' first item.
        If tmp < 0 Or tmp >= a_cbx.Items.Count Then tmp = 0
        a_cbx.SelectedIndex = tmp
    End Sub

    ''' <summary>
    ''' Returns the row of the first code equal to a_Val, or 0 if none matches. With the mode array
    ''' (8, 16, 128), 16 gives 1, and an unknown 4 gives 0, so the first entry is shown.
    ''' </summary>
    Private Function GetCorrespondingIndex(ByVal a_arr As String(,), ByVal a_Val As Integer) As Integer
        Dim listLen As Integer = a_arr.Length \ 2
        Dim index As Integer
        Dim tmp As Integer = 0

        For index = 0 To (listLen - 1)
            If CInt(a_arr(index, 0)) = a_Val Then
                tmp = index
                Exit For
            End If
        Next
        Return tmp

    End Function

    ''' <summary>
    ''' Returns the text for a code, translated if it starts with "$"; "NDEF" is returned when no
    ''' row matches.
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


    ''' <summary>
    ''' The condensed quality table is used only when the ident selector is not IFC090_Mode and the
    ''' condensed-status flag equals 1; otherwise the normal table is used.
    ''' </summary>
    Private Sub InitQualityArray(ByVal a_env As IAppEnvironment)
        Dim QualityTable As String

        If ((Me.FunctionArguments(SimData.IdentNumberActive).IntValue <> CLibTypes.e_IdentNumSelector.IFC090_Mode) And (Me.FunctionArguments(SimData.CondensedStatusMode).IntValue = 1)) Then
            QualityTable = Me.FunctionArguments(SimData.QualityCondensedTable).Value
        Else
            QualityTable = Me.FunctionArguments(SimData.QualityTable).Value
        End If

        Me.LoadVListToArray(m_Quality, QualityTable, a_env)

    End Sub

    ''' <summary>
    ''' Editability follows the target mode currently selected in its combo box, not the TargetMode
    ''' argument.
    ''' </summary>
    Private Sub UpdateGUI()
        Try

            Me.txtSimVal.Enabled = IsBlockMode_AUTO()
            Me.cbxSimQuality.Enabled = IsBlockMode_AUTO()
            Me.cbxSimStatus.Enabled = IsBlockMode_AUTO()
            Me.cbxSimEnable.Enabled = IsBlockMode_AUTO()

            Me.txtAI_OUT_Val.Enabled = IsBlockMode_MAN()
            Me.cbxAI_OUT_Quality.Enabled = IsBlockMode_MAN()
            Me.cbxAI_OUT_Status.Enabled = IsBlockMode_MAN()

            Dim unit As String = GetCorrespondingText(m_Unit, Me.FunctionArguments(SimData.ChannelUnit).IntValue)
            ' Unit codes are not trusted before the first completed transaction, so the labels
            ' stay empty.
            If Me.m_InitialState Then unit = ""
            Me.lblSimValUnit.Text = unit
            Me.lblPVScale_Unit.Text = unit

            unit = GetCorrespondingText(m_Unit, Me.FunctionArguments(SimData.OUT_Unit).IntValue)
            If Me.m_InitialState Then unit = ""
            Me.lblAI_OUT_Unit.Text = unit
            Me.lblOUTScale_Unit.Text = unit
            Me.lblHiHi_Unit.Text = unit
            Me.lblLo_Unit.Text = unit
            Me.lblFailSafeVal_Unit.Text = unit

            Me.cbxSimEnable.SelectedIndex = GetCorrespondingIndex(m_SimEnabled, Me.FunctionArguments(SimData.Sim_Enable).IntValue)
            Me.txtSimVal.Text = Me.FunctionArguments(SimData.Sim_Value).Value
            Me.cbxSimQuality.SelectedIndex = GetCorrespondingIndex(m_Quality, Me.FunctionArguments(SimData.Sim_Quality).IntValue)
            Me.cbxSimStatus.SelectedIndex = GetCorrespondingIndex(m_Status, Me.FunctionArguments(SimData.Sim_Status).IntValue)
            Me.txtPVScale_0.Text = Me.FunctionArguments(SimData.PV_Scale_0).Value
            Me.txtPVScale_100.Text = Me.FunctionArguments(SimData.PV_Scale_100).Value

            Me.txtOUTScale_0.Text = Me.FunctionArguments(SimData.OUT_Scale_0).Value
            Me.txtOUTScale_100.Text = Me.FunctionArguments(SimData.OUT_Scale_100).Value

            Me.txtAI_OUT_Val.Text = Me.FunctionArguments(SimData.OUT_Value).Value
            Me.cbxAI_OUT_Quality.SelectedIndex = GetCorrespondingIndex(m_Quality, Me.FunctionArguments(SimData.OUT_Quality).IntValue)
            Me.cbxAI_OUT_Status.SelectedIndex = GetCorrespondingIndex(m_Status, Me.FunctionArguments(SimData.OUT_Status).IntValue)

            ' Changing the target-mode index here raises SelectedIndexChanged, which calls
            ' UpdateGUI again; the nested call sets the same index, so no further event follows.
            Me.cbxAI_ActualMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, Me.FunctionArguments(SimData.ActualMode).IntValue)
            Me.cbxAI_TargetMode.SelectedIndex = GetCorrespondingIndex(m_FB_Mode, Me.FunctionArguments(SimData.TargetMode).IntValue)

            Me.txtHiHiVal.Text = Me.FunctionArguments(SimData.HiHi).Value
            Me.txtHiVal.Text = Me.FunctionArguments(SimData.Hi).Value
            Me.txtLoVal.Text = Me.FunctionArguments(SimData.Lo).Value
            Me.txtLoLoVal.Text = Me.FunctionArguments(SimData.LoLo).Value

            Me.cbxFailSafeMode.SelectedIndex = GetCorrespondingIndex(m_AI_FailSafeMode, Me.FunctionArguments(SimData.FailSafeMode).IntValue)
            Me.txtFailSafeVal.Text = Me.FunctionArguments(SimData.FailSafeValue).Value

        Catch ex As Exception
            ShowException(System.Reflection.MethodBase.GetCurrentMethod, ex, Me.AppEnvironment)
        End Try
    End Sub

    ''' <summary>
    ''' AUTO is the mode row with code "8" and MAN the row with "16"; with 128 selected, both input
    ''' groups are disabled.
    ''' </summary>
    Private Function IsBlockMode_AUTO() As Boolean
        Return (m_FB_Mode(Me.cbxAI_TargetMode.SelectedIndex, 0) = "8")
    End Function
    Private Function IsBlockMode_MAN() As Boolean
        Return (m_FB_Mode(Me.cbxAI_TargetMode.SelectedIndex, 0) = "16")
    End Function

#End Region

    ''' <summary>
    ''' Read always follows a_ena, but Write and Write+Read stay off during the initial state.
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

    ''' <summary>
    ''' Buttons are disabled until the base class raises a completion event; the values read land in
    ''' the listed argument entries.
    ''' </summary>
    Private Sub ReadData()
        Me.SetButtonState(False)
        ' Bounds 23 give 24 slots, including the ident and condensed-status arguments that
        ' InitQualityArray relies on.
        Dim args(23) As IFunctionArgument
        args(0) = Me.FunctionArguments(SimData.Sim_Enable)
        args(1) = Me.FunctionArguments(SimData.Sim_Value)
        args(2) = Me.FunctionArguments(SimData.Sim_Quality)
        args(3) = Me.FunctionArguments(SimData.Sim_Status)

        args(4) = Me.FunctionArguments(SimData.OUT_Value)
        args(5) = Me.FunctionArguments(SimData.OUT_Quality)
        args(6) = Me.FunctionArguments(SimData.OUT_Status)


        args(7) = Me.FunctionArguments(SimData.TargetMode)
        args(8) = Me.FunctionArguments(SimData.ActualMode)

        args(9) = Me.FunctionArguments(SimData.FailSafeMode)
        args(10) = Me.FunctionArguments(SimData.FailSafeValue)
        args(11) = Me.FunctionArguments(SimData.PV_Scale_0)
        args(12) = Me.FunctionArguments(SimData.PV_Scale_100)
        args(13) = Me.FunctionArguments(SimData.OUT_Scale_0)
        args(14) = Me.FunctionArguments(SimData.OUT_Scale_100)

        args(15) = Me.FunctionArguments(SimData.HiHi)
        args(16) = Me.FunctionArguments(SimData.Hi)
        args(17) = Me.FunctionArguments(SimData.Lo)
        args(18) = Me.FunctionArguments(SimData.LoLo)

        args(19) = Me.FunctionArguments(SimData.Channel)
        args(20) = Me.FunctionArguments(SimData.ChannelUnit)
        args(21) = Me.FunctionArguments(SimData.OUT_Unit)

        ' Arguments 0 and 1 are IdentNumberActive and CondensedStatusMode, read so that the
        ' quality table can be chosen again.
        args(22) = Me.FunctionArguments(0)
        args(23) = Me.FunctionArguments(1)
        MyBase.ReadFromDevice(args)

    End Sub

    ''' <summary>
    ''' The target mode is always written; AUTO adds the four simulation values and MAN adds the
    ''' three output values.
    ''' </summary>
    Private Sub WriteData()
        Dim args(0) As IFunctionArgument
        args(0) = Me.FunctionArguments(SimData.TargetMode)
        ' The code is taken from the mode array row matching the combo box index, for example
        ' index 1 gives 16.
        args(0).IntValue = CInt(m_FB_Mode(Me.cbxAI_TargetMode.SelectedIndex, 0))

        If Me.IsBlockMode_AUTO Then

            ' On invalid input the method returns before SetButtonState(False), so the buttons
            ' stay usable, and no read after the write is left pending.
            If Not IsNumeric(Me.txtSimVal.Text) Then
                FrameMessage(Me.AppEnvironment, "$msg_IncorrectSimValue", "$cpt_InputError", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
                Me.m_ReadAfterWrite = False
                Exit Sub
            End If
            ' Grows the array to five slots, 0 to 4: target mode plus the simulation enable,
            ' value, quality and status.
            ReDim Preserve args(0 + (3 + 1))
            args(1) = Me.FunctionArguments(SimData.Sim_Enable)
            args(1).IntValue = CInt(m_SimEnabled(Me.cbxSimEnable.SelectedIndex, 0))
            args(2) = Me.FunctionArguments(SimData.Sim_Value)
            args(2).DoubleValue = CDbl(Me.txtSimVal.Text)
            args(3) = Me.FunctionArguments(SimData.Sim_Quality)
            args(3).IntValue = CInt(m_Quality(Me.cbxSimQuality.SelectedIndex, 0))
            args(4) = Me.FunctionArguments(SimData.Sim_Status)
            args(4).IntValue = CInt(m_Status(Me.cbxSimStatus.SelectedIndex, 0))

        ElseIf Me.IsBlockMode_MAN Then
            If Not IsNumeric(Me.txtAI_OUT_Val.Text) Then
                FrameMessage(Me.AppEnvironment, "$msg_IncorrectSimValue", "$cpt_InputError", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
                Me.m_ReadAfterWrite = False
                Exit Sub
            End If

            ' Grows the array to four slots: target mode plus the output value, quality and
            ' status.
            ReDim Preserve args(0 + (2 + 1))

            args(1) = Me.FunctionArguments(SimData.OUT_Value)
            args(1).DoubleValue = CDbl(Me.txtAI_OUT_Val.Text)
            args(2) = Me.FunctionArguments(SimData.OUT_Quality)
            args(2).IntValue = CInt(m_Quality(Me.cbxAI_OUT_Quality.SelectedIndex, 0))
            args(3) = Me.FunctionArguments(SimData.OUT_Status)
            args(3).IntValue = CInt(m_Status(Me.cbxAI_OUT_Status.SelectedIndex, 0))
        End If

        ' In any other mode, such as 128, only the target mode is sent.
        Me.SetButtonState(False)
        Me.WriteToDevice(args)

    End Sub

    ''' <summary>
    ''' Validates the numeric fields when focus leaves them; on bad input it shows a message and
    ''' uses Undo to roll back the latest edit.
    ''' </summary>
    Private Sub TextBox_Leave(ByVal sender As System.Object, _
                   ByVal e As System.EventArgs) Handles txtSimVal.Leave, txtAI_OUT_Val.Leave
        Dim txtBox As TextBox = CType(sender, TextBox)

        If Me.m_ControlToTerminate Then Exit Sub
        If Not IsNumeric(txtBox.Text) Then
            FrameMessage(Me.AppEnvironment, "$msg_IncorrectInput", "$cpt_InputError", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
            If txtBox.CanUndo Then txtBox.Undo()
        End If
        ' Clearing the undo buffer makes the accepted text the point the next rejected edit
        ' returns to.
        txtBox.ClearUndo()
    End Sub


#Region "EventHandler"
    Private Sub cbxAI_OUT_Quality_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAI_OUT_Quality.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Stores the chosen mode code in the TargetMode argument immediately and refreshes which input
    ''' groups are enabled.
    ''' </summary>
    Private Sub cbxAI_TargetMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAI_TargetMode.SelectedIndexChanged
        Me.FunctionArguments(SimData.TargetMode).IntValue = CInt(m_FB_Mode(Me.cbxAI_TargetMode.SelectedIndex, 0))
        Me.UpdateGUI()
    End Sub

    ''' <summary>
    ''' The flag lets DataToExternalControlUpdated repeat the read if a channel change interrupts
    ''' the initial state.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Me.m_btnRead_Pressed = True
        Me.ReadData()
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Me.WriteData()
    End Sub


    ''' <summary>
    ''' Setting the flag before writing makes the success handler follow the write with a read.
    ''' </summary>
    Private Sub btnWriteRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteRead.Click
        Me.m_ReadAfterWrite = True
        Me.WriteData()
    End Sub
    ''' <summary>
    ''' On the first success, the quality table is chosen again from the freshly read selector
    ''' arguments and its combo boxes are refilled. A changed channel is stored and an update is
    ''' raised; the handler then returns, so the initial state and disabled buttons remain.
    ''' </summary>
    Private Sub OperationWithDevice_Success() Handles MyBase.CommTransactionsFinished
        If Me.m_InitialState Then
            Me.InitQualityArray(AppEnvironment)
            Me.SetVListToCombobox(Me.cbxSimQuality, m_Quality)
            Me.SetVListToCombobox(Me.cbxAI_OUT_Quality, m_Quality)
            If Me.m_ConnectedChannel <> Me.FunctionArguments(SimData.Channel).IntValue Then
                Me.m_ConnectedChannel = Me.FunctionArguments(SimData.Channel).IntValue
                Me.RaiseUpdateDataEvent()
                Return
            End If
            Me.m_InitialState = False
        End If


        ' A pending Write+Read turns the finished write into a read, and the buttons are enabled
        ' only after that read completes.
        If Me.m_ReadAfterWrite Then
            Me.m_ReadAfterWrite = False
            Me.ReadData()
        Else
            Me.SetButtonState(True)
            Me.UpdateGUI()
        End If
    End Sub
    ''' <summary>
    ''' Any failure cancels a pending chained read and returns control of the buttons to the user.
    ''' </summary>
    Private Sub OperationWithDevice_Error(ByVal a_args As ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError
        Me.m_ReadAfterWrite = False
        Me.SetButtonState(True)
    End Sub

    ''' <summary>
    ''' Buttons are enabled only when the Sim_Enable argument has a communication item; during the
    ''' initial state, a read the user already asked for is issued again.
    ''' </summary>
    Private Sub DataToExternalControlUpdated() Handles MyBase.UpdateDataToExternalControlFinished
        Me.SetButtonState(FunctionArguments(SimData.Sim_Enable).CommunicationItem <> "")
        Me.UpdateGUI()
        If Me.m_InitialState And Me.m_btnRead_Pressed Then
            Me.ReadData()
        End If
    End Sub
#End Region

End Class
