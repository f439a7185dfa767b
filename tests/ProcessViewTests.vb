Imports JALDETO.GUI.Controls

''' <summary>The process value views (V1 AI simulation, V5 measurement), opened from the frame on a device stand-in.</summary>
Public Class ProcessViewTests

    Private Shared Function SimulationArgs() As IFunctionArgument()
        Return Args("IdentNumberActive|1||IDENT", "CondensedStatusMode|0||COND_STATUS", "UnitTable|UNIT", "QualityTable|QUALITY", "StatusTable|STATUS",
                    "QualityCondensedTable|QUALITY_CONDENSED", "OUT_Value|||AI_OUT", "OUT_Quality|||AI_OUT_QUALITY", "OUT_Status|||AI_OUT_STATUS",
                    "OUT_Unit|||AI_OUT_UNIT", "OUT_Scale_0|||AI_OUT_SCALE_0", "OUT_Scale_100|||AI_OUT_SCALE_100", "SimEnabledTable|SIM_ENABLE",
                    "FB_ModeTable|FB_MODE", "AI_FailSafeModeTable|AI_FAILSAFE_MODE", "Channel|1||AI_CHANNEL", "ChannelUnit|||CHANNEL_UNIT",
                    "PV_Scale_0|||AI_PV_SCALE_0", "PV_Scale_100|||AI_PV_SCALE_100", "Sim_Enable|||AI_SIM_ENABLE", "Sim_Value|||AI_SIM_VALUE",
                    "Sim_Quality|||AI_SIM_QUALITY", "Sim_Status|||AI_SIM_STATUS", "ActualMode|||AI_ACTUAL_MODE", "TargetMode|||AI_TARGET_MODE",
                    "FailSafeMode|||AI_FSAFE_MODE", "FailSafeValue|||AI_FSAFE_VALUE", "HiHi|||AI_HIHI", "Hi|||AI_HI", "Lo|||AI_LO", "LoLo|||AI_LOLO")
    End Function

    ''' <summary>
    ''' Every item bound in SimulationArgs gets a line here, and only the channel and the condensed
    ''' mode vary between tests. Mode 8 on both actual and target is what the view shows as AUTO,
    ''' unit 1349 shows as m3/h and 1351 as l/s.
    ''' </summary>
    Private Shared Function SimulationDevice(ByVal a_channel As Integer, ByVal a_condensed As Integer) As String
        Return Connect("IDENT=1", "COND_STATUS=" & a_condensed, "AI_OUT=12.5", "AI_OUT_QUALITY=128", "AI_OUT_STATUS=0", "AI_OUT_UNIT=1349",
                       "AI_OUT_SCALE_0=0", "AI_OUT_SCALE_100=50", "AI_CHANNEL=" & a_channel, "CHANNEL_UNIT=1351", "AI_PV_SCALE_0=0", "AI_PV_SCALE_100=20",
                       "AI_SIM_ENABLE=0", "AI_SIM_VALUE=0", "AI_SIM_QUALITY=0", "AI_SIM_STATUS=0", "AI_ACTUAL_MODE=8", "AI_TARGET_MODE=8",
                       "AI_FSAFE_MODE=1", "AI_FSAFE_VALUE=3", "AI_HIHI=48", "AI_HI=45", "AI_LO=2", "AI_LOLO=1")
    End Function

    ''' <summary>Opens the simulation and reads it once, as the user does first.</summary>
    Private Shared Function ReadSimulation(ByVal a_env As Frame.CFrameEnvironment, ByVal a_channel As Integer, ByVal a_condensed As Integer, ByRef a_device As String) As Control
        a_device = SimulationDevice(a_channel, a_condensed)
        Return OpenAndRead("DoSimulation_AI", SimulationArgs(), a_env)
    End Function

    <Fact>
    Public Sub V1_SimulationAI_ReadShowsTheBlock()
        Dim device As String = Nothing
        ' Quality 128 is shown as "Good", fail-safe mode 1 as "last usable value", and HiHi comes
        ' straight from AI_HIHI=48.
        Dim view = ReadSimulation(Env(), 1, 0, device)
        Assert.Equal({"12.5", "m3/h", "l/s", "Good", "AUTO", "AUTO", "last usable value", "48"},
                     {Find(Of TextBox)(view, "txtAI_OUT_Val").Text, Find(Of Label)(view, "lblAI_OUT_Unit").Text, Find(Of Label)(view, "lblSimValUnit").Text,
                      Find(Of ComboBox)(view, "cbxAI_OUT_Quality").Text, Find(Of ComboBox)(view, "cbxAI_ActualMode").Text,
                      Find(Of ComboBox)(view, "cbxAI_TargetMode").Text, Find(Of ComboBox)(view, "cbxFailSafeMode").Text, Find(Of TextBox)(view, "txtHiHiVal").Text})
        ' AUTO: the simulation can be edited, OUT cannot.
        Assert.True(Find(Of TextBox)(view, "txtSimVal").Enabled)
        Assert.False(Find(Of TextBox)(view, "txtAI_OUT_Val").Enabled)
    End Sub

    <Fact>
    Public Sub V1_SimulationAI_ChannelChangedOnTheDeviceReadsAgain()
        Dim device As String = Nothing
        ' The arguments name channel 1 while the device holds channel 2, and the device also asks
        ' for the condensed status mode.
        Dim view = ReadSimulation(Env(), 2, 1, device)
        ' The second read took the condensed quality table, as the device's mode asks.
        Assert.Equal(5, Find(Of ComboBox)(view, "cbxSimQuality").Items.Count)
        Assert.Equal("Good", Find(Of ComboBox)(view, "cbxAI_OUT_Quality").Text)
    End Sub

    <Fact>
    Public Sub V1_SimulationAI_WriteInAutoWritesTheSimulation()
        Dim device As String = Nothing
        Dim view = ReadSimulation(Env(), 1, 0, device)
        ' In AUTO mode the write sets only the simulation items: enable index 1 is stored as 1,
        ' quality index 1 as 64 and status index 2 as 2. The target mode stays 8 and AI_OUT stays
        ' 12.5.
        Find(Of TextBox)(view, "txtSimVal").Text = "7.25"
        Find(Of ComboBox)(view, "cbxSimEnable").SelectedIndex = 1
        Find(Of ComboBox)(view, "cbxSimQuality").SelectedIndex = 1
        Find(Of ComboBox)(view, "cbxSimStatus").SelectedIndex = 2
        Find(Of Button)(view, "btnWrite").PerformClick()
        ' The device file is read back only once the write button is enabled again.
        Pump(Function() Find(Of Button)(view, "btnWrite").Enabled)
        Assert.Equal({"8", "1", "7.25", "64", "2", "12.5"}, {"AI_TARGET_MODE", "AI_SIM_ENABLE", "AI_SIM_VALUE", "AI_SIM_QUALITY", "AI_SIM_STATUS", "AI_OUT"}.Select(Function(i) DeviceValue(device, i)).ToArray())
    End Sub

    <Fact>
    Public Sub V1_SimulationAI_WriteAndReadInManWritesOut()
        Dim device As String = Nothing
        Dim view = ReadSimulation(Env(), 1, 0, device)
        ' Target index 1 is written as 16 and shown as MAN. Selecting it disables the simulation
        ' value at once.
        Find(Of ComboBox)(view, "cbxAI_TargetMode").SelectedIndex = 1
        Assert.False(Find(Of TextBox)(view, "txtSimVal").Enabled)
        Find(Of TextBox)(view, "txtAI_OUT_Val").Text = "3"
        Find(Of ComboBox)(view, "cbxAI_OUT_Quality").SelectedIndex = 0
        Find(Of ComboBox)(view, "cbxAI_OUT_Status").SelectedIndex = 3
        Global.Device.CDevice.Connected.Write("AI_ACTUAL_MODE", "16")
        Find(Of Button)(view, "btnWriteRead").PerformClick()
        Pump(Function() Find(Of Button)(view, "btnWrite").Enabled)
        Assert.Equal({"16", "3", "0", "3", "0"}, {"AI_TARGET_MODE", "AI_OUT", "AI_OUT_QUALITY", "AI_OUT_STATUS", "AI_SIM_ENABLE"}.Select(Function(i) DeviceValue(device, i)).ToArray())
        ' The read after the write shows what the device now holds.
        Assert.Equal("MAN", Find(Of ComboBox)(view, "cbxAI_ActualMode").Text)
    End Sub

    <Fact>
    Public Sub V1_SimulationAI_NonNumericValueIsRefused()
        Dim env = FrameCalls.Env()
        Dim device As String = Nothing
        Dim view = ReadSimulation(env, 1, 0, device)
        Find(Of TextBox)(view, "txtSimVal").Text = "abc"
        Find(Of Button)(view, "btnWrite").PerformClick()
        ' Idle runs for a fixed time instead of waiting for a condition, because the checks below
        ' confirm that nothing was written and the button stays usable.
        Idle()
        Assert.Contains("[Input error] The value is not a number.", Messages(env))
        Assert.Equal("0", DeviceValue(device, "AI_SIM_VALUE"))
        Assert.True(Find(Of Button)(view, "btnWrite").Enabled)
    End Sub

    ''' <summary>
    ''' Without the range, the two scale arguments are left out entirely, and the next test shows
    ''' this hides the value bar.
    ''' </summary>
    Private Shared Function MeasurementArgs(ByVal a_withRange As Boolean) As IFunctionArgument()
        Dim a = {"IdentNumberActive|||IDENT", "CondensedStatusMode|||COND_STATUS", "UnitTable|UNIT", "QualityTable|QUALITY", "LimitTable|LIMIT",
                 "QualityCondensedTable|QUALITY_CONDENSED", "OutValue|||AI_OUT", "OutQuality|||AI_OUT_QUALITY", "OutLimit|||AI_OUT_LIMIT", "OutUnit|||AI_OUT_UNIT"}
        If a_withRange Then a = a.Concat({"LowRange|||AI_OUT_SCALE_0", "HighRange|||AI_OUT_SCALE_100"}).ToArray()
        Return Args(a)
    End Function

    <Fact>
    Public Sub V5_Measurement_ValueQualityLimitUnitAndBar_CyclicUpdate()
        Dim device = Connect("IDENT=1", "COND_STATUS=0", "AI_OUT=12.5", "AI_OUT_QUALITY=128", "AI_OUT_LIMIT=2", "AI_OUT_UNIT=1349", "AI_OUT_SCALE_0=0", "AI_OUT_SCALE_100=50")
        Dim view = Open("ViewMeasurement", MeasurementArgs(True), Env())
        Dim value = Find(Of CParameterControl)(view, "pcOutVal")
        ' The view reads on its own once opened, so the test pumps until the value arrives instead
        ' of clicking anything.
        Pump(Function() value.Proc = "12.5")
        Assert.Equal({"m3/h", "Good", "high limited"}, {value.Unit, Find(Of CParameterControl)(view, "cpOutQuality").Proc, Find(Of CParameterControl)(view, "cpOutLimit").Proc})
        Dim bar = Find(Of CJaldetoValueBar)(view, "ValueBar")
        ' The bar takes its scale from AI_OUT_SCALE_0 and AI_OUT_SCALE_100 (0 and 50) and its
        ' position from AI_OUT.
        Assert.Equal({0, 50, 12.5}, {bar.ScaleMin, bar.ScaleMax, bar.Value})

        ' Re-ticking quickly finishes only the two steps of a single cycle, which shows that no
        ' second overlapping read was started.
        Assert.Equal(2, ReadsFinishingAfterRetick(view))
        ' With cyclic update ticked, a change in the device file reaches both the value control
        ' and the bar without another click.
        Find(Of CheckBox)(view, "cbxCyclicUpdate").Checked = True
        Edit(device, "AI_OUT", "40")
        Pump(Function() value.Proc = "40")
        Assert.Equal(40, bar.Value)
    End Sub

    <Fact>
    Public Sub V5_Measurement_CondensedQualityAndNoBarWithoutTheRange()
        ' With COND_STATUS 1, quality 164 is named from the condensed table.
        Connect("IDENT=1", "COND_STATUS=1", "AI_OUT=3", "AI_OUT_QUALITY=164", "AI_OUT_LIMIT=0", "AI_OUT_UNIT=1342")
        Dim view = Open("ViewMeasurement", MeasurementArgs(False), Env())
        Pump(Function() Find(Of CParameterControl)(view, "pcOutVal").Proc = "3")
        Assert.Equal("Good, maintenance required", Find(Of CParameterControl)(view, "cpOutQuality").Proc)
        Assert.False(Find(Of CJaldetoValueBar)(view, "ValueBar").Visible)
    End Sub

End Class
