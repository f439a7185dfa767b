' Supplies shared callback functions with one common signature: an array of IFunctionArgument
' slots plus an IAppEnvironment, returning a Boolean, a string value or a GUI control. The meaning
' of each slot is fixed by the caller, so every function reads a_args by position and often writes
' results back into those same slots. Several functions build a smaller array that holds some of
' the same slot objects and pass it to CUnitConversion.DoUnitConversion. That call writes its
' results into the passed slots, so afterwards those functions restore any slot they must not
' change. User prompts and warnings go through CUtils.FrameMessage with message keys beginning
' with '$'.
Option Explicit On

Imports MIDETRA.DTM.PrivateFunctions
Imports System
Imports System.Windows.Forms
Imports System.Globalization
Imports JALDETO.Conversion
Imports JALDETO.Devices.IFC100.LibTypes
Imports PrFunc_pa45d901.GUI

Namespace GeneralUse
Public Class CFunctionCalls

    ''' <summary>
    ''' A second slot that still comes from its default source with a value of zero is taken as not
    ''' yet initialised, and all slots are loaded from the data model. Otherwise nothing changes.
    ''' The result is True in every case, and the array needs at least two slots.
    ''' </summary>
    Public Shared Function GlobalValidate(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean

        If a_args(1).DataSource = TDataSource.DS_DefaultValue AndAlso a_args(1).DoubleValue = 0 Then
            SetInitialValues(a_args, a_env)
        End If

        Return True
    End Function


#Region " Global Tables functions "

    ''' <summary>
    ''' Reads the table named "STRUCT_" plus slot 0's value from DTMDataModel.xml. For every slot
    ''' from index 1 on, it takes the row whose "Item ID" is "&amp;" plus that slot's ID and copies
    ''' that row's InitialValue into the slot. Slot 0 only names the table and is never written. For
    ''' example, slot 0 value X and slot 2 ID Y read row "&amp;Y" of STRUCT_X.
    ''' </summary>
    Friend Shared Sub SetInitialValues(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Dim l_tbl As IXRIRIO.TurboDataSet.CTurboDataTable
        l_tbl = CUtils.GetTable("DTMDataModel.xml", "STRUCT_" & a_args(0).Value, a_env)
        For l_i As Integer = 1 To a_args.Length - 1
            a_args(l_i).Value = CUtils.GetItem(l_tbl, "InitialValue", "Item ID", "&" & a_args(l_i).ID)
        Next
    End Sub

    ''' <summary>
    ''' Copies slot 1's value into slot 0 unchanged and reports success.
    ''' </summary>
    Public Shared Function SetResetSupressFrameMessages(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
        a_args(0).Value = a_args(1).Value
        Return True
    End Function

#End Region

#Region " Post-Read functions "

    ''' <summary>
    ''' A non-zero slot 0 puts slot 2's text in front of slot 3; zero returns slot 3 alone. Slot 1
    ''' is never read. Example: flag 1, prefix "A" and text "B" give "AB".
    ''' </summary>
    Public Shared Function Add_Text_AtStart(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        If a_args(0).IntValue Then
            Return a_args(2).Value & a_args(3).Value
        Else
            Return a_args(3).Value
        End If
    End Function

    ''' <summary>
    ''' Converts between bare hex digits and the "0x"-prefixed form, and the direction is chosen by
    ''' slot 0.
    ''' </summary>
    Public Shared Function RawAsHexString(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim l_str As String = a_args(1).Value
        ' This is the expected length of a prefixed string: two for "0x" plus the digit count in
        ' slot 3. For example, 4 digits give 6.
        Dim l_reqLength As Integer = "0x".Length + a_args(3).IntValue
        Dim l_result As String
        ' A non-zero slot 0 prefixes slot 1 and upper-cases it. If slot 1 is empty, slot 2's
        ' default is used instead.
        If a_args(0).IntValue Then
            If l_str = "" Then
                l_result = "0x" & a_args(2).DefaultValue.ToUpper
            Else
                l_result = "0x" & l_str.ToUpper
            End If
        Else
            ' A zero slot 0 strips the prefix only when the string has exactly the expected
            ' length, starts with lowercase "0x" and the rest is valid hex. With 4 digits,
            ' "0x1A2B" gives "1A2B". AndAlso keeps Remove from running on strings that fail the
            ' earlier tests. Otherwise slot 2's current value is kept, or its prefixed default if
            ' that value is empty.
            If (l_str.Length = l_reqLength) AndAlso (l_str.StartsWith("0x")) AndAlso CUtils.IsValidHexString(l_str.Remove(0, 2)) Then
                l_result = l_str.Remove(0, 2)
            ElseIf a_args(2).Value = "" Then
                l_result = "0x" & a_args(2).DefaultValue.ToUpper
            Else
                l_result = a_args(2).Value
            End If
        End If

        Return l_result
    End Function

    ''' <summary>
    ''' Passes slot 0's value through as the linked value.
    ''' </summary>
    Public Shared Function GetLinkedValue(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Return a_args(0).Value
    End Function

    ''' <summary>
    ''' Treats slot 0 as a percentage of the span from slot 1 to slot 2 and returns that share of
    ''' the span; the low bound is not added. For example, 50 with 0..200 gives 100, and 50 with
    ''' 100..200 gives 50. The number is formatted with the current culture.
    ''' </summary>
    Public Shared Function GetValue_FromRange(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim l_result As Double

        l_result = (a_args(0).DoubleValue / 100)
        l_result = l_result * (a_args(2).DoubleValue - a_args(1).DoubleValue)

        Return CUtils.AdjustDoubleToSingle(l_result).ToString
    End Function

    ''' <summary>
    ''' Uses the same computation as GetValue_FromRange but takes the absolute value. A reversed
    ''' range or a negative percentage still gives a non-negative result; for example, 10 with
    ''' 100..0 gives 10.
    ''' </summary>
    Public Shared Function GetAbsValue_FromRange(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim l_result As Double

        l_result = (a_args(0).DoubleValue / 100)
        l_result = l_result * (a_args(2).DoubleValue - a_args(1).DoubleValue)

        Return CUtils.AdjustDoubleToSingle(Math.Abs(l_result)).ToString
    End Function

    ''' <summary>
    ''' Slot 1 holds a factor written as "BASE*" followed by a number. The prefix is dropped, and
    ''' both "." and "," become the current culture's decimal separator, so CDbl can parse the
    ''' number in any locale. Example: "BASE*0.001" times slot 0 value 2500 gives 2.5.
    ''' </summary>
    Public Shared Function ValueConvertedFromBaseUnit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim l_str As String
        Dim l_result As Double
        l_str = a_args(1).Value.Replace("BASE*", "")
        l_str = l_str.Replace(".", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        l_str = l_str.Replace(",", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        l_result = CDbl(l_str)
        ' Any comma produced by the culture is turned back into ".", so the returned text uses a
        ' dot as decimal separator in every locale.
        Return (CUtils.AdjustDoubleToSingle(a_args(0).DoubleValue * l_result)).ToString.Replace(",", ".")
    End Function

    ''' <summary>
    ''' Parses the factor in slot 2 the same way and scales both slot 0 (low) and slot 1 (high). The
    ''' result is returned as "low..high" with dot decimals; for example, 4 and 20 with "BASE*1000"
    ''' give "4000..20000".
    ''' </summary>
    Public Shared Function RangeConvertedFromBaseUnit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim l_Value1 As Single
        Dim l_Value2 As Single
        Dim l_str As String
        Dim l_result As Double
        l_str = a_args(2).Value.Replace("BASE*", "")
        l_str = l_str.Replace(".", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        l_str = l_str.Replace(",", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        l_result = CDbl(l_str)
        l_Value1 = CUtils.AdjustDoubleToSingle(a_args(0).DoubleValue * l_result)
        l_Value2 = CUtils.AdjustDoubleToSingle(a_args(1).DoubleValue * l_result)
        Return l_Value1.ToString.Replace(",", ".") & ".." & l_Value2.ToString.Replace(",", ".")
    End Function

    ''' <summary>
    ''' A non-zero slot 0 formats slot 1 through CUtils.GetHexFromLong with width 4. The first two
    ''' characters become the main part, minus one leading zero, and the next two become the sub
    ''' part; the Substring calls need at least four characters. If that gives "0102", the result is
    ''' "1.02". A zero slot 0 returns slot 2's value as it stands.
    ''' </summary>
    Public Shared Function ConvertProfileRevision(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim lc_strMain As String
        Dim lc_strSub As String

        If a_args(0).IntValue Then
            Dim lc_strTmp As String

            lc_strTmp = CUtils.GetHexFromLong(a_args(1).IntValue, 4, True)
            lc_strMain = lc_strTmp.Substring(0, 2)
            lc_strSub = lc_strTmp.Substring(2, 2)
            If lc_strMain.StartsWith("0") Then lc_strMain = lc_strMain.Remove(0, 1)
            Return lc_strMain & "." & lc_strSub
        Else
            Return a_args(2).Value
        End If
    End Function

    ''' <summary>
    ''' Resets a channel block whose slots are addressed relative to lc_index = 4, so the array must
    ''' reach at least slot 20. The user chooses whether to keep the channel's unit and range or
    ''' switch to percent over 0..100.
    ''' </summary>
    Public Shared Function SetChannel_AI(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
        Dim lc_connectDefault As Boolean
        Dim lc_index As Integer
        Dim lc_unit As Integer
        Dim lc_PV1 As Double
        Dim lc_PV2 As Double


        ' Only Yes keeps the unit from slot 3 and the range from slots 1 and 2; any other answer
        ' switches to percent.
        lc_connectDefault = CUtils.FrameMessage(a_env, "$msg_WouldYouLikeChannelUnit", "$cpt_SetDefault_FB", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes

        lc_index = 4

        ' Slots 10 and 9 receive the original range from slots 1 and 2 before the user's choice
        ' can replace lc_PV1 and lc_PV2. They therefore keep that range even in the percent case.
        lc_PV1 = a_args(1).DoubleValue
        lc_PV2 = a_args(2).DoubleValue
        a_args(lc_index + 6).DoubleValue = lc_PV1
        a_args(lc_index + 5).DoubleValue = lc_PV2
        a_args(lc_index + 15).DoubleValue = 0    'Input Empty Low
        a_args(lc_index + 16).IntValue = 1    'Input Empty High
        a_args(lc_index + 14).DoubleValue = 0    'DeadTime


        If lc_connectDefault Then
            lc_unit = a_args(lc_index - 1).IntValue
        Else
            lc_unit = UNITS.Percent
            lc_PV2 = 100
            lc_PV1 = 0
        End If

        ' Slots 7 and 8 get the same unit.
        a_args(lc_index + 3).IntValue = lc_unit
        a_args(lc_index + 4).IntValue = lc_unit

        ' Slots 11, 14 and 15 receive the chosen high value, and slots 12, 16 and 17 receive the
        ' chosen low value.
        a_args(lc_index + 7).DoubleValue = lc_PV2
        a_args(lc_index + 10).DoubleValue = lc_PV2
        a_args(lc_index + 11).DoubleValue = lc_PV2

        a_args(lc_index + 8).DoubleValue = lc_PV1
        a_args(lc_index + 12).DoubleValue = lc_PV1
        a_args(lc_index + 13).DoubleValue = lc_PV1

        ' Slot 13 gets 0.5 % of the chosen span; for example, 0..100 gives 0.5.
        a_args(lc_index + 9).DoubleValue = 0.005 * (lc_PV2 - lc_PV1)

        Return True
    End Function

    Public Shared Function SetChannel_TOT(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean

        Dim lc_connectDefault As Boolean
        Dim lc_pvLow As Double
        Dim lc_pvHigh As Double
        Dim lc_unit As Integer
        Dim lc_args(0 To 4) As IFunctionArgument


        ' Only an explicit No cancels, and on cancel no slot is touched. Any other dialog result
        ' counts as consent.
        lc_connectDefault = CUtils.FrameMessage(a_env, "$msg_WouldYouLikeSetDefaultTOT", "$cpt_SetDefault_FB", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.No

        If lc_connectDefault = False Then
            Return True
        End If

        ' The limit factor is 43800 times slot 6. It is applied after conversion to the low and
        ' high values.
        Dim lc_maxLimit As Double = 43800 * a_args(6).DoubleValue
        ' Slots 2, 3 and 4 are saved here because the conversion below writes into those same
        ' objects. They are put back at the end, so the channel keeps its own range and unit.
        lc_pvLow = a_args(2).DoubleValue
        lc_pvHigh = a_args(3).DoubleValue
        lc_unit = a_args(4).IntValue

        ' Builds a five-entry array for DoUnitConversion: slot 1, then slot 10 overwritten with
        ' slot 4's default value, then slot 4, then slots 2 and 3 as the values. Because these
        ' entries are the same objects as in a_args, the call changes a_args itself.
        lc_args(0) = a_args(1)
        lc_args(1) = a_args(10)
        lc_args(1).Value = a_args(4).DefaultValue
        lc_args(2) = a_args(4)
        lc_args(3) = a_args(2)
        lc_args(4) = a_args(3)

        CUnitConversion.DoUnitConversion(lc_args, a_env)

        ' Slots 14 and 15 get the converted high value times the limit factor, and slots 17 and 16
        ' get the converted low value times it.
        a_args(14).DoubleValue = lc_args(4).DoubleValue * lc_maxLimit
        a_args(15).DoubleValue = a_args(14).DoubleValue  'Max is also set to the max value

        a_args(17).DoubleValue = lc_args(3).DoubleValue * lc_maxLimit
        a_args(16).DoubleValue = a_args(17).DoubleValue  'Min is also set to the min value

        ' Slot 10 was borrowed as a conversion argument, so it and slot 11 are now overwritten
        ' from slot 5.
        a_args(10).IntValue = a_args(5).IntValue
        a_args(11).IntValue = a_args(5).IntValue

        a_args(12).DoubleValue = 0.0 'Min Limit is set to 0
        a_args(13).DoubleValue = 0.0 'Max Limit is set to 0

        ' The three unit-container slots are cleared after the limits are written.
        a_args(18).IntValue = 0 'OutputUnitContainer
        a_args(19).IntValue = 0 'InputUnitContainerHigh
        a_args(20).IntValue = 0 'InputUnitContainerLow


        a_args(2).DoubleValue = lc_pvLow
        a_args(3).DoubleValue = lc_pvHigh
        a_args(4).IntValue = lc_unit

        Return True

    End Function

#End Region

#Region " Visibility : VV returns or Expressions"

    ''' <summary>
    ''' A zero slot 0 shows every slot from index 1 on in the tree, and any other value hides them.
    ''' Only the VisibleInTree bit is set or cleared, so other tree flags are kept.
    ''' </summary>
    Public Shared Function SetVisibilityFailSafe(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
        For i As Integer = 1 To a_args.Length - 1
            If a_args(0).IntValue = 0 Then
                a_args(i).TreeItemFlags = a_args(i).TreeItemFlags Or TTreeItemFlags.VisibleInTree
            Else
                a_args(i).TreeItemFlags = a_args(i).TreeItemFlags And Not TTreeItemFlags.VisibleInTree
            End If
        Next
        Return True
    End Function

#End Region

#Region " Unit Conversion Methods "

    ''' <summary>
    ''' Gathers every slot affected by a unit change and converts them in one DoUnitConversion call.
    ''' Slots 1 to 3 come first. Slot 4 gives a count N of list slots, which are copied from slots 5
    ''' to 4+N. Variable-length records follow from slot 5+N.
    ''' </summary>
    Public Shared Function UpdateChannelUnit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
        Dim lc_pvUnit As Integer = a_args(0).IntValue
        Dim lc_args() As IFunctionArgument
        Dim lc_index As Integer
        Dim lc_nbListItems As Integer = a_args(4).IntValue
        Dim lc_n As Integer

        ' Records start after the five fixed slots and the N list slots; for example, N = 2 puts
        ' the first record at slot 7.
        lc_n = 5 + lc_nbListItems

        Try

            ReDim lc_args(0 To 2)
            For lc_index = 0 To 2
                lc_args(lc_index) = a_args(lc_index + 1)
            Next

            If lc_nbListItems <> 0 Then
                ' Grows the array to 3+N entries and keeps the first three. Position k takes slot
                ' k+2, so position 3 takes slot 5.
                ReDim Preserve lc_args(0 To lc_args.Length + lc_nbListItems - 1)
                For lc_index = 3 To 3 + lc_nbListItems - 1
                    lc_args(lc_index) = a_args(lc_index + 2)
                Next
            End If

            ' Walks the records one by one. A record whose first slot is 0 advances the index by
            ' AI_INFO_Length, and any other record advances it by TOT_INFO_Length.
            Do While lc_n < a_args.Length
                If a_args(lc_n).IntValue = 0 Then
                    'channel enabled
                    If a_args(lc_n + 2).IntValue = a_args(0).IntValue Then
                        ' A record is added only when its unit at offset 2 equals the new unit in
                        ' slot 0. ReDim to upper bound Length+1 adds two entries, which take the
                        ' record's slots at offsets 6 and 5. For example, a 5-entry array grows to
                        ' 7, with the pair at positions 5 and 6.
                        ReDim Preserve lc_args(lc_args.Length + 1)
                        lc_args(lc_args.Length - 2) = a_args(lc_n + 6)
                        lc_args(lc_args.Length - 1) = a_args(lc_n + 5)
                    End If
                    lc_n += CLibTypes.AI_INFO_Length
                Else
                    lc_n += CLibTypes.TOT_INFO_Length
                End If
            Loop

            CUnitConversion.DoUnitConversion(lc_args, a_env)

        Catch ex As Exception
            ' An exception is shown through CUtils.ShowException and not rethrown. True is still
            ' returned, so the caller goes on as if the update succeeded.
            CUtils.ShowException(Reflection.MethodBase.GetCurrentMethod, ex, a_env)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Converts function-block values after a unit change. Slot 0 always goes first, and slots 4
    ''' and 5 fill positions 1 and 2. Which further slots follow depends on whether slot 1 is zero.
    ''' </summary>
    Public Shared Function UpdateFBUnit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
        Dim lc_argNumber_Unit As Integer = 1
        Dim lc_idxStart As Integer
        Dim lc_nbItems As Integer
        Dim lc_args() As IFunctionArgument
        Dim lc_index As Integer
        Dim lc_saveHys As Double
        Dim lc_hysToConvert As Boolean = False
        Dim lc_showErrMessage As Boolean = False

        Try

            ReDim lc_args(0 To 2)
            lc_args(0) = a_args(0)
            ' When slot 1 is 0, the user is asked first and No leaves everything unchanged; eight
            ' slots from slot 8 are then converted. Otherwise six slots from slot 6 are converted
            ' without a prompt.
            If a_args(lc_argNumber_Unit).IntValue = 0 Then
                If CUtils.FrameMessage(a_env, "$msg_WouldYouLikeUpdateUnits", "$cpt_WouldYouLikeUpdateUnits", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If

                Dim lc_newDA As Integer = a_args(lc_argNumber_Unit + 3).IntValue
                Dim lc_newDB As Integer = a_args(lc_argNumber_Unit + 4).IntValue
                ' When both new units in slots 4 and 5 are below 1004, slot 10 is saved so it can
                ' be put back after conversion. If either unit is above 1001, a message also says
                ' it was not modified.
                If (lc_newDA < 1004) And (lc_newDB < 1004) Then
                    lc_hysToConvert = True
                    lc_saveHys = a_args(lc_argNumber_Unit + 9).DoubleValue
                    If lc_newDA > 1001 Or lc_newDB > 1001 Then
                        lc_showErrMessage = True
                    End If
                End If
                lc_args(1) = a_args(lc_argNumber_Unit + 3)
                lc_args(2) = a_args(lc_argNumber_Unit + 4)

                lc_idxStart = lc_argNumber_Unit + 7
                lc_nbItems = 8
            Else
                'Arguments du channel unit
                lc_args(1) = a_args(lc_argNumber_Unit + 3)
                lc_args(2) = a_args(lc_argNumber_Unit + 4)

                lc_idxStart = lc_argNumber_Unit + 5
                lc_nbItems = 6
            End If

            ' Extends the three fixed entries by lc_nbItems, for example to 3 + 8 = 11 entries in
            ' the prompted case.
            ReDim Preserve lc_args(0 To lc_args.Length + lc_nbItems - 1)
            For lc_index = 0 To lc_nbItems - 1
                lc_args(lc_index + 3) = a_args(lc_index + lc_idxStart)
            Next

            CUnitConversion.DoUnitConversion(lc_args, a_env)

            If lc_hysToConvert Then
                ' Replaces whatever the conversion wrote into slot 10 with its saved value. Slot
                ' 10 lies inside the converted range, which runs from slot 8 to slot 15 in this
                ' case.
                a_args(lc_argNumber_Unit + 9).DoubleValue = lc_saveHys
                If lc_showErrMessage Then
                    CUtils.FrameMessage(a_env, "$msg_HysteresisNotModified", "$cpt_ConversionImpossible", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
            End If

        Catch ex As Exception
            CUtils.ShowException(Reflection.MethodBase.GetCurrentMethod, ex, a_env)
        End Try
        Return True
    End Function

#End Region

#Region " Default Value functions "

    ''' <summary>
    ''' Gives the default for one end of an output scale: a zero slot 0 asks for the low end, and
    ''' any other value for the high end. With the unit in slot 4 equal to UNITS.Percent the
    ''' defaults are fixed at "0.0" and "100.0". Otherwise slot 7 supplies the low end and slot 6
    ''' the high end.
    ''' </summary>
    Public Shared Function GetDefault_OutScale_AI(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        If a_args(4).IntValue = UNITS.Percent Then
            If a_args(0).IntValue = 0 Then
                Return "0.0"
            Else
                Return "100.0"
            End If
        End If

        If a_args(0).IntValue = 0 Then
            Return a_args(7).Value
        Else
            Return a_args(6).Value
        End If
    End Function

    ''' <summary>
    ''' The default hysteresis is the percentage in slot 0 of the span between slots 8 and 9, taken
    ''' in either order, so it is never negative. For example, 1 with 200 and 0 gives 2.
    ''' </summary>
    Public Shared Function GetDefault_AlarmHys_AI(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim l_result As Double

        l_result = (a_args(0).DoubleValue / 100)
        l_result = l_result * (a_args(8).DoubleValue - a_args(9).DoubleValue)

        Return CUtils.AdjustDoubleToSingle(Math.Abs(l_result)).ToString
    End Function

    ''' <summary>
    ''' Computes a limit with two conversions. Slot 1 is converted using slots 3 and 2, multiplied
    ''' by 43800 times slot 6, converted again using slots 4 and 5, and returned as current-culture
    ''' text.
    ''' </summary>
    Public Shared Function GetDefault_Lim_TOT(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim lc_args(0 To 3) As IFunctionArgument
        Dim lc_maxLimit As Double = 43800
        Dim lc_value As Double = a_args(1).DoubleValue
        Dim lc_unit As Integer = a_args(2).IntValue

        ' The array holds slot 1 at position 3 and slot 2 at position 2, so both conversions and
        ' the multiplication write into a_args. Both slots were saved in lc_value and lc_unit and
        ' are restored before returning.
        lc_args(0) = a_args(0)
        lc_args(1) = a_args(3)
        lc_args(2) = a_args(2)
        lc_args(3) = a_args(1)
        CUnitConversion.DoUnitConversion(lc_args, a_env)

        lc_args(3).DoubleValue *= (a_args(6).DoubleValue * lc_maxLimit)

        ' Only positions 1 and 2 are replaced; position 3 still holds the scaled value from the
        ' first conversion.
        lc_args(1) = a_args(4)
        lc_args(2) = a_args(5)
        CUnitConversion.DoUnitConversion(lc_args, a_env)

        lc_maxLimit = CUtils.AdjustDoubleToSingle(lc_args(3).DoubleValue)

        a_args(1).DoubleValue = lc_value
        a_args(2).IntValue = lc_unit

        Return lc_maxLimit.ToString
    End Function

#End Region

#Region " Reading functions "

    Public Shared Function IsCorrectDeviceType(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean

        ' Uses user parameters to check the validity of value returned by
        ' post-read function

        Dim l_readValid As Boolean = False 'Valorisation de la valeur de retour
        Dim l_str_DeviceID As String

        ' With a version code in slot 1, the device string in slot 0 must equal the one expected
        ' for that version group. An unlisted version code keeps l_readValid False. With only one
        ' slot, either of the two accepted strings passes.
        If a_args.Length > 1 Then
            Select Case a_args(1).IntValue 'Jaldeto version
                Case CLibTypes.VER_ID.IFC100_STD, CLibTypes.VER_ID.IFC100_STD_IFC090_Mode, CLibTypes.VER_ID.IFC100_SK2, CLibTypes.VER_ID.IFC100_SK2_IFC090_Mode, CLibTypes.VER_ID.IFC100_MBP_ProfileSpec
                    l_readValid = (a_args(0).Value = "IFC100 (MBP)")
                    ' The jump skips the one-slot check below, so only the version-specific match
                    ' decides.
                    GoTo ErrorHandle
                Case CLibTypes.VER_ID.IFC100_RS_485, CLibTypes.VER_ID.IFC100_RS_485_ProfileSpec
                    l_readValid = (a_args(0).Value = "IFC100 (RS-485)")
                    GoTo ErrorHandle
                Case Else
                    GoTo ErrorHandle
            End Select
        End If

        l_str_DeviceID = a_args(0).Value
        l_readValid = (l_str_DeviceID = "IFC100 (RS-485)") Or (l_str_DeviceID = "IFC100 (MBP)")

ErrorHandle:

        ' A failed check shows an error dialog before False is returned.
        If (Not l_readValid) Then
            CUtils.FrameMessage(a_env, "$msg_InvalidDeviceType", "$cap_InvalidDeviceType", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
        Return l_readValid

    End Function


#End Region

#Region " IDENT and MAINTENANCE : IDENT number selector"

    ''' <summary>
    ''' Runs after the selector in slot 0 is edited. It decides whether to warn, copies a non-Auto
    ''' choice into slot 2, and sets or clears group updates on slot 3 according to the mode now in
    ''' slot 2.
    ''' </summary>
    Public Shared Function PostEdit_IdentNumberSelector(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
        Dim leIdentNumSel As CLibTypes.e_IdentNumSelector
        Dim lc_showConfirmation As Boolean = False
        Dim lc_message As String = ""


        leIdentNumSel = CType(a_args(0).IntValue, CLibTypes.e_IdentNumSelector)
        ' A warning is needed when the choice is neither Auto_Mode nor the mode matching the
        ' version in slot 1. Version codes not listed here never warn.
        Select Case a_args(1).IntValue		  '	jaldetoVersion
            Case CLibTypes.VER_ID.IFC100_RS_485, CLibTypes.VER_ID.IFC100_STD, CLibTypes.VER_ID.IFC100_SK2
                lc_showConfirmation = (leIdentNumSel <> CLibTypes.e_IdentNumSelector.Auto_Mode) And (leIdentNumSel <> CLibTypes.e_IdentNumSelector.ManufacturerSpecific)
            Case CLibTypes.VER_ID.IFC100_STD_IFC090_Mode, CLibTypes.VER_ID.IFC100_SK2_IFC090_Mode
                lc_showConfirmation = (leIdentNumSel <> CLibTypes.e_IdentNumSelector.Auto_Mode) And (leIdentNumSel <> CLibTypes.e_IdentNumSelector.IFC090_Mode)
            Case CLibTypes.VER_ID.IFC100_RS_485_ProfileSpec, CLibTypes.VER_ID.IFC100_MBP_ProfileSpec
                lc_showConfirmation = (leIdentNumSel <> CLibTypes.e_IdentNumSelector.Auto_Mode) And (leIdentNumSel <> CLibTypes.e_IdentNumSelector.ProfileSpecific)
        End Select

        If lc_showConfirmation Then
            lc_message = CUtils.TranslateText(a_env, "$msg_ChangingIdentNum")
        End If

        ' Auto_Mode leaves slot 2 untouched, so the mode test below uses the previously stored
        ' mode.
        If leIdentNumSel <> CLibTypes.e_IdentNumSelector.Auto_Mode Then
            a_args(2).IntValue = CInt(leIdentNumSel)
        End If
        ' In that mode, slot 3 gets TriggerGroupUpdate, and a non-zero slot 4 is reset to 0 with a
        ' second line added to the warning. Any other mode clears the flag.
        If a_args(2).IntValue = CLibTypes.e_IdentNumSelector.IFC090_Mode Then
            a_args(3).TreeItemFlags = a_args(3).TreeItemFlags Or TTreeItemFlags.TriggerGroupUpdate
            If a_args(4).IntValue Then
                lc_message &= vbNewLine & CUtils.TranslateText(a_env, "$msg_StatusModeToClassic")
                a_args(4).IntValue = 0
            End If
        Else
            a_args(3).TreeItemFlags = a_args(3).TreeItemFlags And Not TTreeItemFlags.TriggerGroupUpdate
        End If

        ' The texts are collected first so that at most one warning dialog is shown.
        If lc_message <> "" Then
            CUtils.FrameMessage(a_env, lc_message, "$cap_Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

        Return True
    End Function


    ''' <summary>
    ''' Maps the selector in slot 0 to a default. Water_Mode and OIML_Mode give "128",
    ''' ProfileSpecific and ManufacturerSpecific give "0", and every other value, including
    ''' Auto_Mode, gives "1".
    ''' </summary>
    Public Shared Function GetDefault_IdentNumberSelector(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim leCurrIdentNum As CLibTypes.e_IdentNumSelector
        Dim returnString As String = ""

        leCurrIdentNum = CType(a_args(0).IntValue, CLibTypes.e_IdentNumSelector)
        Select Case leCurrIdentNum
            Case CLibTypes.e_IdentNumSelector.Water_Mode, CLibTypes.e_IdentNumSelector.OIML_Mode
                returnString = "128"
            Case CLibTypes.e_IdentNumSelector.ProfileSpecific, CLibTypes.e_IdentNumSelector.ManufacturerSpecific
                returnString = "0"
            Case Else
                returnString = "1"
        End Select

        Return returnString

    End Function

#End Region

#Region " PARAMETER PROTECTION "
    ''' <summary>
    ''' Refuses the write by returning False when bit value 128 is set in slot 0. For example, 144
    ''' blocks the write and 16 does not.
    ''' </summary>
    Public Shared Function PreWrite_CheckProtection(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
        Dim lc_value As Integer
        Dim lc_result As Boolean = True

        lc_value = a_args(0).IntValue

        If (lc_value And 128) = 128 Then
            lc_result = False
        End If

        Return lc_result
    End Function

    ''' <summary>
    ''' During a write, a set 128 bit in slot 0 only shows a warning and nothing is refused. During
    ''' a read, a set 16 bit together with a non-zero slot 1 clears slot 1 and masks slot 2 with a
    ''' fixed placeholder. Any other action leaves all slots unchanged.
    ''' </summary>
    Public Shared Function PostRead_AccessRight(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
        Select Case a_env.CurrentAction
            Case TCurrentAction.CA_WRITE
                If (a_args(0).IntValue And 128) = 128 Then
                    CUtils.FrameMessage(a_env, "$msg_WritingIsImpossible", "$cap_ParameterProtection", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If
            Case TCurrentAction.CA_READ
                If (Not (a_args(0).IntValue And 16) = 0) And (Not a_args(1).IntValue = 0) Then
                    a_args(1).IntValue = 0
                    a_args(2).Value = "XXXXXXXXX"
                End If
        End Select
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Rescales the nominal size in slot 0 when its unit changes. The factor is 25.4 when slot 2 is
    ''' 1 and 25 otherwise. The value is multiplied when slot 1 is UNITS.Length.inch and divided
    ''' otherwise. Examples: 2 gives 50.8 with factor 25.4, and 100 divided by 25 gives 4.
    ''' </summary>
    Public Shared Function ChangeNominalSizeUnit(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
        Dim lc_toConvert As Double
        If a_args(2).IntValue = 1 Then
            lc_toConvert = 25.4
        Else
            lc_toConvert = 25
        End If

        If a_args(1).IntValue = UNITS.Length.inch Then     'toConvert = MM
            a_args(0).DoubleValue = a_args(0).DoubleValue * lc_toConvert
        Else
            a_args(0).DoubleValue = a_args(0).DoubleValue / lc_toConvert
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns an allowed range that starts at 0. With one slot, the upper end is half of that
    ''' slot, so 10 gives "0..5". With two slots, it is slot 0 minus slot 1, and a difference of
    ''' zero or less gives the single value "0.0".
    ''' </summary>
    Public Shared Function GetLFCHysteresis_Range(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        If a_args.Length = 1 Then
            Return "0.." & CUtils.AdjustDoubleToSingle(a_args(0).DoubleValue / 2).ToString.Replace(",", ".")
        End If

        Dim lc_newVal As Double = a_args(0).DoubleValue - a_args(1).DoubleValue

        If lc_newVal <= 0 Then
            Return "0.0"
        Else
            Return "0.." & CUtils.AdjustDoubleToSingle(lc_newVal).ToString.Replace(",", ".")
        End If
    End Function

    ''' <summary>
    ''' A non-zero slot 0 reads slot 2 as hex bytes through CUtils.HexToByte at positions 0, 2, 4
    ''' and 6. The year is the byte at 2 times 256 plus the byte at 0, so bytes 1 and 2 give 258;
    ''' the month is at 4 and the day at 6. Any zero part gives an empty string, and the parts are
    ''' not zero-padded. A zero slot 0 returns slot 2 unchanged.
    ''' </summary>
    Public Shared Function ConvertJaldetoDate(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim lc_str As String
        Dim lc_year As Integer
        Dim lc_month As Integer
        Dim lc_day As Integer

        lc_str = a_args(2).Value

        If a_args(0).IntValue Then
            lc_year = CUtils.HexToByte(lc_str, 2) * 256 + CUtils.HexToByte(lc_str, 0)
            lc_month = CUtils.HexToByte(lc_str, 4)
            lc_day = CUtils.HexToByte(lc_str, 6)
            If lc_year = 0 Or lc_month = 0 Or lc_day = 0 Then
                Return ""
            Else
                Return lc_year.ToString & "-" & lc_month.ToString & "-" & lc_day.ToString
            End If
        Else
            Return lc_str
        End If
    End Function

    ''' <summary>
    ''' A non-zero slot 0 joins the first three hex bytes of slot 2 as "a.b.c". A non-zero fourth
    ''' byte is appended as a character, so bytes 1, 2, 3 and 0x41 give "1.2.3A". A zero slot 0
    ''' returns slot 2 unchanged.
    ''' </summary>
    Public Shared Function ConvertJaldetoVersion(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim lc_str As String
        Dim lc_tmp As Byte
        Dim lc_result As String
        lc_str = a_args(2).Value

        If a_args(0).IntValue Then
            lc_result = CUtils.HexToByte(lc_str, 0).ToString & "." & CUtils.HexToByte(lc_str, 2).ToString & "." & CUtils.HexToByte(lc_str, 4).ToString
            lc_tmp = CUtils.HexToByte(lc_str, 6)
            If lc_tmp Then
                lc_result &= Chr(lc_tmp)
            End If
        Else
            lc_result = lc_str
        End If

        Return lc_result
    End Function

    ''' <summary>
    ''' Picks a default from the default value of slot 0 and the code in slot 1. With "128", C_DA,
    ''' C_DB and C_DC give "2" and other codes give "1". With "1", C_DA gives "2", C_DB gives "6"
    ''' and others give "1". Otherwise codes 1 and 5 to 8 give "2" and all others give "9". Each
    ''' block jumps to end_label so later blocks cannot overwrite its result.
    ''' </summary>
    Public Shared Function GetDefault_CyclicSlot(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As String
        Dim lc_msg As String = ""
        Dim lc_varCode As Integer = a_args(1).IntValue
        Dim lc_isSpecialMode As Boolean

        If (a_args(0).DefaultValue = "128") Then
            lc_isSpecialMode = True
            Select Case lc_varCode
                Case eQV.C_DA, eQV.C_DB, eQV.C_DC
                    lc_msg = "2"
                    GoTo end_label

                Case Else
                    lc_msg = "1"
            End Select
            GoTo end_label
        End If

        If (a_args(0).DefaultValue = "1") Then
            lc_isSpecialMode = True
            Select Case lc_varCode
                Case eQV.C_DA
                    lc_msg = "2"
                    GoTo end_label

                Case eQV.C_DB
                    lc_msg = "6"
                    GoTo end_label

                Case Else
                    lc_msg = "1"
            End Select
            GoTo end_label
        End If

        Select Case lc_varCode
            Case 1, 5, 6, 7, 8
                lc_msg = "2"
            Case 2, 4
                lc_msg = "9"
            Case Else
                lc_msg = "9"
        End Select

end_label:

        Return lc_msg

    End Function

    ''' <summary>
    ''' In the mode equal to e_IdentNumSelector.IFC090_Mode, it counts how many of slots 2 to 6 are
    ''' non-zero. Once three or more are set, turning on another one is refused with a message and
    ''' False. The slot for a code is the code plus 1, so code 2 checks slot 3. In other modes every
    ''' edit is allowed.
    ''' </summary>
    Public Shared Function PreEdit_CyclicSlot(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean

        Dim lc_idxCmp As Integer
        Dim lc_varCode As Integer = a_args(1).IntValue
        Dim lc_cycSlted As Integer

        lc_cycSlted = 0

        If a_args(0).IntValue = CLibTypes.e_IdentNumSelector.IFC090_Mode Then
            For lc_idxCmp = 0 To 4
                If a_args(lc_idxCmp + 2).IntValue Then
                    lc_cycSlted += 1
                End If
            Next
            If lc_cycSlted >= 3 Then
                If a_args(lc_varCode + 1).IntValue = 0 Then
                    CUtils.FrameMessage(a_env, "$msg_Only_3_SlotsAllowed", "$cap_ExceedLimit", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Return False
                End If
            End If
        End If

        ' Assigning to the function name sets the return value, so this acts like Return True.
        PreEdit_CyclicSlot = True

    End Function

#Region " Extern GUI "

    ''' <summary>
    ''' Each of these factories passes the same argument array and environment to a new GUI control.
    ''' ViewGDC_LongStatus and ViewCompleteStatus create the same control class, as do ViewAlarms
    ''' and ViewAlarmStatus.
    ''' </summary>
    Public Shared Function DoSimulation_AI(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CSimulation_AI(a_args, a_env)
    End Function

    Public Shared Function DoSimulation_TOT(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CSimulation_TOT(a_args, a_env)
    End Function

    Public Shared Function ViewDiagnosis(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CDiagnosis(a_args, a_env)
    End Function

    Public Shared Function ViewOriginalDiagnosis(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New COriginalDiagnosis(a_args, a_env)
    End Function

    Public Shared Function ViewMeasurement(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CProfibusMeasurement(a_args, a_env)
    End Function

    Public Shared Function ViewDisplayMessages(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CDisplayMessages(a_args, a_env)
    End Function

    Public Shared Function ViewDiagnosisHistory(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CDiagnosisHistory(a_args, a_env)
    End Function

    Public Shared Function ViewDiagInternHistory(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CDiagInternHistory(a_args, a_env)
    End Function

    Public Shared Function ViewGDC_LongStatus(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CDiagCompleteStatus(a_args, a_env)
    End Function

    Public Shared Function ViewCompleteStatus(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CDiagCompleteStatus(a_args, a_env)
    End Function

    Public Shared Function ViewDiagCompleteStatusHistory(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CDiagCompleteStatusHistory(a_args, a_env)
    End Function

    Public Shared Function ViewInternalDiagnosis(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CDiagIntern(a_args, a_env)
    End Function

    Public Shared Function ViewIdentAndMaintenance(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CIdentAndMaintenance(a_args, a_env)
    End Function

    Public Shared Function ParameterProtection(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CParameterProtection(a_args, a_env)
    End Function

    Public Shared Function ViewAlarms(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CAlarmStatus(a_args, a_env)
    End Function

    Public Shared Function ViewAlarmStatus(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CAlarmStatus(a_args, a_env)
    End Function

    Public Shared Function ViewBMCP(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As IExternGUIControl
        Return New CShowBMCP(a_args, a_env)
    End Function

    ''' <summary>
    ''' Merges slot 1's bits into slot 0 with a bitwise Or on their Long values and stores the
    ''' decimal text back; for example, "5" and "2" give "7". CLng throws if either value is not
    ''' numeric.
    ''' </summary>
    Public Shared Function BitListCorrection(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
        a_args(0).Value = (CLng(a_args(0).Value) Or CLng(a_args(1).Value)).ToString
        Return True
    End Function

#End Region

End Class
End Namespace
