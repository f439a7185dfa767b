''' <summary>Part 002's private functions that need no data file (P2-P5, P8-P14), called by name as the frame calls them.</summary>
Public Class PrivateFunctionTests

    <Fact>
    Public Sub P2_SetResetSupressFrameMessages_CopiesTheSwitch()
        ' The first argument is the switch the function writes and the second is the value it
        ' copies in, so after the call a(0) holds "1" and the function reports success with True.
        Dim a = Args("Supress|0", "NewValue|1")
        Assert.Equal(True, CallFunction("SetResetSupressFrameMessages", a))
        Assert.Equal("1", a(0).Value)
    End Sub

    <Fact>
    Public Sub P3_ReadValueFormatting()
        ' These cases show that On alone decides whether the prefix goes in front, with 1 giving
        ' "pre-text" and 0 giving the text unchanged, while the empty second argument does not
        ' change either result.
        Assert.Equal("pre-text", CallFunction("Add_Text_AtStart", Args("On|1", "X|", "Prefix|pre-", "Text|text")))
        Assert.Equal("text", CallFunction("Add_Text_AtStart", Args("On|0", "X|", "Prefix|pre-", "Text|text")))
        Assert.Equal("linked", CallFunction("GetLinkedValue", Args("Linked|linked")))
        ' The revision is split into a high byte and a low byte, each shown as two hex digits: 770
        ' is 0x0302 and gives "3.02", and 4101 is 0x1005 and gives "10.05", where the "10" shows
        ' the digits are hex. With Valid 0 the raw text comes back unchanged.
        Assert.Equal("3.02", CallFunction("ConvertProfileRevision", Args("Valid|1", "Revision|770", "Text|raw")))
        Assert.Equal("10.05", CallFunction("ConvertProfileRevision", Args("Valid|1", "Revision|4101", "Text|raw")))
        Assert.Equal("raw", CallFunction("ConvertProfileRevision", Args("Valid|0", "Revision|770", "Text|raw")))
        ' The first two bytes are little-endian, so E6 07 is 0x07E6 = 2022, then month 0x0C = 12
        ' and day 0x0F = 15. The next line shows that a zero day gives an empty string rather than
        ' a date.
        Assert.Equal("2022-12-15", CallFunction("ConvertJaldetoDate", Args("Valid|1", "X|", "Date|E6070C0F")))
        Assert.Equal("", CallFunction("ConvertJaldetoDate", Args("Valid|1", "X|", "Date|E6070C00")))
        ' The first three bytes become dotted decimal "1.2.3". A fourth byte of 0x41 is appended
        ' as the letter "A", and a fourth byte of zero appends nothing.
        Assert.Equal("1.2.3A", CallFunction("ConvertJaldetoVersion", Args("Valid|1", "X|", "Version|01020341")))
        Assert.Equal("1.2.3", CallFunction("ConvertJaldetoVersion", Args("Valid|1", "X|", "Version|01020300")))
    End Sub

    <Fact>
    Public Sub P3_RawAsHexString_Branches()
        ' With Raw 1, the text is uppercased and given a "0x" prefix. Empty text falls back to the
        ' Fallback's second field, so ff gives "0xFF". With Raw 0, the text must be "0x" plus
        ' exactly Len hex digits: "0x1A2B" yields the digits alone, while three digits or a bare
        ' "A" yield the Fallback's first field "x". When that first field is empty, bad text such
        ' as "0x1G2B" falls through to "0xFF".
        Assert.Equal("0xAB12", CallFunction("RawAsHexString", Args("Raw|1", "Text|ab12", "Fallback|x|ff", "Len|4")))
        Assert.Equal("0xFF", CallFunction("RawAsHexString", Args("Raw|1", "Text|", "Fallback|x|ff", "Len|4")))
        Assert.Equal("1A2B", CallFunction("RawAsHexString", Args("Raw|0", "Text|0x1A2B", "Fallback|x|ff", "Len|4")))
        Assert.Equal("x", CallFunction("RawAsHexString", Args("Raw|0", "Text|0x1A2", "Fallback|x|ff", "Len|4")))
        Assert.Equal("x", CallFunction("RawAsHexString", Args("Raw|0", "Text|A", "Fallback|x|ff", "Len|4")))
        Assert.Equal("0xFF", CallFunction("RawAsHexString", Args("Raw|0", "Text|0x1G2B", "Fallback||ff", "Len|4")))
    End Sub

    <Fact>
    Public Sub P4_RangesAndTheirDefaults()
        ' The result is a share of the span, not a position in it: 10% of 70-20=50 gives 5, not
        ' 25. The next line shows that swapping Low and High still gives 5.
        Assert.Equal("5", CallFunction("GetValue_FromRange", Args("Percent|10", "Low|20", "High|70")))
        Assert.Equal("5", CallFunction("GetAbsValue_FromRange", Args("Percent|10", "Low|70", "High|20")))
        ' Percent is argument 0, and the range sits at positions 8 and 9 behind seven empty
        ' placeholders: 0.5% of 50 gives 0.25.
        Assert.Equal("0.25", CallFunction("GetDefault_AlarmHys_AI", Args("Percent|0.5", "1|", "2|", "3|", "4|", "5|", "6|", "7|", "Low|20", "High|70")))
        ' Without Other, the upper bound is half of Value, so 10 gives "0..5". With Other, it is
        ' Value minus Other, so 10-4 gives "0..6". A zero span gives "0.0" rather than "0..0".
        Assert.Equal("0..5", CallFunction("GetLFCHysteresis_Range", Args("Value|10")))
        Assert.Equal("0..6", CallFunction("GetLFCHysteresis_Range", Args("Value|10", "Other|4")))
        Assert.Equal("0.0", CallFunction("GetLFCHysteresis_Range", Args("Value|4", "Other|4")))
    End Sub

    <Fact>
    Public Sub P4_OutScaleDefault_PercentOrTheChannelRange()
        Dim percent As String = UNITS_PERCENT.ToString()
        ' Argument 0 chooses the end of the scale, with 0 for the lower end and 1 for the upper
        ' end. With the percent unit at position 4, the defaults are the fixed "0.0" and "100.0".
        ' With unit 1349, the channel range is used instead: position 7 (20) for the lower end and
        ' position 6 (80) for the upper end, returned without a ".0".
        Assert.Equal("0.0", CallFunction("GetDefault_OutScale_AI", Args("Low|0", "1|", "2|", "3|", "Unit|" & percent, "5|", "High|80", "Low|20")))
        Assert.Equal("100.0", CallFunction("GetDefault_OutScale_AI", Args("Low|1", "1|", "2|", "3|", "Unit|" & percent, "5|", "High|80", "Low|20")))
        Assert.Equal("20", CallFunction("GetDefault_OutScale_AI", Args("Low|0", "1|", "2|", "3|", "Unit|1349", "5|", "High|80", "Low|20")))
        Assert.Equal("80", CallFunction("GetDefault_OutScale_AI", Args("Low|1", "1|", "2|", "3|", "Unit|1349", "5|", "High|80", "Low|20")))
    End Sub

    ''' <summary>
    ''' These tests pass this unit code to reach the fixed 0.0/100.0 branch of
    ''' GetDefault_OutScale_AI, whereas 1349 reaches the channel-range branch.
    ''' </summary>
    Private Const UNITS_PERCENT As Integer = 1342

    <Fact>
    Public Sub P5_BaseUnitValues_AcceptBothSeparators()
        ' The factor after "BASE*" is read with either a comma or a dot as the decimal sign: 2500
        ' × 0,001 gives 2.5. On the next line, both ends of 0..10 are multiplied by 3.6, giving
        ' "0..36".
        Assert.Equal("2.5", CallFunction("ValueConvertedFromBaseUnit", Args("Value|2500", "Factor|BASE*0,001")))
        Assert.Equal("0..36", CallFunction("RangeConvertedFromBaseUnit", Args("Low|0", "High|10", "Factor|BASE*3.6")))
    End Sub

    <Fact>
    Public Sub P8_SetVisibilityFailSafe_ChangesOnlyTheVisibleBit()
        ' FailSafe 0 sets VisibleInTree on every later argument and keeps the flags each one
        ' already carries, such as A's TriggerGroupUpdate. The same array is then reused with a(0)
        ' changed to 3, which shows the switch is read afresh on each call and that value 3 clears
        ' only the visible bit.
        Dim a = Args("FailSafe|0", "A|1|||DS_DefaultValue|TriggerGroupUpdate", "B|2")
        CallFunction("SetVisibilityFailSafe", a)
        Assert.Equal(TTreeItemFlags.VisibleInTree Or TTreeItemFlags.TriggerGroupUpdate, a(1).TreeItemFlags)
        Assert.Equal(TTreeItemFlags.VisibleInTree, a(2).TreeItemFlags)
        a(0).IntValue = 3
        CallFunction("SetVisibilityFailSafe", a)
        Assert.Equal(TTreeItemFlags.TriggerGroupUpdate, a(1).TreeItemFlags)
        Assert.Equal(CType(0, TTreeItemFlags), a(2).TreeItemFlags)
    End Sub

    <Fact>
    Public Sub P9_IsCorrectDeviceType_ByVersion()
        ' One environment is shared by all the calls, so messages collect in it. The three
        ' successful calls leave it empty, and each of the three refusals then adds exactly one
        ' line.
        Dim env = FrameCalls.Env()
        Assert.Equal(True, CallFunction("IsCorrectDeviceType", Args("Name|IFC100 (MBP)", "Version|1"), env))
        Assert.Equal(True, CallFunction("IsCorrectDeviceType", Args("Name|IFC100 (RS-485)", "Version|5"), env))
        Assert.Equal(True, CallFunction("IsCorrectDeviceType", Args("Name|IFC100 (RS-485)"), env))
        Assert.Equal("", Messages(env))
        Assert.Equal(False, CallFunction("IsCorrectDeviceType", Args("Name|IFC100 (RS-485)", "Version|1"), env))
        Assert.Equal(False, CallFunction("IsCorrectDeviceType", Args("Name|IFC100 (MBP)", "Version|7"), env))
        Assert.Equal(False, CallFunction("IsCorrectDeviceType", Args("Name|other"), env))
        ' Splitting on both CRLF and LF with empty entries removed counts the non-empty message
        ' lines whichever line ending the messages use.
        Assert.Equal(3, Messages(env).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Length)
    End Sub

    <Fact>
    Public Sub P10_IdentNumberSelector()
        ' Water (&H81) and OIML (&H82) modes need the ident number 128.
        Assert.Equal("128", CallFunction("GetDefault_IdentNumberSelector", Args("Selector|129")))
        Assert.Equal("128", CallFunction("GetDefault_IdentNumberSelector", Args("Selector|130")))
        ' Outside the two water/OIML codes, selector 1 maps to 0 and 127 maps to 1.
        Assert.Equal("0", CallFunction("GetDefault_IdentNumberSelector", Args("Selector|1")))
        Assert.Equal("1", CallFunction("GetDefault_IdentNumberSelector", Args("Selector|127")))

        ' Selecting 128 on version 1 warns, sets the ident number, triggers the group and turns the status mode to classic.
        Dim env = FrameCalls.Env()
        ' The argument positions are: a(2) the ident number, a(3) the group, and a(4) the status
        ' mode. The group starts with no flags, so the trigger checked below must have been set by
        ' the call.
        Dim a = Args("Selector|128", "Version|1", "IdentNumber|0", "Group|", "StatusMode|1")
        Assert.Equal(True, CallFunction("PostEdit_IdentNumberSelector", a, env))
        Assert.Equal("128", a(2).Value)
        Assert.Equal("0", a(4).Value)
        Assert.True(a(3).TreeItemFlags.HasFlag(TTreeItemFlags.TriggerGroupUpdate))
        Assert.Contains("[Warning] Changing the ident number selector", Messages(env))
        Assert.Contains("The status mode is set to classic.", Messages(env))

        ' Auto mode keeps the ident number, warns about nothing and clears the trigger.
        env = FrameCalls.Env()
        ' This time the group starts with TriggerGroupUpdate in its sixth field, and a fresh
        ' environment ensures the empty-message check sees only this call.
        a = Args("Selector|127", "Version|1", "IdentNumber|1", "Group|||||TriggerGroupUpdate", "StatusMode|1")
        CallFunction("PostEdit_IdentNumberSelector", a, env)
        Assert.Equal("1", a(2).Value)
        Assert.False(a(3).TreeItemFlags.HasFlag(TTreeItemFlags.TriggerGroupUpdate))
        Assert.Equal("", Messages(env))
    End Sub

    <Fact>
    Public Sub P11_ParameterProtection()
        ' Only these two states are pinned: 127 allows the write and 129 refuses it.
        Assert.Equal(True, CallFunction("PreWrite_CheckProtection", Args("State|127")))
        Assert.Equal(False, CallFunction("PreWrite_CheckProtection", Args("State|129")))

        ' The environment reports a write action, and in that case state 128 produces the "locked"
        ' message while the function still returns True.
        Dim env = FrameCalls.Env("", TCurrentAction.CA_WRITE)
        Assert.Equal(True, CallFunction("PostRead_AccessRight", Args("State|128", "Flag|1", "Pwd|secret"), env))
        Assert.Contains("[Parameter protection] The parameters are locked", Messages(env))

        ' In state 16, the flag is cleared and the password is replaced by nine X's, even though
        ' "secret" has six letters. State 0 leaves the password as it was.
        Dim a = Args("State|16", "Flag|1", "Pwd|secret")
        CallFunction("PostRead_AccessRight", a, FrameCalls.Env())
        Assert.Equal("0", a(1).Value)
        Assert.Equal("XXXXXXXXX", a(2).Value)
        a = Args("State|0", "Flag|1", "Pwd|secret")
        CallFunction("PostRead_AccessRight", a, FrameCalls.Env())
        Assert.Equal("secret", a(2).Value)
    End Sub

    <Fact>
    Public Sub P12_CyclicSlots()
        ' eQV.C_DA and C_DB are the codes 1 and 2 of the cyclic values.
        Assert.Equal("2", CallFunction("GetDefault_CyclicSlot", Args("Ident|128|128", "Code|1")))
        ' The results depend on both the ident number and the code. With ident 128, code 1 gives
        ' slot 2 and code 5 gives 1. With ident 1, code 2 gives 6 and code 5 gives 1. With ident
        ' 0, code 5 gives 2 and code 3 gives 9.
        Assert.Equal("1", CallFunction("GetDefault_CyclicSlot", Args("Ident|128|128", "Code|5")))
        Assert.Equal("6", CallFunction("GetDefault_CyclicSlot", Args("Ident|1|1", "Code|2")))
        Assert.Equal("1", CallFunction("GetDefault_CyclicSlot", Args("Ident|1|1", "Code|5")))
        Assert.Equal("2", CallFunction("GetDefault_CyclicSlot", Args("Ident|0|0", "Code|5")))
        Assert.Equal("9", CallFunction("GetDefault_CyclicSlot", Args("Ident|0|0", "Code|3")))

        Dim env = FrameCalls.Env()
        ' With three of the five slots already in use, ident 128 refuses code 4 and writes the
        ' limit message. The same slot state is accepted for code 1 under ident 128 and for code 4
        ' under ident 0.
        Assert.Equal(False, CallFunction("PreEdit_CyclicSlot", Args("Ident|128", "Code|4", "S1|1", "S2|1", "S3|1", "S4|0", "S5|0"), env))
        Assert.Contains("[Limit exceeded] At most three cyclic slots", Messages(env))
        Assert.Equal(True, CallFunction("PreEdit_CyclicSlot", Args("Ident|128", "Code|1", "S1|1", "S2|1", "S3|1", "S4|0", "S5|0")))
        Assert.Equal(True, CallFunction("PreEdit_CyclicSlot", Args("Ident|0", "Code|4", "S1|1", "S2|1", "S3|1", "S4|0", "S5|0")))
    End Sub

    <Fact>
    Public Sub P13_BitListCorrection_AddsBits()
        ' The bits 101 and 010 do not overlap, so this case gives 7 whether the bits are ORed or
        ' added.
        Dim a = Args("Bits|5", "Add|2")
        CallFunction("BitListCorrection", a)
        Assert.Equal("7", a(0).Value)
    End Sub

    ' Slave_Para_Len, Sl_Flag, Slave_Type, 12 reserved bytes, Prm_Data_Len 12, 7 standard bytes, user data AABB00, the rest.
    Private Const BMCP As String = "001F" & "80" & "00" & "000000000000000000000000" & "000C" & "98000B81C50000" & "AABB00" & "0003FF"

    <Fact>
    Public Sub P14_SetStatusMode_ReplacesTheLastUserByte()
        ' Mode 1 changes only the last byte of the user data, from AABB00 to AABB01. The same
        ' array is then called again with Mode 0, which turns that byte back to 00 and restores
        ' the original string.
        Dim a = Args("Mode|1", "Bmcp|" & BMCP, "Skip|0")
        Assert.Equal(True, CallFunction("SetStatusMode", a))
        Assert.Equal(BMCP.Replace("AABB00", "AABB01"), a(1).Value)
        a(0).IntValue = 0
        CallFunction("SetStatusMode", a)
        Assert.Equal(BMCP, a(1).Value)
    End Sub

    <Fact>
    Public Sub P14_SetStatusMode_SkipAndError()
        ' With Skip 1, the string is left untouched and the call still returns True.
        Dim a = Args("Mode|1", "Bmcp|" & BMCP, "Skip|1")
        Assert.Equal(True, CallFunction("SetStatusMode", a))
        Assert.Equal(BMCP, a(1).Value)

        Dim env = FrameCalls.Env()
        ' "0012" is far shorter than the structure the function reads, so the call fails with
        ' False and writes a message naming SetStatusMode.
        a = Args("Mode|1", "Bmcp|0012", "Skip|0")
        Assert.Equal(False, CallFunction("SetStatusMode", a, env))
        Assert.Contains("SetStatusMode", Messages(env))
    End Sub

End Class
