''' <summary>The views that the first commit lacked (V2, V13, V14, V15), opened from the frame on a device stand-in.</summary>
Public Class NewViewTests

    Private Shared Function TotalizerArgs() As IFunctionArgument()
        ' Ident and condensed mode have fixed values as well as device items; each OUT_ and mode
        ' argument names the device item it reads and writes.
        Return Args("IdentNumberActive|1||IDENT", "CondensedStatusMode|0||COND_STATUS", "UnitTable|UNIT", "QualityTable|QUALITY", "StatusTable|STATUS",
                    "QualityCondensedTable|QUALITY_CONDENSED", "FB_ModeTable|FB_MODE", "OUT_Value|||TOT_TOTAL", "OUT_Quality|||TOT_QUALITY",
                    "OUT_Status|||TOT_STATUS", "OUT_Unit|||TOT_UNIT", "ActualMode|||TOT_ACTUAL_MODE", "TargetMode|||TOT_TARGET_MODE")
    End Function

    ''' <summary>
    ''' The device handle comes back ByRef because the function's result is the view; a_condensed
    ''' sets COND_STATUS.
    ''' </summary>
    Private Shared Function ReadTotalizer(ByVal a_env As Frame.CFrameEnvironment, ByVal a_condensed As Integer, ByRef a_device As String) As Control
        ' Mode 8 on both the target and actual items, so the view opens in AUTO.
        a_device = Connect("IDENT=1", "COND_STATUS=" & a_condensed, "TOT_TOTAL=1234.5", "TOT_QUALITY=128", "TOT_STATUS=0", "TOT_UNIT=1034",
                           "TOT_ACTUAL_MODE=8", "TOT_TARGET_MODE=8")
        Return OpenAndRead("DoSimulation_TOT", TotalizerArgs(), a_env)
    End Function

    <Fact>
    Public Sub V2_SimulationTOT_ReadThenWriteAndReadInMan()
        Dim device As String = Nothing
        Dim view = ReadTotalizer(Env(), 0, device)
        Assert.Equal({"1234.5", "m3", "Good", "AUTO", "AUTO"}, {Find(Of TextBox)(view, "txtOUT_Val").Text, Find(Of Label)(view, "lblOUT_Unit").Text,
                     Find(Of ComboBox)(view, "cbxOUT_Quality").Text, Find(Of ComboBox)(view, "cbxActualMode").Text, Find(Of ComboBox)(view, "cbxTargetMode").Text})
        ' The total cannot be edited while the mode is AUTO.
        Assert.False(Find(Of TextBox)(view, "txtOUT_Val").Enabled)

        Find(Of ComboBox)(view, "cbxTargetMode").SelectedIndex = 1
        Find(Of TextBox)(view, "txtOUT_Val").Text = "10"
        Find(Of ComboBox)(view, "cbxOUT_Quality").SelectedIndex = 1
        Find(Of ComboBox)(view, "cbxOUT_Status").SelectedIndex = 3
        ' The device's actual mode is set directly, so the read after the write finds 16 there.
        Global.Device.CDevice.Connected.Write("TOT_ACTUAL_MODE", "16")
        Find(Of Button)(view, "btnWriteRead").PerformClick()
        Pump(Function() Find(Of Button)(view, "btnWrite").Enabled)
        ' The target mode, total, quality and status all reach the device.
        Assert.Equal({"16", "10", "64", "3"}, {"TOT_TARGET_MODE", "TOT_TOTAL", "TOT_QUALITY", "TOT_STATUS"}.Select(Function(i) DeviceValue(device, i)).ToArray())
        Assert.Equal("MAN", Find(Of ComboBox)(view, "cbxActualMode").Text)
    End Sub

    <Fact>
    Public Sub V2_SimulationTOT_WriteInOutOfServiceWritesTheModeAlone()
        Dim device As String = Nothing
        Dim view = ReadTotalizer(Env(), 0, device)
        Find(Of ComboBox)(view, "cbxTargetMode").SelectedIndex = 2
        Find(Of Button)(view, "btnWrite").PerformClick()
        Pump(Function() Find(Of Button)(view, "btnWrite").Enabled)
        ' Only the mode is written; the total keeps 1234.5.
        Assert.Equal({"128", "1234.5"}, {DeviceValue(device, "TOT_TARGET_MODE"), DeviceValue(device, "TOT_TOTAL")})
    End Sub

    <Fact>
    Public Sub V2_SimulationTOT_NonNumericTotalIsRefused_CondensedQuality()
        Dim env = FrameCalls.Env()
        Dim device As String = Nothing
        Dim view = ReadTotalizer(env, 1, device)
        ' With COND_STATUS = 1 the quality list has five entries.
        Assert.Equal(5, Find(Of ComboBox)(view, "cbxOUT_Quality").Items.Count)
        Find(Of ComboBox)(view, "cbxTargetMode").SelectedIndex = 1
        Find(Of TextBox)(view, "txtOUT_Val").Text = "x1"
        Find(Of Button)(view, "btnWrite").PerformClick()
        Idle()
        ' "x1" is not a number, so the write stops with a message.
        Assert.Contains("[Input error] The value is not a number.", Messages(env))
        ' Nothing was written: the mode is still 8 and the total unchanged.
        Assert.Equal({"8", "1234.5"}, {DeviceValue(device, "TOT_TARGET_MODE"), DeviceValue(device, "TOT_TOTAL")})
    End Sub

    <Fact>
    Public Sub V13_IdentAndMaintenance_ReadsEveryArgumentOnOpen()
        Connect("ORDER=10000-4711", "SERIAL=123456", "SW_REV=2.01")
        ' LOCAL_NOTE has no device item and keeps its given value, "kept".
        Dim view = Open("ViewIdentAndMaintenance", Args("ORDER_ID|||ORDER", "SERIAL_NUMBER|||SERIAL", "SOFTWARE_REVISION|||SW_REV", "LOCAL_NOTE|kept"), Env())
        Dim grid = Find(Of C1.Win.C1FlexGrid.C1FlexGrid)(view, "FG_Ident")
        Pump(Function() Column(grid, 1)(0) = "10000-4711")
        ' IDs with a known label get that label; LOCAL_NOTE is shown by its ID.
        Assert.Equal({"Order number", "Serial number", "Software revision", "LOCAL_NOTE"}, Column(grid, 0))
        Assert.Equal({"10000-4711", "123456", "2.01", "kept"}, Column(grid, 1))
        Assert.True(Find(Of Button)(view, "btnUpdate").Enabled)
    End Sub

    <Fact>
    Public Sub V13_IdentAndMaintenance_ErrorEndsTheUpdate()
        Connect("ORDER=10000-4711")
        ' SERIAL is not on the device, so the second read fails.
        Dim view = Open("ViewIdentAndMaintenance", Args("ORDER_ID|||ORDER", "SERIAL_NUMBER|old||SERIAL"), Env())
        Dim grid = Find(Of C1.Win.C1FlexGrid.C1FlexGrid)(view, "FG_Ident")
        Pump(Function() Find(Of Button)(view, "btnUpdate").Enabled)
        ' The failed read leaves the argument's prior value, "old", in the grid.
        Assert.Equal({"10000-4711", "old"}, Column(grid, 1))
        ' The failure also closes the connection, and the Update button is enabled again.
        Assert.False(Global.Device.CDevice.Connected.IsOpen)
    End Sub

    Private Shared Function ProtectionArgs() As IFunctionArgument()
        Return Args("ProtectionState|||PROTECTION", "ServicePassword|||PASSWORD", "AccessLevel|||ACCESS_LEVEL")
    End Function

    <Fact>
    Public Sub V14_ParameterProtection_WritesThePasswordAndReadsTheStatesBack()
        ' With PROTECTION = 16, password protection is on and the lock is off.
        Dim device = Connect("PROTECTION=16", "PASSWORD=0", "ACCESS_LEVEL=0")
        Dim view = Open("ParameterProtection", ProtectionArgs(), Env())
        Find(Of Button)(view, "btnRead").PerformClick()
        Pump(Function() Find(Of Button)(view, "btnWrite").Enabled AndAlso Find(Of Label)(view, "lblPasswordProtectionState").Text = "on")
        Assert.Equal({"off", "0"}, {Find(Of Label)(view, "lblLockedState").Text, Find(Of Label)(view, "lblAccessLevelValue").Text})

        Find(Of TextBox)(view, "txtPassword").Text = "4711"
        ' The device's access level is set directly, so the read after the write shows 1.
        Global.Device.CDevice.Connected.Write("ACCESS_LEVEL", "1")
        Find(Of Button)(view, "btnWrite").PerformClick()
        Pump(Function() Find(Of Button)(view, "btnWrite").Enabled AndAlso Find(Of Label)(view, "lblAccessLevelValue").Text = "1")
        ' The text typed into the password box reached the device.
        Assert.Equal("4711", DeviceValue(device, "PASSWORD"))
    End Sub

    <Fact>
    Public Sub V14_ParameterProtection_WriteIsRefusedWhileLocked()
        Dim env = FrameCalls.Env()
        ' PROTECTION = 144 sets the lock as well.
        Dim device = Connect("PROTECTION=144", "PASSWORD=0", "ACCESS_LEVEL=0")
        Dim view = Open("ParameterProtection", ProtectionArgs(), env)
        Find(Of Button)(view, "btnRead").PerformClick()
        Pump(Function() Find(Of Button)(view, "btnWrite").Enabled AndAlso Find(Of Label)(view, "lblLockedState").Text = "on")
        Find(Of TextBox)(view, "txtPassword").Text = "4711"
        Find(Of Button)(view, "btnWrite").PerformClick()
        Idle()
        Assert.Contains("[Parameter protection] The parameters are locked: writing is impossible.", Messages(env))
        ' The refused write leaves the device password at 0.
        Assert.Equal("0", DeviceValue(device, "PASSWORD"))
    End Sub

    ' Slave_Para_Len, Sl_Flag, Slave_Type, 12 reserved bytes, Prm_Data_Len, 7 standard bytes, user data, the rest.
    Private Const BMCP As String = "001F" & "80" & "00" & "000000000000000000000000" & "000C" & "98000B81C50000" & "AABB01" & "0003FF"

    <Fact>
    Public Sub V15_ShowBMCP_UserParameterDataAndStatusMode()
        Dim view = Open("ViewBMCP", Args("Bmcp|" & BMCP), Env())
        ' Prm_Data_Len 000C = 12 counts its own 2 bytes, the 7 standard bytes and 3 user bytes,
        ' which bounds the user data to AABB01 ahead of the rest, 0003FF; a last user byte of 01
        ' is shown as "condensed".
        Assert.Equal({"AABB01", "condensed"}, {Find(Of TextBox)(view, "txtUserPrmData").Text, Find(Of Label)(view, "lblStatusModeValue").Text})
        ' Only the last user byte changes, to 00, and the mode is then shown as "classic".
        view = Open("ViewBMCP", Args("Bmcp|" & BMCP.Replace("AABB01", "AABB00")), Env())
        Assert.Equal("classic", Find(Of Label)(view, "lblStatusModeValue").Text)
    End Sub

End Class
