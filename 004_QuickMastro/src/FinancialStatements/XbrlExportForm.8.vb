' Reads one set of record fields through ApolloAPI and writes a selection of them into a worksheet
' held by a late-bound COM application object. After a batch run and sx_Go(1), it reads many
' trimmed fields. It turns five flag fields into one of two fixed codes and joins two fields into
' one combined value. It then calls sx_Go(2) to read one more field, normalizes it as a number and
' closes all ApolloAPI sources. Last, it resolves the worksheet from _comApplication and sends
' each chosen value to its own cell through WriteCellValue. The fields _cachedSetting,
' _comWorkbook and _comWorksheet are the state this leaves behind for the rest of the class.
Namespace FinancialStatements
Partial Friend Class XbrlExportForm
    Inherits Form

    ''' <summary>
    ''' Needs _comApplication to be set beforehand, because the worksheet is reached through it only
    ''' after every data read is done. All reads must come before sx_CloseAll further down, so any
    ''' new field has to be fetched above that call.
    ''' </summary>
    Private Sub LoadFormValues()
        Call Data.BatchRunner.RunUnorderedBatch("", True)

        ' Every sx_GetString call up to the second sx_Go reads under the state this call sets up.
        ' The one read after sx_Go(2) is the only one taken under that later state.
        Call Apollo.ApolloAPI.sx_Go(1)

        Dim numericText As String, fifthFlagCode As String, fourthFlagCode As String, thirdFlagCode As String, fifthFlag As String, fourthFlag As String, thirdFlag As String
        Dim value54 As String, value53 As String, value52 As String, value51 As String, value50 As String, value49 As String, value48 As String, value47 As String, value46 As String
        Dim value45 As String, value44 As String, value43 As String, decodedValue As String, value42 As String, value41 As String, value40 As String, value39 As String, value38 As String
        Dim value37 As String, value36 As String, value35 As String, secondFlagCode As String, firstFlagCode As String, combinedValue As String, secondFlag As String, firstFlag As String
        Dim value34 As String, value33 As String, value32 As String, value31 As String, value30 As String, value29 As String, value28 As String, value27 As String, value26 As String
        Dim value25 As String, value24 As String, value23 As String, value22 As String, value21 As String, value20 As String, value19 As String, value18 As String, value17 As String
        Dim value16 As String, value15 As String, value14 As String, value13 As String, value12 As String, value11 As String, value10 As String, value09 As String, value08 As String
        Dim value07 As String, value06 As String, value05 As String, value04 As String, value03 As String, value02 As String

        ' Each field name comes from Resources2.StringTable. TrimEnd strips trailing whitespace
        ' from the field text, so padded values can compare equal to the lookup strings in the
        ' flag tests below. A field that holds only spaces becomes "".
        Dim value01 As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034)).TrimEnd
        value02 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).TrimEnd

        value03 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).TrimEnd
        value04 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).TrimEnd
        value05 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174250)).TrimEnd

        value06 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)).TrimEnd
        value07 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)).TrimEnd
        value08 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174268)).TrimEnd

        value09 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)).TrimEnd
        value10 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174328)).TrimEnd
        value11 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174336)).TrimEnd

        value12 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174346)).TrimEnd
        value13 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174356)).TrimEnd
        value14 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425342)).TrimEnd

        value15 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(314540)).TrimEnd
        ' The key is the same one read into value15 on the line above. This assignment keeps that
        ' text in a class field after the method returns, which the local variables do not.
        _cachedSetting = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(314540)).TrimEnd
        value16 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251538)).TrimEnd
        value17 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425978)).TrimEnd
        value18 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(314550)).TrimEnd
        value19 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(314560)).TrimEnd
        value20 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(352148)).TrimEnd
        value21 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(450984)).TrimEnd
        value22 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(450994)).TrimEnd
        value23 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(451016)).TrimEnd
        value24 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(451040)).TrimEnd
        value25 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104120)).TrimEnd
        value26 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104130)).TrimEnd
        value27 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104140)).TrimEnd
        value28 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425988)).TrimEnd
        value29 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(736314)).TrimEnd
        value30 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(426006)).TrimEnd
        value31 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(450966)).TrimEnd
        value32 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(426026)).TrimEnd
        value33 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(736332)).TrimEnd
        value34 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(736356)).TrimEnd
        firstFlag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251450)).TrimEnd
        secondFlag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251470)).TrimEnd

        ' Starts as value06 alone and is extended only when value07 is non-empty. With value06 "A"
        ' and value07 "B", the result is "A", then lookup 94130, then "B", then lookup 678. With
        ' value07 empty it stays plain "A", with no separator or suffix.
        combinedValue = value06

        If value07 <> "" Then
            combinedValue = value06 & Resources2.StringTable.GetString2(94130) & value07 & Resources2.StringTable.GetString2(678)
        End If

        ' Two-way mapping used for every flag in this method. Only an exact, case-sensitive match
        ' with lookup 106 gives code 736380. Anything else gives code 736388, including an empty
        ' field or a value that differs only in leading spaces, since TrimEnd left those spaces in
        ' place.
        If firstFlag = Resources2.StringTable.GetString2(106) Then
            firstFlagCode = Resources2.StringTable.GetString2(736380)
        Else
            firstFlagCode = Resources2.StringTable.GetString2(736388)
        End If

        If secondFlag = Resources2.StringTable.GetString2(106) Then
            secondFlagCode = Resources2.StringTable.GetString2(736380)
        Else
            secondFlagCode = Resources2.StringTable.GetString2(736388)
        End If

        value35 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415258)).TrimEnd
        value36 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(314570)).TrimEnd
        value37 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251364)).TrimEnd
        value38 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308520)).TrimEnd
        value39 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308532)).TrimEnd
        value40 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270)).TrimEnd
        value41 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280)).TrimEnd
        value42 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93864)).TrimEnd
        ' This is the only field passed through DecodeField. The stored text is the decoded result
        ' of the trimmed field, not the raw field.
        decodedValue = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258)).TrimEnd)
        value43 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85588)).TrimEnd
        value44 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(154096)).TrimEnd
        value45 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(426042)).TrimEnd
        value46 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251374)).TrimEnd
        value47 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251402)).TrimEnd
        value48 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132338)).TrimEnd
        value49 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415350)).TrimEnd
        value50 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415312)).TrimEnd
        value51 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415272)).TrimEnd
        value52 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415292)).TrimEnd
        value53 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415368)).TrimEnd
        value54 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415330)).TrimEnd
        thirdFlag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415390)).TrimEnd
        fourthFlag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415412)).TrimEnd
        fifthFlag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415432)).TrimEnd

        ' The third, fourth and fifth flags follow the same rule as the first two. Each is
        ' compared against lookup 106 and collapses to one of the same two codes.
        If thirdFlag = Resources2.StringTable.GetString2(106) Then
            thirdFlagCode = Resources2.StringTable.GetString2(736380)
        Else
            thirdFlagCode = Resources2.StringTable.GetString2(736388)
        End If

        If fourthFlag = Resources2.StringTable.GetString2(106) Then
            fourthFlagCode = Resources2.StringTable.GetString2(736380)
        Else
            fourthFlagCode = Resources2.StringTable.GetString2(736388)
        End If

        If fifthFlag = Resources2.StringTable.GetString2(106) Then
            fifthFlagCode = Resources2.StringTable.GetString2(736380)
        Else
            fifthFlagCode = Resources2.StringTable.GetString2(736388)
        End If

        ' The first and second flags are read and mapped once more here, under the same sx_Go(1)
        ' state. The codes written to the sheet further down hold the values from this pass.
        firstFlag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251450)).TrimEnd
        secondFlag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251470)).TrimEnd

        If firstFlag = Resources2.StringTable.GetString2(106) Then
            firstFlagCode = Resources2.StringTable.GetString2(736380)
        Else
            firstFlagCode = Resources2.StringTable.GetString2(736388)
        End If

        If secondFlag = Resources2.StringTable.GetString2(106) Then
            secondFlagCode = Resources2.StringTable.GetString2(736380)
        Else
            secondFlagCode = Resources2.StringTable.GetString2(736388)
        End If

        ' sx_Go(2) is called before the last read, which uses the key value16 was read with
        ' earlier. After this read, sx_CloseAll ends access, so no sx_GetString may follow it.
        Call Apollo.ApolloAPI.sx_Go(2)
        numericText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251538)).TrimEnd
        Call Apollo.ApolloAPI.sx_CloseAll()

        ' Val reads the leading numeric part and skips spaces, and CStr turns the resulting Double
        ' back into text. "0042.50" becomes "42.5", "12abc" becomes "12", and an empty or
        ' non-numeric field becomes "0". That way the cell always receives a number-shaped string.
        numericText = CStr(Val(numericText))

        ' CallByName reads a property of the late-bound application object by its name from the
        ' lookup table. The result is kept in _comWorkbook.
        _comWorkbook = CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get)
        ' Reads the same application property again, then reads a parameterized property on the
        ' result with lookup 734884 as its argument. The returned object becomes _comWorksheet,
        ' and every write below targets it.
        _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, Resources2.StringTable.GetString2(734884))

        ' Each call passes the worksheet, the value, a cell reference taken from the lookup table
        ' and a further lookup argument. The last three arguments, False, -1 and "", are the same
        ' in every call here. Each value goes to its own cell key, running from 736396 up to
        ' 736566 in steps of ten.
        Call WriteCellValue(_comWorksheet, value02, Resources2.StringTable.GetString2(736396), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, combinedValue, Resources2.StringTable.GetString2(736406), Resources2.StringTable.GetString2(58), False, -1, "")
        ' This is the only write that passes lookup 360 as the fourth argument instead of 58. It
        ' matches numericText having been normalized by Val above.
        Call WriteCellValue(_comWorksheet, numericText, Resources2.StringTable.GetString2(736416), Resources2.StringTable.GetString2(360), False, -1, "")
        ' The mapped flag codes are written, never the raw flag text, so the cell always holds one
        ' of the two codes from lookups 736380 and 736388.
        Call WriteCellValue(_comWorksheet, thirdFlagCode, Resources2.StringTable.GetString2(736426), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, value51, Resources2.StringTable.GetString2(736436), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, value04, Resources2.StringTable.GetString2(736446), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, value03, Resources2.StringTable.GetString2(736456), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, value46, Resources2.StringTable.GetString2(736466), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, value50, Resources2.StringTable.GetString2(736476), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, value15, Resources2.StringTable.GetString2(736486), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, secondFlagCode, Resources2.StringTable.GetString2(736496), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, firstFlagCode, Resources2.StringTable.GetString2(736506), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, fourthFlagCode, Resources2.StringTable.GetString2(736516), Resources2.StringTable.GetString2(58), False, -1, "")
        ' value54, value49, value53 and value52 are written with the same arguments as the plain
        ' text fields above. Only the cell key changes from one call to the next.
        Call WriteCellValue(_comWorksheet, value54, Resources2.StringTable.GetString2(736526), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, fifthFlagCode, Resources2.StringTable.GetString2(736536), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, value49, Resources2.StringTable.GetString2(736546), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, value53, Resources2.StringTable.GetString2(736556), Resources2.StringTable.GetString2(58), False, -1, "")
        Call WriteCellValue(_comWorksheet, value52, Resources2.StringTable.GetString2(736566), Resources2.StringTable.GetString2(58), False, -1, "")

    End Sub

End Class
End Namespace
