''' <summary>Private functions that read the data model (P1, P6, P7), called by name as the frame calls them.</summary>
Public Class DataModelTests

    ''' <summary>a_count arguments named A0.., all empty, then the given ones set by index.</summary>
    Private Shared Function Block(ByVal a_count As Integer, ByVal ParamArray a_set() As Object) As IFunctionArgument()
        ' Builds IDs A0 to A(a_count - 1), each parsed from a call-file line whose value field is
        ' "0", so every argument starts at "0" rather than empty.
        Dim a = Args(Enumerable.Range(0, a_count).Select(Function(i) "A" & i & "|0").ToArray())
        ' a_set is read as index, value pairs, so Step 2 walks one pair per pass; for example,
        ' Block(4, 1, "20") leaves A0, A2 and A3 at "0" and sets A1 to "20".
        For i As Integer = 0 To a_set.Length - 1 Step 2
            ' CInt and CStr let callers mix literal integers and strings in the ParamArray of
            ' Object.
            a(CInt(a_set(i))).Value = CStr(a_set(i + 1))
        Next
        Return a
    End Function

    <Fact>
    Public Sub P1_GlobalValidate_SetsTheInitialValuesOfTheStructure()
        Dim a = Args("Struct|AI", "AI_PV_SCALE_0|0", "AI_PV_SCALE_100|0", "AI_OUT_UNIT|0", "NOT_IN_TABLE|7")
        Assert.Equal(True, CallFunction("GlobalValidate", a))
        ' Struct keeps AI, and the three known IDs get 0, 100 and 1349. The unmatched NOT_IN_TABLE
        ' argument loses its 7 and reads "", so the function writes every argument it is given.
        Assert.Equal({"AI", "0", "100", "1349", ""}, a.Select(Function(x) x.Value).ToArray())
    End Sub

    <Fact>
    Public Sub P1_GlobalValidate_KeepsValuesThatAreNoLongerDefaults()
        ' AI_PV_SCALE_0 holds 5 instead of the 0 the first test started from.
        Dim a = Args("Struct|AI", "AI_PV_SCALE_0|5", "AI_PV_SCALE_100|0")
        CallFunction("GlobalValidate", a)
        ' a(2) stays "0" instead of taking the "100" it gets in the first test.
        Assert.Equal("0", a(2).Value)
        ' The values match the first test again, but AI_PV_SCALE_0 now carries a communication
        ' item and the data source DS_Device.
        a = Args("Struct|AI", "AI_PV_SCALE_0|0||item|DS_Device", "AI_PV_SCALE_100|0")
        CallFunction("GlobalValidate", a)
        Assert.Equal("0", a(2).Value)
    End Sub

    <Fact>
    Public Sub P6_SetChannel_AI_TakesTheChannelOrPercent()
        ' A1 = 20 and A2 = 70 are the channel's range and A3 = 1349 its unit; all other slots up
        ' to A20 start at "0".
        Dim a = Block(21, 1, "20", 2, "70", 3, "1349")
        ' The "Y" answer takes the channel: the unit 1349 goes to a7 and a8, and the range 70 and
        ' 20 is copied into four upper and four lower slots.
        Assert.Equal(True, CallFunction("SetChannel_AI", a, Env("Y")))
        Assert.Equal({"1349", "1349"}, {a(7).Value, a(8).Value})
        Assert.Equal({"70", "70", "70", "70"}, {a(9).Value, a(11).Value, a(14).Value, a(15).Value})
        Assert.Equal({"20", "20", "20", "20"}, {a(10).Value, a(12).Value, a(16).Value, a(17).Value})
        Assert.Equal(0.25, a(13).DoubleValue, 9)
        ' With "Y", a19 is expected at 0, a20 at 1 and a18 at 0.
        Assert.Equal({"0", "1", "0"}, {a(19).Value, a(20).Value, a(18).Value})

        a = Block(21, 1, "20", 2, "70", 3, "1349")
        CallFunction("SetChannel_AI", a, Env("N"))
        ' With "N", the unit slots take 1342 instead of the channel's 1349.
        Assert.Equal({"1342", "1342"}, {a(7).Value, a(8).Value})
        ' The input scale keeps the channel's range; the rest takes 0..100 %.
        Assert.Equal({"70", "20"}, {a(9).Value, a(10).Value})
        ' The other upper and lower slots take 100 and 0 instead of 70 and 20, and a13 becomes 0.5
        ' where the "Y" case gave 0.25.
        Assert.Equal({"100", "0", "100", "0"}, {a(11).Value, a(12).Value, a(14).Value, a(17).Value})
        Assert.Equal(0.5, a(13).DoubleValue, 9)
    End Sub

    <Fact>
    Public Sub P6_SetChannel_TOT_ConvertsTheRangeToTheLimits()
        ' 0..36 m3/h is 0..0.01 m3/s, the unit arg 4 defaults to; the limits are 43800 times that.
        Dim a = Block(21, 1, "UNIT", 2, "0", 3, "36", 5, "1034", 6, "1")
        ' Swaps plain A4 for an argument whose value is 1349 and whose default is 1347, the unit
        ' the existing comment says the 0.01 m3/s is in.
        a(4) = Args("Unit|1349|1347")(0)
        Assert.Equal(True, CallFunction("SetChannel_TOT", a, Env("Y")))
        ' The upper range 36 gives 0.01 in the default unit, and 0.01 × 43800 = 438 goes to both
        ' a14 and a15; precision 6 absorbs floating-point error.
        Assert.Equal(438, a(14).DoubleValue, 6)
        Assert.Equal(438, a(15).DoubleValue, 6)
        Assert.Equal({"0", "0", "1034", "1034", "0", "0"}, {a(16).Value, a(17).Value, a(10).Value, a(11).Value, a(12).Value, a(13).Value})
        ' The range arguments and the unit argument keep their given values; only the limit slots
        ' are written.
        Assert.Equal({"0", "36", "1349"}, {a(2).Value, a(3).Value, a(4).Value})

        ' Only a14 is preset, to 5, so the "N" case can show that the limit is not recomputed.
        a = Block(21, 1, "UNIT", 3, "36", 14, "5")
        Assert.Equal(True, CallFunction("SetChannel_TOT", a, Env("N")))
        Assert.Equal("5", a(14).Value)
    End Sub

    <Fact>
    Public Sub P6_GetDefault_Lim_TOT_ConvertsTwice()
        ' 3.6 m3/h = 0.001 m3/s; times 43800 = 43.8, read as m3 and given in litres.
        Dim a = Args("Table|UNIT", "Value|3.6", "Unit|1349", "Base|1347", "To|1038", "From|1034", "Factor|1")
        ' The result comes back as a string: 3.6 becomes 0.001, then 0.001 × 43800 = 43.8, which
        ' becomes 43800.
        Assert.Equal("43800", CallFunction("GetDefault_Lim_TOT", a))
        ' The Value and Unit arguments are read, not rewritten.
        Assert.Equal({"3.6", "1349"}, {a(1).Value, a(2).Value})
    End Sub

    <Fact>
    Public Sub P7_UpdateChannelUnit_ConvertsTheListAndTheEnabledChannelsInThePVUnit()
        ' Two list items, then an enabled channel in the PV unit (17 arguments), an enabled one in
        ' another unit (17) and a disabled one (14).
        Dim a = Block(5 + 2 + 17 + 17 + 14, 0, "1349", 1, "UNIT", 2, "1351", 3, "1349", 4, "2", 5, "36", 6, "72",
                      7, "0", 9, "1349", 12, "3.6", 13, "7.2",
                      24, "0", 26, "1038", 29, "3.6", 30, "7.2",
                      41, "1", 46, "3.6")
        ' Layout: A0 is the PV unit and A2 the new unit, A4 = 2 counts the list items A5 and A6,
        ' and each channel block's first slot is 0 when enabled (A7, A24) and 1 when disabled
        ' (A41).
        Assert.Equal(True, CallFunction("UpdateChannelUnit", a))
        ' 36 → 10 and 72 → 20 use the same 3.6 ratio as channel one's 3.6 → 1 and 7.2 → 2.
        ' Rounding to 9 places removes division noise before the exact comparison.
        Assert.Equal(New Double() {10, 20, 1, 2}, {a(5).DoubleValue, a(6).DoubleValue, a(12).DoubleValue, a(13).DoubleValue}.Select(Function(d) Math.Round(d, 9)).ToArray())
        ' A3 takes the new unit from A2. Channel two (unit 1038) and the disabled channel keep
        ' their 3.6 and 7.2.
        Assert.Equal({"1351", "3.6", "7.2", "3.6"}, {a(3).Value, a(29).Value, a(30).Value, a(46).Value})
    End Sub

    <Fact>
    Public Sub P7_UpdateChannelUnit_ArgumentsOffABlockBoundaryShowTheError()
        Dim env = FrameCalls.Env()
        ' A4 = 0 declares no list items, so after the five head arguments only one remains, which
        ' is too few for a 17-argument channel block.
        Dim a = Block(5 + 1, 0, "1349", 1, "UNIT", 2, "1351", 3, "1349", 4, "0")
        ' The call still returns True, and the problem appears only as a message that names the
        ' function.
        Assert.Equal(True, CallFunction("UpdateChannelUnit", a, env))
        Assert.Contains("UpdateChannelUnit", Messages(env))
    End Sub

    <Fact>
    Public Sub P7_UpdateFBUnit_ConvertsOnYes()
        ' A1 = 0 selects the branch that asks; A4 is the new unit and A5 the old one, and A6, A8,
        ' A10 and A15 hold values.
        Dim a = Block(16, 0, "UNIT", 1, "0", 4, "1351", 5, "1349", 6, "36", 8, "36", 10, "3.6", 15, "72")
        CallFunction("UpdateFBUnit", a, Env("Y"))
        ' The "Y" answer converts a8, a10 and a15 by the 3.6 ratio.
        Assert.Equal(New Double() {10, 1, 20}, {a(8).DoubleValue, a(10).DoubleValue, a(15).DoubleValue}.Select(Function(d) Math.Round(d, 9)).ToArray())
        ' A5 takes the new unit from A4, while a6 keeps 36 in this branch.
        Assert.Equal({"1351", "36"}, {a(5).Value, a(6).Value})

        a = Block(16, 0, "UNIT", 1, "0", 4, "1351", 5, "1349", 8, "36")
        ' With "N", neither the unit nor the values change.
        CallFunction("UpdateFBUnit", a, Env("N"))
        Assert.Equal({"1349", "36"}, {a(5).Value, a(8).Value})
    End Sub

    <Fact>
    Public Sub P7_UpdateFBUnit_ChannelUnitBranchConvertsSixValuesWithoutAsking()
        Dim env = FrameCalls.Env()
        ' A1 = 1 selects the channel-unit branch, and the environment has no answers queued.
        Dim a = Block(16, 0, "UNIT", 1, "1", 4, "1351", 5, "1349", 6, "36", 11, "72", 12, "36")
        CallFunction("UpdateFBUnit", a, env)
        ' An empty output shows that the branch wrote no question and no message.
        Assert.Equal("", Messages(env))
        ' a6 (36 → 10) and a11 (72 → 20) convert by the 3.6 ratio, while a12 keeps its 36.
        Assert.Equal(New Double() {10, 20, 36}, {a(6).DoubleValue, a(11).DoubleValue, a(12).DoubleValue}.Select(Function(d) Math.Round(d, 9)).ToArray())
    End Sub

    <Fact>
    Public Sub P7_UpdateFBUnit_TemperatureKeepsTheHysteresis()
        ' Celsius to Fahrenheit: the values convert, the hysteresis (a difference) keeps its number, and the user is told.
        Dim env = FrameCalls.Env("Y")
        ' Old unit 1001 and new unit 1002, with the value in a8 and the hysteresis in a10.
        Dim a = Block(16, 0, "UNIT", 1, "0", 4, "1002", 5, "1001", 8, "100", 10, "2")
        CallFunction("UpdateFBUnit", a, env)
        ' 100 × 9/5 + 32 = 212.
        Assert.Equal(212, a(8).DoubleValue, 6)
        Assert.Equal("2", a(10).Value)
        Assert.Contains("[Conversion impossible] The limit hysteresis was not converted.", Messages(env))

        ' Kelvin and Celsius share the degree: no message.
        env = FrameCalls.Env("Y")
        ' Old unit 1001 and new unit 1000: 100 + 273.15 = 373.15, and the degree size is
        ' unchanged.
        a = Block(16, 0, "UNIT", 1, "0", 4, "1000", 5, "1001", 8, "100", 10, "2")
        CallFunction("UpdateFBUnit", a, env)
        Assert.Equal(373.15, a(8).DoubleValue, 6)
        Assert.DoesNotContain("hysteresis", Messages(env))
    End Sub

    <Fact>
    Public Sub P7_ChangeNominalSizeUnit()
        Dim a = Args("Size|2", "Unit|1019", "Inch|1")
        CallFunction("ChangeNominalSizeUnit", a)
        ' Inch = 1 gives 2 × 25.4 = 50.8.
        Assert.Equal(50.8, a(0).DoubleValue, 9)
        ' The same arguments are reused, so the second call starts from the converted 50.8 and
        ' returns to 2.
        a(1).IntValue = 1013
        CallFunction("ChangeNominalSizeUnit", a)
        Assert.Equal(2, a(0).DoubleValue, 9)
        a = Args("Size|2", "Unit|1019", "Inch|0")
        CallFunction("ChangeNominalSizeUnit", a)
        ' With Inch = 0 the result is 50, not 50.8, so this case is not the plain 25.4 product.
        Assert.Equal(50, a(0).DoubleValue, 9)
    End Sub

End Class
