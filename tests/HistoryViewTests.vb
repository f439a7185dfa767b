Imports C1.Win.C1FlexGrid

''' <summary>The views that write to the device (V4, V7, V8, V11), opened from the frame on a device stand-in.</summary>
Public Class HistoryViewTests

    Private Shared Function HistoryArgs(ByVal a_accessLevel As Integer, ByVal a_identItem As String) As IFunctionArgument()
        ' The password argument carries the value 1234, which is written to the PASSWORD item; the
        ' access level is a plain value, 0 or 1.
        Return Args("ServicePassword|1234||PASSWORD", "AccessLevel|" & a_accessLevel, "DiagStdTable|DIAG_STD", "DiagStdHistory|||HIST_STD",
                    "DiagExtTable|DIAG_EXT", "DiagExtHistory|||HIST_EXT", "IdentNumberActive|||" & a_identItem, "CondensedStatusMode|||COND_STATUS",
                    "DiagStdCondensedTable|DIAG_STD_CONDENSED")
    End Function

    Private Shared Function HistoryDevice() As String
        ' PASSWORD starts at 0, so the tests can see when 1234 has been written.
        Return Connect("PASSWORD=0", "IDENT=1", "COND_STATUS=0", "HIST_STD=21000000", "HIST_EXT=000200000000")
    End Function

    <Fact>
    Public Sub V7_DiagnosisHistory_ResetAll()
        Dim device = HistoryDevice()
        Dim view = Open("ViewDiagnosisHistory", HistoryArgs(1, "IDENT"), Env())
        Dim resetAll = Find(Of Button)(view, "btnResetAllFlags")
        ' The reset button is enabled once the first read has finished.
        Pump(Function() resetAll.Enabled)
        resetAll.PerformClick()
        Pump(Function() resetAll.Enabled)
        ' The password goes out first, then each history is cleared to zeros of the same width: 8
        ' hex digits for the standard set and 12 for the extended.
        Assert.Equal({"1234", "00000000", "000000000000"}, {DeviceValue(device, "PASSWORD"), DeviceValue(device, "HIST_STD"), DeviceValue(device, "HIST_EXT")})
        Assert.Equal("False", Convert.ToString(Find(Of C1FlexGrid)(view, "FG_Std")(1, 1)))
        ' After a reset-all there is no "reset marked" button to show.
        Assert.False(Find(Of Button)(view, "btnResetMarkedFlags").Visible)
    End Sub

    <Fact>
    Public Sub V7_DiagnosisHistory_MarkingNeedsAccessLevel1()
        HistoryDevice()
        Dim env = FrameCalls.Env()
        Dim view = Open("ViewDiagnosisHistory", HistoryArgs(0, "IDENT"), env)
        Dim std = Find(Of C1FlexGrid)(view, "FG_Std")
        Pump(Function() Find(Of Button)(view, "btnUpdate").Enabled)
        ' At access level 0 reset-all stays disabled even after the read.
        Assert.False(Find(Of Button)(view, "btnResetAllFlags").Enabled)
        AssertLanguageKeepsTheRows(view, std)
        Click(std, 1, 2)
        ' Column 2 holds the reset mark; at level 0 the click does not set it.
        Assert.Equal("False", Convert.ToString(std(1, 2)))
        ' Instead, the refusal is written as a message.
        Assert.Contains("Please enter the service password first.", Messages(env))
    End Sub

    <Fact>
    Public Sub V7_DiagnosisHistory_UpdateClearsTheResetMarks()
        Dim device = HistoryDevice()
        Dim view = Open("ViewDiagnosisHistory", HistoryArgs(1, "IDENT"), Env())
        Dim std = Find(Of C1FlexGrid)(view, "FG_Std")
        Dim update = Find(Of Button)(view, "btnUpdate")
        Pump(Function() update.Enabled)
        Click(std, 2, 2)
        ' At level 1 the click does set the mark.
        Assert.Equal("True", Convert.ToString(std(2, 2)))
        ' Measurement failure goes out, and row 2 then shows another flag.
        Edit(device, "HIST_STD", "01000000")
        update.PerformClick()
        Pump(Function() update.Enabled)
        ' After Update the grid is rebuilt from the new device value, so row 2 now holds a
        ' different flag.
        Assert.Equal("Hardware failure mechanics", std(2, 0))
        ' Rebuilding clears every mark.
        Assert.DoesNotContain("True", Column(std, 2))
    End Sub

    <Fact>
    Public Sub V7_DiagnosisHistory_ReadErrorGivesTheButtonsBack()
        ' HIST_EXT is missing, so a read fails part-way.
        Connect("PASSWORD=0", "IDENT=1", "COND_STATUS=0", "HIST_STD=21000000")
        Dim view = Open("ViewDiagnosisHistory", HistoryArgs(1, "IDENT"), Env())
        ' Both buttons are enabled again despite the error.
        Pump(Function() Find(Of Button)(view, "btnUpdate").Enabled AndAlso Find(Of Button)(view, "btnResetAllFlags").Enabled)
        Assert.False(Device.CDevice.Connected.IsOpen)
    End Sub

    <Fact>
    Public Sub V8_InternalHistory_UpdateAndResetAll()
        Dim device = HistoryDevice()
        Dim view = Open("ViewDiagInternHistory", HistoryArgs(1, "IDENT"), Env())
        Dim std = Find(Of C1FlexGrid)(view, "FG_Std")
        Dim resetAll = Find(Of Button)(view, "btnResetAllFlags")
        ' As in V7, the reset button stays disabled until the first read has finished.
        Pump(Function() resetAll.Enabled)
        Assert.Equal("Hardware failure electronics", Column(std, 0)(0))
        AssertLanguageKeepsTheRows(view, std)
        resetAll.PerformClick()
        Pump(Function() resetAll.Enabled)
        ' Same write order as V7: the password first, then both histories cleared.
        Assert.Equal({"1234", "00000000", "000000000000"}, {DeviceValue(device, "PASSWORD"), DeviceValue(device, "HIST_STD"), DeviceValue(device, "HIST_EXT")})
    End Sub

    <Fact>
    Public Sub V8_InternalHistory_ResetStoppedAtThePasswordShowsTheDeviceFlags()
        ' No PASSWORD item, so the reset fails at its first write.
        Dim device = Connect("IDENT=1", "COND_STATUS=0", "HIST_STD=21000000", "HIST_EXT=000200000000")
        Dim view = Open("ViewDiagInternHistory", HistoryArgs(1, "IDENT"), Env())
        Dim std = Find(Of C1FlexGrid)(view, "FG_Std")
        Dim resetAll = Find(Of Button)(view, "btnResetAllFlags")
        Pump(Function() resetAll.Enabled)
        resetAll.PerformClick()
        Pump(Function() resetAll.Enabled)
        ' The history on the device is left as it was.
        Assert.Equal("21000000", DeviceValue(device, "HIST_STD"))
        ' The grid shows the device's flags with their states, not zeros.
        Assert.Equal({"Hardware failure electronics|True", "Measurement failure|True", "Hardware failure mechanics|False"},
                     Enumerable.Range(1, 3).Select(Function(r) std(r, 0) & "|" & Convert.ToString(std(r, 1))).ToArray())
    End Sub

    <Fact>
    Public Sub V8_InternalHistory_CondensedModeTakesTheCondensedTable_ResetAllNeedsAccessLevel1()
        Connect("PASSWORD=0", "IDENT=1", "COND_STATUS=1", "HIST_STD=02000000", "HIST_EXT=000000000000")
        Dim view = Open("ViewDiagInternHistory", HistoryArgs(0, "IDENT"), Env())
        Dim std = Find(Of C1FlexGrid)(view, "FG_Std")
        ' COND_STATUS = 1 switches to the condensed table with three rows.
        Pump(Function() Find(Of Button)(view, "btnUpdate").Enabled AndAlso Column(std, 0)(0) = "Maintenance demanded")
        Assert.Equal(3, Column(std, 0).Length)
        ' As in V7, reset-all needs access level 1.
        Assert.False(Find(Of Button)(view, "btnResetAllFlags").Enabled)
    End Sub

    <Fact>
    Public Sub V11_CompleteStatusHistory_UpdateAndResetAll()
        ' One password item and 22 history groups; only HIST1 is nonzero.
        Dim device = Connect({"PASSWORD=0"}.Concat(Enumerable.Range(0, 22).Select(Function(g) "HIST" & g & "=" & If(g = 1, "09", "00"))).ToArray())
        Dim view = Open("ViewDiagCompleteStatusHistory",
                        Args({"ServicePassword|1234||PASSWORD", "AccessLevel|1", "T|COMPLETE_STATUS"}.Concat(Enumerable.Range(0, 22).Select(Function(g) "G" & g & "|||HIST" & g)).ToArray()), Env())
        Dim grid = Find(Of C1FlexGrid)(view, "FG_Complete_History")
        Dim resetAll = Find(Of Button)(view, "btnResetAllFlags")
        Pump(Function() resetAll.Enabled)
        ' The active flags of HIST1's value 09 are listed first.
        Assert.Equal({"Empty pipe", "Flow over range"}, Column(grid, 0).Take(2).ToArray())
        AssertLanguageKeepsTheRows(view, grid)
        resetAll.PerformClick()
        Pump(Function() resetAll.Enabled)
        ' The cleared group is written with 8 digits even though it was read as 2.
        Assert.Equal("00000000", DeviceValue(device, "HIST1"))
        Assert.Equal("False", Convert.ToString(grid(1, 1)))
    End Sub

    Private Shared Function OriginalArgs(ByVal a_accessLevel As Integer) As IFunctionArgument()
        ' Masks and originals come from device items, unlike DiagnosisArgs, which passes the masks
        ' as literal values.
        Return Args("ServicePassword|1234||PASSWORD", "AccessLevel|" & a_accessLevel, "DiagStdTable|DIAG_STD", "DiagExtTable|DIAG_EXT",
                    "DiagStdOrg|||ORG_STD", "DiagExtOrg|||ORG_EXT", "DiagStdMask|||MASK_STD", "DiagExtMask|||MASK_EXT",
                    "IdentNumberActive|||IDENT", "CondensedStatusMode|||COND_STATUS", "DiagStdCondensedTable|DIAG_STD_CONDENSED")
    End Function

    <Fact>
    Public Sub V4_OriginalDiagnosis_WritesPasswordThenMasksThenReadsBack()
        Dim device = Connect("PASSWORD=0", "IDENT=1", "COND_STATUS=0", "ORG_STD=21000000", "ORG_EXT=000000000000", "MASK_STD=FFFFFFFF", "MASK_EXT=FFFFFFFFFFFF")
        Dim view = Open("ViewOriginalDiagnosis", OriginalArgs(1), Env())
        Dim std = Find(Of C1FlexGrid)(view, "FG_Std")
        Dim writeMasks = Find(Of Button)(view, "btnWriteMasks")
        Pump(Function() writeMasks.Enabled)
        ' Row 1 shows the active flag, its state True and its filter True, the last taken from the
        ' all-F mask.
        Assert.Equal({"Hardware failure electronics", "True", "True"}, {Column(std, 0)(0), Column(std, 1)(0), Column(std, 2)(0)})
        AssertLanguageKeepsTheRows(view, std)
        ' Clearing the filter of the active flag takes its bit out of the mask.
        Click(std, 1, 2)
        writeMasks.PerformClick()
        Pump(Function() writeMasks.Enabled)
        ' Only the standard mask changes, FFFFFFFF becoming FEFFFFFF; the password goes out first
        ' and the extended mask is rewritten unchanged.
        Assert.Equal({"1234", "FEFFFFFF", "FFFFFFFFFFFF"}, {DeviceValue(device, "PASSWORD"), DeviceValue(device, "MASK_STD"), DeviceValue(device, "MASK_EXT")})
        ' After the write the view reads back, and the cleared filter stays False.
        Assert.Equal("False", Convert.ToString(std(1, 2)))
    End Sub

    <Fact>
    Public Sub V4_OriginalDiagnosis_FilterNeedsAccessLevel1()
        Connect("PASSWORD=0", "IDENT=1", "COND_STATUS=0", "ORG_STD=01000000", "ORG_EXT=000000000000", "MASK_STD=FFFFFFFF", "MASK_EXT=FFFFFFFFFFFF")
        Dim env = FrameCalls.Env()
        Dim view = Open("ViewOriginalDiagnosis", OriginalArgs(0), env)
        Dim std = Find(Of C1FlexGrid)(view, "FG_Std")
        Pump(Function() Find(Of Button)(view, "btnUpdate").Enabled)
        ' At level 0 the mask write button stays disabled.
        Assert.False(Find(Of Button)(view, "btnWriteMasks").Enabled)
        Click(std, 1, 2)
        ' The filter click is refused, so the cell keeps True.
        Assert.Equal("True", Convert.ToString(std(1, 2)))
        Assert.Contains("Please enter the service password first.", Messages(env))
    End Sub

End Class
