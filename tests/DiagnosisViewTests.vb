Imports C1.Win.C1FlexGrid

''' <summary>The diagnosis views (V3, V6, V9, V10, V12), opened from the frame on a device stand-in.</summary>
Public Class DiagnosisViewTests

    Private Shared Function DiagnosisArgs(ByVal a_identItem As String) As IFunctionArgument()
        ' The ident argument's communication item is a parameter, so a test can name an item the
        ' device lacks and make the read fail.
        Return Args("DiagStdTable|DIAG_STD", "DiagStd|||DIAGNOSIS", "DiagStdMask|FFFFFFFF", "DiagExtTable|DIAG_EXT", "DiagExt|||DIAGNOSIS_EXT",
                    "DiagExtMask|FFFFFFFFFFFF", "IdentNumberActive|||" & a_identItem, "CondensedStatusMode|||COND_STATUS", "DiagStdCondensedTable|DIAG_STD_CONDENSED")
    End Function

    <Fact>
    Public Sub V3_Diagnosis_ReadsTheModeThenTheFlags_ActiveFirst_AndUpdatesCyclically()
        ' Two hex words give the standard and extended flag sets that the grids must show.
        Dim device = Connect("IDENT=1", "COND_STATUS=0", "DIAGNOSIS=21000000", "DIAGNOSIS_EXT=000200000000")
        Dim view = Open("ViewDiagnosis", DiagnosisArgs("IDENT"), Env())
        Dim std = Find(Of C1FlexGrid)(view, "FG_Std")
        Dim ext = Find(Of C1FlexGrid)(view, "FG_Ext")
        ' The grid has been read once row 1 of the state column shows True.
        Pump(Function() Column(std, 1)(1) = "True")
        ' The two active flags come before the inactive one, whatever their order in the table.
        Assert.Equal({"Hardware failure electronics", "Measurement failure", "Hardware failure mechanics"}, Column(std, 0).Take(3).ToArray())
        Assert.Equal({"True", "True", "False"}, Column(std, 1).Take(3).ToArray())
        Assert.Equal("Flow over range", Column(ext, 0)(0))
        AssertLanguageKeepsTheRows(view, std)

        Dim cyclic = Find(Of CheckBox)(view, "cbxCyclicUpdate")
        cyclic.Checked = True
        Edit(device, "DIAGNOSIS", "00200000")
        ' With cyclic update on, a device edit reaches the grid without a button press.
        Pump(Function() Column(std, 0)(0) = "Maintenance required")
        cyclic.Checked = False
        Idle()
        ' This edit comes after the box was cleared and the view went idle, so the grid must keep
        ' showing the old flag.
        Edit(device, "DIAGNOSIS", "01000000")
        Idle()
        Assert.Equal("Maintenance required", Column(std, 0)(0))
        ' The expected count matches the number of flag grids in each view here: 2 for this view
        ' and V9, and 1 for V6, V10 and V12.
        Assert.Equal(2, ReadsFinishingAfterRetick(view))
    End Sub

    <Fact>
    Public Sub V3_Diagnosis_CondensedModeTakesTheCondensedTable()
        Connect("IDENT=1", "COND_STATUS=1", "DIAGNOSIS=02000000", "DIAGNOSIS_EXT=000000000000")
        Dim view = Open("ViewDiagnosis", DiagnosisArgs("IDENT"), Env())
        Dim std = Find(Of C1FlexGrid)(view, "FG_Std")
        ' COND_STATUS = 1 switches to DIAG_STD_CONDENSED, which gives exactly three rows.
        Pump(Function() Column(std, 0).Length = 3 AndAlso Column(std, 0)(0) = "Maintenance demanded")
    End Sub

    <Fact>
    Public Sub V3_Diagnosis_ReadErrorStopsTheCyclicUpdate()
        Connect("COND_STATUS=0", "DIAGNOSIS=21000000", "DIAGNOSIS_EXT=000200000000")
        ' NOT_HELD is not on the device, so the ident read fails.
        Dim view = Open("ViewDiagnosis", DiagnosisArgs("NOT_HELD"), Env())
        Dim cyclic = Find(Of CheckBox)(view, "cbxCyclicUpdate")
        cyclic.Checked = True
        ' The view clears the cyclic box itself after the failed read.
        Pump(Function() Not cyclic.Checked)
        ' The failure also leaves the device connection closed.
        Assert.False(Device.CDevice.Connected.IsOpen)
    End Sub

    <Fact>
    Public Sub V6_DisplayMessages_OneRowPerSetBitInTheirOrder()
        ' Each table/value pair gives one group; APP and CHK are 0 and add no rows.
        Connect("ERR=2", "APP=0", "UNC=4", "CHK=0", "INFO=1")
        Dim view = Open("ViewDisplayMessages", Args("T|DISP_ERRORS", "V|||ERR", "T|DISP_APPLICATION", "V|||APP", "T|DISP_UNCERTAIN", "V|||UNC",
                                                   "T|DISP_CHECKS", "V|||CHK", "T|DISP_INFORMATION", "V|||INFO"), Env())
        Dim grid = Find(Of C1FlexGrid)(view, "FG_Table")
        Pump(Function() Column(grid, 0)(0) = "F Field coil")
        ' The rows follow the order of the argument pairs, and the prefix letter marks the group;
        ' the fourth row is present but empty.
        Assert.Equal({"F Field coil", "S Flow over range", "I Display", ""}, Column(grid, 0).Take(4).ToArray())
        AssertLanguageKeepsTheRows(view, grid)
        Assert.Equal(1, ReadsFinishingAfterRetick(view))
    End Sub

    <Fact>
    Public Sub V9_InternalDiagnosis_ReadsOnOpen()
        Connect("INT_STD=44000000", "INT_EXT=0001")
        Dim view = Open("ViewInternalDiagnosis", Args("T|DIAG_INTERN_STD", "V|||INT_STD", "T|DIAG_INTERN_EXT", "V|||INT_EXT"), Env())
        Dim std = Find(Of C1FlexGrid)(view, "FG_Std")
        Pump(Function() Column(std, 1)(1) = "True")
        Assert.Equal({"EEPROM", "Watchdog reset", "A/D converter"}, Column(std, 0))
        AssertLanguageKeepsTheRows(view, std)
        ' The grid shows its caption and one whole flag; Down reaches the others.
        Dim rows = CType(std.Controls(0), DataGridView)
        Assert.Equal(1, rows.DisplayedRowCount(False))
        Press(std, Keys.Down)
        Press(std, Keys.Down)
        ' Two Down presses from the first row reach index 2, so the rows that do not fit can still
        ' be reached by keyboard.
        Assert.Equal(2, rows.CurrentCell.RowIndex)
        Assert.Equal({"Timer", "Stack check"}, Column(Find(Of C1FlexGrid)(view, "FG_Ext"), 0))
        Assert.Equal(2, ReadsFinishingAfterRetick(view))
    End Sub

    Private Shared Function CompleteStatusArgs() As IFunctionArgument()
        ' One table argument, then 22 group arguments G0 to G21 bound to the items GROUP0 to
        ' GROUP21.
        Return Args({"T|COMPLETE_STATUS"}.Concat(Enumerable.Range(0, 22).Select(Function(g) "G" & g & "|||GROUP" & g)).ToArray())
    End Function

    Private Shared Function CompleteStatusDevice(ByVal a_group1 As String) As String()
        ' Only GROUP1 varies; GROUP21 is always "04", which alone gives the "Simulation active"
        ' row (see V10_CompleteStatus_CyclicUpdate).
        Return Enumerable.Range(0, 22).Select(Function(g) "GROUP" & g & "=" & If(g = 1, a_group1, If(g = 21, "04", "00"))).ToArray()
    End Function

    <Fact>
    Public Sub V10_CompleteStatus_FlagsByGroup_BothFunctions()
        ' Both function names are run on the same input and must give the same rows.
        For Each name As String In {"ViewCompleteStatus", "ViewGDC_LongStatus"}
            Connect(CompleteStatusDevice("08"))
            Dim view = Open(name, CompleteStatusArgs(), Env())
            Dim grid = Find(Of C1FlexGrid)(view, "FG_Complete")
            Pump(Function() Column(grid, 1)(1) = "True")
            Assert.Equal({"Flow over range", "Simulation active", "Electronics", "Field coil", "Empty pipe"}, Column(grid, 0))
            AssertLanguageKeepsTheRows(view, grid)
        Next
    End Sub

    <Fact>
    Public Sub V10_CompleteStatus_CyclicUpdate()
        Dim device = Connect(CompleteStatusDevice("00"))
        Dim view = Open("ViewCompleteStatus", CompleteStatusArgs(), Env())
        Dim grid = Find(Of C1FlexGrid)(view, "FG_Complete")
        Pump(Function() Column(grid, 0)(0) = "Simulation active")
        Assert.Equal(1, ReadsFinishingAfterRetick(view))
        Find(Of CheckBox)(view, "cbxCyclicUpdate").Checked = True
        Edit(device, "GROUP1", "01")
        Pump(Function() Column(grid, 0)(0) = "Empty pipe")
    End Sub

    <Fact>
    Public Sub V12_AlarmStatus_ShowsTheParameterUpdateBit_BothFunctions_AndUpdatesCyclically()
        ' Declared outside the loop so the checks after it use the last view opened, the one for
        ' ViewAlarms.
        Dim device As String = Nothing
        Dim view As Control = Nothing
        Dim grid As C1FlexGrid = Nothing
        For Each name As String In {"ViewAlarmStatus", "ViewAlarms"}
            device = Connect("ALARM_SUM=32768")
            view = Open(name, Args("FB|AI 1", "AlarmSum|0||ALARM_SUM"), Env())
            grid = Find(Of C1FlexGrid)(view, "FG_AlarmSum")
            Pump(Function() Convert.ToString(grid(1, 1)) = "True")
            Assert.Equal("Parameter update", grid(1, 0))
            ' The FB argument's value appears in the header in parentheses.
            Assert.Contains("(AI 1)", Find(Of Label)(view, "lblHeader").Text)
        Next
        Assert.Equal(1, ReadsFinishingAfterRetick(view))
        ' The first read after the check leaves the next one going.
        Find(Of CheckBox)(view, "cbxCyclicUpdate").Checked = True
        Idle()
        Edit(device, "ALARM_SUM", "1")
        ' ALARM_SUM = 1 no longer sets the parameter-update flag, so row 1 turns False.
        Pump(Function() Convert.ToString(grid(1, 1)) = "False")
    End Sub

End Class
