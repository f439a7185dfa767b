' Shared helpers for the device tool: they translate and show user messages, read lookup tables
' from XML files, and convert hex strings to and from numbers. Messages whose text starts with "$"
' are looked up in the private dictionary before display. GetTable loads an XML file from the
' application's XMLData folder, and GetValueList and GetValueListComplete pack its rows into
' "a:b;c:d" strings that the ValueListToArray functions split back into 2-D arrays. Hex helpers
' read a string two characters per byte, and RotateHexString swaps between
' most-significant-byte-first and least-significant-byte-first order.
Imports System.Windows.Forms
Imports MIDETRA.DTM.PrivateFunctions
Imports MIDETRA.DTM.PrivateFunctions.HELPER
Imports MIDETRA.IFM.DTM.Interface_Style
Imports JALDETO.GUI
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports System.Reflection

Imports IXRIRIO.TurboDataSet
Imports System.IO
Imports ICS.DTM.Comm_PB.BMCP


Namespace GeneralUse
    Friend Class CUtils


        ''' <summary>
        ''' Builds the caption from the reflected type and method name. The body adds the executing
        ''' assembly and the exception's source and message, and shows them through the environment
        ''' with an OK button and an error icon.
        ''' </summary>
        Friend Shared Sub ShowException(ByVal a_MethodBase As MethodBase, ByVal ex As Exception, ByVal a_env As IAppEnvironment)
            Dim Caption As String = "Exception occured in " & a_MethodBase.ReflectedType.ToString() & "." & a_MethodBase.Name
            Dim Message As String = "Exception occured in " & vbCrLf & "Assembly: " & Assembly.GetExecutingAssembly().ToString() & vbCrLf & _
                                    "Function: " & a_MethodBase.ReflectedType.ToString() & "." & a_MethodBase.Name & vbCrLf & _
                                    "Exception Source: " & ex.Source & vbCrLf & _
                                    "Exception Message: " & ex.Message
            a_env.ShowMessage(Message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Sub

        Friend Shared Function TranslateText(ByVal a_env As IAppEnvironment, ByVal a_Text As String) As String

            ' A new translator is built, loaded and run on every call, so a change of
            ' a_env.Language takes effect on the next call.
            Dim LocalGUITranslator As New CJaldetoPrivateGUITranslator(a_env)

            LocalGUITranslator.AddDictionaryFile(CLibTypes.PRIVATE_DICTIONARY_FILE_NAME)
            ' create a translator for the GUI
            LocalGUITranslator.RunTranslation(a_env.Language)

            '-----------------------------------------------------------------------------------------
            ' This run-time Translation of Text elements requires the passed String to be speared with a
            ' leading "$". This design takes into account the fact, that different Strings shall require
            'different Translations.

            If a_Text.StartsWith("$") Then
                ' The "$" marker is stripped and the rest is used as the dictionary key, so
                ' "$cpt_X" looks up "cpt_X". Text without the marker is returned unchanged.
                a_Text = LocalGUITranslator.GetEntry(a_Text.Remove(0, 1))
            End If
            Return a_Text

        End Function

        Friend Shared Function FrameMessage(ByVal a_env As IAppEnvironment, ByVal a_Message As String, ByVal a_Caption As String, _
                                            ByVal a_Btns As MessageBoxButtons, ByVal a_Icon As MessageBoxIcon, _
                                            ByVal a_defaultBtn As MessageBoxDefaultButton) As System.Windows.Forms.DialogResult

            Dim LocalGUITranslator As New CJaldetoPrivateGUITranslator(a_env)

            LocalGUITranslator.AddDictionaryFile(CLibTypes.PRIVATE_DICTIONARY_FILE_NAME)
            ' create a translator for the GUI
            LocalGUITranslator.RunTranslation(a_env.Language)

            '-----------------------------------------------------------------------------------------
            ' This run-time Translation of Text elements requires the passed String to be speared with a
            ' leading "$". This design takes into account the fact, that different Strings shall require
            'different Translations.

            If a_Message.StartsWith("$") Then
                ' Message and caption are checked separately, so either one can be a dictionary
                ' key while the other is literal text.
                a_Message = LocalGUITranslator.GetEntry(a_Message.Remove(0, 1))
            End If

            If a_Caption.StartsWith("$") Then
                a_Caption = LocalGUITranslator.GetEntry(a_Caption.Remove(0, 1))
            End If

            ' The button the user pressed is passed back, so callers can branch on a Yes/No or
            ' OK/Cancel answer.
            Return a_env.ShowMessage(a_Message, a_Caption, a_Btns, a_Icon, a_defaultBtn)

        End Function

        Friend Shared Function GetTable(ByVal a_FileName As String, ByVal a_TableName As String, _
                                        ByVal a_env As IAppEnvironment) As CTurboDataTable
            Dim FileName As String
            Dim ds As New CTurboDataSet

            ' The file name is resolved against the XMLData folder under the application path, not
            ' against the working directory.
            FileName = a_env.AppPath & "\XMLData\" & a_FileName

            If File.Exists(FileName) Then
                ds.readXml(FileName)
            Else
                ' The caption carries the "$" marker, so FrameMessage translates it. Callers get
                ' Nothing back and must check for it, as GetValueList does.
                FrameMessage(a_env, "File not found! - " & FileName, "$cpt_IFC100FlowDTM", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return Nothing
            End If

            Return ds.getTable(a_TableName)
        End Function

        Public Shared Function GetItem(ByVal a_Table As CTurboDataTable, ByVal a_ItemCol As String, ByVal a_KeyCol As String, ByVal a_key As String) As String

            ' A return of -1 from findRowIndex means no row holds a_key in the key column, and the
            ' function then returns an empty string instead of failing.
            Dim row As Integer = a_Table.findRowIndex(a_Table.indexOfColumn(a_KeyCol), a_key)

            If row <> -1 Then
                Return a_Table.getItem(a_ItemCol, row)
            End If

            Return String.Empty

        End Function

        Friend Shared Function GetValueList(ByVal a_TableName As String, ByVal a_Name1 As String, ByVal a_Name2 As String, _
                                                   ByVal a_env As IAppEnvironment) As String
            Dim ValueList As String = String.Empty
            Dim DataTable As CTurboDataTable
            Dim i As Integer

            Try
                DataTable = GetTable(CLibTypes.DATA_MODEL_DICTIONARY_FILE_NAME & ".xml", a_TableName, a_env)
                If IsNothing(DataTable) = False Then
                    For i = 0 To DataTable.getRowCount() - 1
                        ' Each row adds "name1:name2;". For example, rows (1, Off) and (2, On)
                        ' give "1:Off;2:On;" before the last ";" is cut off.
                        ValueList = ValueList & DataTable.getItem(a_Name1, i) & ":" & DataTable.getItem(a_Name2, i) & ";"
                    Next
                    ' With zero rows the list is still empty, so Remove gets a start of -1 and
                    ' throws. The Catch then shows the message and returns an empty string.
                    ValueList = ValueList.Remove(ValueList.Length - 1, 1)
                End If

                Return ValueList
            Catch ex As Exception
                ' The exception's message and source are passed as text. They are translated only
                ' if they happen to start with "$".
                FrameMessage(a_env, ex.Message, ex.Source, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return String.Empty
            End Try

        End Function

        Friend Shared Function GetValueListComplete(ByVal a_TableName As String, ByVal a_Name1 As String, ByVal a_Name2 As String, ByVal a_Name3 As String, _
                                                   ByVal a_env As IAppEnvironment) As String
            Dim ValueList As String = String.Empty
            Dim DataTable As CTurboDataTable
            Dim i As Integer

            Try
                DataTable = GetTable(CLibTypes.DATA_MODEL_DICTIONARY_FILE_NAME & ".xml", a_TableName, a_env)
                If IsNothing(DataTable) = False Then
                    For i = 0 To DataTable.getRowCount() - 1
                        ' Each row adds three fields, "a:b:c;". ValueListToArrayComplete reads
                        ' this format back.
                        ValueList = ValueList & DataTable.getItem(a_Name1, i) & ":" & DataTable.getItem(a_Name2, i) & ":" & DataTable.getItem(a_Name3, i) & ";"
                    Next
                    ValueList = ValueList.Remove(ValueList.Length - 1, 1)
                End If

                Return ValueList
            Catch ex As Exception
                FrameMessage(a_env, ex.Message, ex.Source, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return String.Empty
            End Try

        End Function

        Friend Shared Function ValueListToArray__Old(ByVal a_VList As String) As String(,)

            Dim VListAr() As String                            'for first splitting of VL
            Dim SubItems() As String                           'for splitting of subitems in VL
            Dim i As Integer

            Try
                VListAr = Split(a_VList, ";")  'split list in itesm
                ReDim SubItems(1)           'adjust size of sub item array

                Dim Result As String(,) = New String(VListAr.Length - 1, 1) {}
                ' The function's return value is set before the loop fills the array. If an entry
                ' has no ":" then SubItems(1) throws, and the Catch returns Nothing instead of the
                ' partly filled array.
                ValueListToArray__Old = Result

                For i = 0 To VListAr.Length - 1
                    SubItems = Split(VListAr(i), ":")
                    Result(i, 0) = SubItems(0)
                    Result(i, 1) = SubItems(1)

                Next
            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        Friend Shared Function ValueListToArray(ByVal a_VList As String) As String(,)

            Dim VListAr() As String                            'for first splitting of VL
            Dim SubItems() As String                           'for splitting of subitems in VL
            Dim i As Integer

            Try
                VListAr = Split(a_VList, ";")  'split list in itesm
                ReDim SubItems(1)           'adjust size of sub item array

                ' The array gets one row per ";"-separated entry, with column 0 for the key and
                ' column 1 for the text.
                Dim Result As String(,) = New String(VListAr.Length - 1, 1) {}
                ValueListToArray = Result

                For i = 0 To VListAr.Length - 1
                    SubItems = Split(VListAr(i), ":")
                    Result(i, 0) = SubItems(0)
                    ' Column 1 keeps everything after the first ":" rather than only the second
                    ' field. For example, "3:a:b" gives ("3", "a:b"), so the text may itself
                    ' contain colons. An entry with no ":" throws here, and the function returns
                    ' Nothing.
                    Result(i, 1) = VListAr(i).Remove(0, SubItems(0).Length + ":".Length)

                Next
            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        Friend Shared Function ValueListToArrayComplete(ByVal a_VList As String) As String(,)

            Dim VListAr() As String                            'for first splitting of VL
            Dim SubItems() As String                           'for splitting of subitems in VL
            Dim i As Integer

            Try
                VListAr = Split(a_VList, ";")  'split list in itesm
                ReDim SubItems(2)           'adjust size of sub item array

                ' Three columns per entry. An entry with fewer than three ":"-separated fields
                ' throws, and the function returns Nothing. Fields after the third are ignored.
                Dim Result As String(,) = New String(VListAr.Length - 1, 2) {}
                ValueListToArrayComplete = Result

                For i = 0 To VListAr.Length - 1
                    SubItems = Split(VListAr(i), ":")
                    Result(i, 0) = SubItems(0)
                    Result(i, 1) = SubItems(1)
                    Result(i, 2) = SubItems(2)
                Next
            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        ''' <summary>Get the nearest value from a table</summary>
        ''' <param name="a_Table">[in] Table with values</param>
        ''' <param name="a_Val">[in] Value used to extract th enearest value from the table</param>
        ''' <returns>Nearest value</returns>
        ''' <remarks>If the value is smaller/larger than the table it brings the smallest/largest value</remarks>
        Friend Shared Function ExtractNearestValueFromTable(ByVal a_Table() As Double, _
                                                            ByVal a_Val As Double) As Double

            ' The table must be sorted ascending and must not be empty. NaN marks "no entry found".
            Dim valNear As Double = Double.NaN

            ' Values outside the table's range are clamped to the first or last entry without
            ' searching.
            If a_Val < a_Table(0) Then
                valNear = a_Table(0)
            ElseIf a_Val > a_Table(a_Table.Length - 1) Then
                valNear = a_Table(a_Table.Length - 1)
            Else
                Dim i As Integer

                For i = 0 To a_Table.Length - 2
                    ' The search finds the first pair of neighbours that brackets a_Val and picks
                    ' the closer one.
                    If a_Val >= a_Table(i) And a_Val <= a_Table(i + 1) Then
                        Dim differenceSmaller As Double
                        Dim differenceLarger As Double

                        differenceSmaller = Math.Abs(a_Val - a_Table(i))
                        differenceLarger = Math.Abs(a_Table(i + 1) - a_Val)

                        ' The comparison is strict, so a tie goes to the larger entry. For
                        ' example, with {1, 2, 4} and 3, both distances are 1, so 4 is returned,
                        ' while 2.4 returns 2.
                        If differenceSmaller < differenceLarger Then
                            valNear = a_Table(i)
                            Exit For
                        Else
                            valNear = a_Table(i + 1)
                            Exit For
                        End If
                    End If
                Next
            End If

            ' A value that matched no interval, such as NaN or one in an unsorted table, gets the
            ' last entry.
            If Double.IsNaN(valNear) Then
                valNear = a_Table(a_Table.Length - 1)
            End If

            Return valNear
        End Function

        Friend Shared Function AdjustDoubleToSingle(ByVal a_Dbl As Double) As Single
            ' The value is clamped to the Single range so CSng cannot produce infinity. For
            ' example, 1E+40 becomes Single.MaxValue. NaN fails both tests and passes through as
            ' NaN.
            If a_Dbl > Single.MaxValue Then
                a_Dbl = Single.MaxValue
            ElseIf a_Dbl < Single.MinValue Then
                a_Dbl = Single.MinValue
            End If
            Return CSng(a_Dbl)
        End Function

        ''' <summary>
        ''' a_args(0) selects the new value (0 or anything else), a_args(1) holds the BMCP string
        ''' that is read and written back, and a_args(2) equal to 1 skips all changes. The result is
        ''' False only when an exception is shown.
        ''' </summary>
        Public Shared Function SetStatusMode(ByVal a_args() As IFunctionArgument, _
                                               ByVal a_env As IAppEnvironment) As Boolean
            Try
                ' The function returns True without touching a_args(1).
                If a_args(2).IntValue = 1 Then Return True

                Dim BMCPSlave As New CSlaveBMCP(True)
                BMCPSlave.SetBMCP(a_args(1).Value)

                If BMCPSlave.Prm_User_Prm_Data <> "" Then
                    If a_args(0).IntValue = 0 Then
                        ' Only the last two characters of Prm_User_Prm_Data are replaced, with
                        ' "00" or "01". For example, "A1B2FF" becomes "A1B200" when a_args(0) is
                        ' 0. A value shorter than two characters makes Substring throw, which
                        ' leads to the Catch and False.
                        BMCPSlave.Prm_User_Prm_Data = BMCPSlave.Prm_User_Prm_Data.Substring(0, _
                                    BMCPSlave.Prm_User_Prm_Data.Length - 2) & "00"
                    Else
                        BMCPSlave.Prm_User_Prm_Data = BMCPSlave.Prm_User_Prm_Data.Substring(0, _
                                    BMCPSlave.Prm_User_Prm_Data.Length - 2) & "01"
                    End If
                    ' The changed data goes back into the argument only when there was user
                    ' parameter data to change.
                    a_args(1).Value = BMCPSlave.GetBMCP()
                End If

                Return True
            Catch ex As Exception
                CUtils.ShowException(System.Reflection.MethodBase.GetCurrentMethod(), ex, a_env)
                Return False
            End Try
        End Function

        Friend Shared Function IsValidHexString(ByVal a_str As String) As Boolean
            ' Two characters make one byte, so odd lengths are rejected first. An empty string
            ' passes the loop and returns True.
            If a_str.Length Mod 2 <> 0 Then Return False

            ' Lowercasing lets the checks below accept "A"–"F" as well.
            a_str = a_str.ToLower()

            For i As Integer = 0 To a_str.Length - 1
                Select Case a_str.Substring(i, 1)
                    Case "0" To "9"
                    Case "a" To "f"

                    Case Else
                        Return False
                End Select
            Next

            Return True
        End Function

        Friend Shared Function RotateHexString(ByVal a_str As String) As String
            Dim ret As String = ""
            ' The string is read in two-character steps from the end, so the byte order is
            ' reversed. For example, "123456" becomes "563412". With an odd length the first
            ' character is skipped.
            For i As Integer = a_str.Length - 2 To 0 Step -2
                ret &= a_str.Substring(i, 2)
            Next

            Return ret
        End Function

        ''' <summary>
        ''' With a_MSB_First False the input is taken as low byte first and reversed before
        ''' conversion, so "3412" is read as "1234".
        ''' </summary>
        Friend Shared Function GetLongFromHex(ByVal a_Hex As String, ByVal a_MSB_First As Boolean) As Long
            Dim Val As Long

            If a_MSB_First = False Then
                ' The input is turned into most-significant-byte-first order before conversion,
                ' since that is the only order passed to CHexString.
                a_Hex = RotateHexString(a_Hex)
            End If

            Dim H As New CHexString(a_Hex)

            H.ConvertToNumber(Val)

            Return Val
        End Function

        Friend Shared Function GetHexFromLong(ByVal a_Long As Long, ByVal a_StrLen As Integer, ByVal a_MSB_First As Boolean) As String
            Dim H As New CHexString()

            H.ConvertFromNumber(a_Long, 0)
            Dim ret As String = H.Value
            Dim Zeros As String

            If ret.Length >= a_StrLen Then
                ' A longer result keeps only its rightmost a_StrLen characters, so high digits are
                ' cut off.
                ret = ret.Remove(0, (ret.Length - a_StrLen))
            Else
                ' A shorter result is padded with leading zeros. For example, "ABC" with a_StrLen
                ' 6 becomes "000ABC", and then "BC0A00" when a_MSB_First is False. a_StrLen minus
                ' the result length must not exceed the 32 zeros in the literal.
                Zeros = "00000000000000000000000000000000".Substring(0, a_StrLen - ret.Length)
                ret = Zeros & ret
            End If

            If a_MSB_First = False Then
                ret = RotateHexString(ret)
            End If

            Return ret
        End Function

        Private Shared Function DecodeNibble(ByVal a_c As Char) As Byte
            Dim RVal As Byte = 0

            Try
                ' The case is not fixed, so "c" and "C" both give 12. Any other character gives 0,
                ' not an error.
                Select Case a_c
                    Case "0"c To "9"c
                        RVal = CByte(AscW(a_c) - Asc("0"c))
                    Case "A"c To "F"c
                        RVal = CByte((AscW(a_c) - Asc("A"c)) + 10)
                    Case "a"c To "f"c
                        RVal = CByte((AscW(a_c) - Asc("a"c)) + 10)
                    Case Else
                        Return 0
                End Select

                Return RVal
            Catch ex As Exception
                Return RVal
            End Try
        End Function

        Friend Shared Function HexToByte(ByVal a_HexStr As String, ByVal a_StartPos As Integer) As Byte
            ' This Function extract one Byte out of the HexString. The Function comes back without
            ' Error Detection.
            Dim RVal As Byte

            ' A start position outside the string leaves RVal at its default of 0, so an
            ' out-of-range call cannot be told apart from the byte "00".
            If (a_StartPos >= 0) And (a_StartPos <= (a_HexStr.Length - 2)) Then
                Try
                    ' The high nibble is multiplied by 16. For example, "3F" gives 3*16+15 = 63.
                    RVal = DecodeNibble(a_HexStr(a_StartPos)) * 16 + DecodeNibble(a_HexStr(a_StartPos + 1))
                Catch ex As Exception
                    RVal = 0
                End Try
            End If

            Return RVal
        End Function

        Friend Shared Function HexToWord(ByVal a_HexStr As String, ByVal a_StartPos As Integer) As String
            ' This Function extract one HexWord out of the HexString and return the resulting Word as
            ' decimal number in Left adjusted String format.
            Dim TmpByteAr(1) As Byte
            Dim RetVal As String

            If (a_StartPos >= 0) And (a_StartPos <= (a_HexStr.Length - 4)) Then
                Try
                    ' The first byte in the string goes into index 1 because BitConverter reads
                    ' index 0 as the low byte on a little-endian machine. For example, "1234"
                    ' gives 0x1234, returned as "4660".
                    TmpByteAr(1) = HexToByte(a_HexStr, a_StartPos)
                    TmpByteAr(0) = HexToByte(a_HexStr, a_StartPos + 2)

                    RetVal = BitConverter.ToUInt16(TmpByteAr, 0).ToString
                Catch ex As Exception
                    Return "0"
                End Try
            Else
                ' A start position that leaves fewer than four characters returns "0", the same
                ' text as a real zero word.
                Return "0"
            End If

            Return RetVal
        End Function
    End Class
End Namespace
