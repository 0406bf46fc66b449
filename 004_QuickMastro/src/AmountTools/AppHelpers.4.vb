' Shared helpers for the invoicing code: a lookup in a per-client JSON config file read as plain
' text, number and date formatting, saving XML invoices, logging, XSLT transforms, reporting
' errors from opening a folder, clearing temp files, validating codes and loading a grid. The
' format helpers build masks from string-table entries and pass their output through
' AmountFormatter. The two invoice savers serialize the object, remove empty leaf elements and
' then patch the root text. Most helpers read paths or settings from SessionState.AppState, so
' that state must be filled before they run. Several helpers report errors in a message box
' instead of throwing, and their callers then get a default result.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports QuickMastro

Namespace AmountTools
Partial Module AppHelpers

    ''' <summary>
    ''' Reads the config file as text rather than parsing the JSON, and returns the third line of
    ''' the first matching block, or an empty string when none matches. If anything fails, the
    ''' handler shows a message and the function returns Nothing.
    ''' </summary>
    Public Function FindRecordValue(ByVal byManual As Boolean, ByVal Campo As String, ByVal Valore As String) As String
        On Error GoTo chkErr
        ' The file name has no folder in it, so it resolves against the process's current
        ' directory.
        Dim myJSON As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.DefaultPageLabel) & "_config.json"

        Dim IDRet As String = ""
        ' Only lowercase accented vowels in Valore are folded; Campo is left as it is before both
        ' go through SanitizeUpperText.
        Valore = Valore.Replace("à", "a")
        Valore = Valore.Replace("è", "e")
        Valore = Valore.Replace("ì", "i")
        Valore = Valore.Replace("ò", "o")
        Valore = Valore.Replace("ù", "u")

        Dim tmpCampo As String = SanitizeUpperText(Campo)
        Dim tmpVALORE As String = SanitizeUpperText(Valore)
        ' The whole file is upper-cased before it is split, so the value returned is upper case
        ' too. The first chunk is the text before the first quoted key.
        Dim tmpJSon() As String = Split(UCase(File.ReadAllText(myJSON)), Chr(34) & "FATTURE_CLOUD_DEPLOYMENT_TYPE" & Chr(34))

        For Each LN As String In tmpJSon
            Dim myElems() As String = Split(LN, vbCrLf)
            ' A block is used only if it has at least three CRLF-separated lines. Example: the
            ' chunk "X1\r\nNAME\r\nSOME ADDR\r\n..." matches Campo "name" and Valore "x1", and the
            ' function returns "SOME ADDR".
            If myElems.Length >= 3 Then
                Dim IDFC As String = myElems(0)
                Dim NOME As String = myElems(1)
                Dim INDIRIZZO As String = myElems(2)


                ' Campo is matched against the second line and Valore against the first line,
                ' which is the reverse of the parameter order.
                If SanitizeUpperText(NOME) = tmpCampo Then
                    If SanitizeUpperText(IDFC) = tmpVALORE Then
                        IDRet = Trim(INDIRIZZO)
                        Exit For
                    End If
                End If
            End If
        Next

        Return IDRet

chkErr:
        MsgBox(Err.Description & Chr(13) & Chr(13) & "RichiediIndrizzoFattureCloud", vbCritical, "Error_LOG")
    End Function


    ''' <summary>
    ''' Splits the date into year, month and day, joins them with hyphens, and formats each part
    ''' with a format string from the string table. CDate throws on text it cannot read as a date.
    ''' </summary>
    Public Function FormatDate(ByVal myDate As String) As String
        Dim DataRet As Date
        DataRet = CDate(myDate)

        FormatDate = DataRet.Year.ToString(Resources2.StringTable.GetString2(486)) & "-" & DataRet.Month.ToString(Resources2.StringTable.GetString2(498)) & "-" & DataRet.Day.ToString(Resources2.StringTable.GetString2(498))

    End Function


    ''' <summary>
    ''' Uses the same date layout as FormatDate, then adds the hour and minute, each separated by a
    ''' pipe.
    ''' </summary>
    Public Function FormatDateTimeStamp(ByVal myDate As String) As String
        Dim DataRet As Date
        DataRet = CDate(myDate)

        FormatDateTimeStamp = DataRet.Year.ToString(Resources2.StringTable.GetString2(486)) & "-" & DataRet.Month.ToString(Resources2.StringTable.GetString2(498)) & "-" & DataRet.Day.ToString(Resources2.StringTable.GetString2(498)) & "|" & DataRet.Hour.ToString(Resources2.StringTable.GetString2(498)) & "|" & DataRet.Minute.ToString(Resources2.StringTable.GetString2(498))

    End Function

    ''' <summary>
    ''' Whitespace-only input returns an empty string. Otherwise Val reads the leading number, so
    ''' non-numeric text formats as 0.
    ''' </summary>
    Public Function FormatPaddedNumber(ByVal Num As String, ByVal Lunghezza As Integer) As String
        Num = Trim(Num)


        Dim _ResNum_ As String = ""
        Dim _ResFmt_ As String = ""
        If Num <> "" Then

            If Lunghezza > 0 Then
                ' The string-table prefix is followed by Lunghezza zeros. For example, Lunghezza 2
                ' gives the prefix plus "00", appended to "#,##0". When Lunghezza is 0 or less, no
                ' prefix or zeros are added.
                _ResNum_ = Resources2.StringTable.GetString2(584)
                For __i__ As Integer = 1 To Lunghezza
                    _ResNum_ = _ResNum_ & "0"
                Next

            End If
            _ResFmt_ = Format(Val(Num), "#,##0" & _ResNum_)

            ' One string-table text is swapped for another before AmountFormatter normalizes the
            ' result.
            FormatPaddedNumber = Replace(_ResFmt_, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584))
            FormatPaddedNumber = Formatting.AmountFormatter.NormalizeDecimalText(FormatPaddedNumber)
        Else
            Return ""
        End If
    End Function

    Public Function FormatNumber(ByVal Num As Object) As String
        ' Num is an Object, so after this line it holds the trimmed string that the empty check
        ' and Val read.
        Num = Trim(CStr(Num))

        Dim _ResFmt_ As String = ""
        Dim _ResOut_ As String = ""
        If Num <> "" Then
            Dim fmt As New DateFormatter()
            _ResFmt_ = fmt.Format(Val(Num), Resources2.StringTable.GetString2(251952))
            _ResOut_ = Replace(_ResFmt_, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584))
            _ResOut_ = Formatting.AmountFormatter.NormalizeDecimalText(_ResOut_)
        Else
            _ResOut_ = ""
        End If
        FormatNumber = _ResOut_
    End Function

    ''' <summary>
    ''' When Lunghezza is left at -1, the zero count comes from PaymentTermsDays. A negative count
    ''' makes New String throw.
    ''' </summary>
    Public Function FormatFixedWidth(ByVal Num As String, Optional ByVal Lunghezza As Integer = -1) As String
        If Lunghezza = -1 Then Lunghezza = SessionState.AppState.PaymentTermsDays
        Num = Trim(Num)

        Dim _ResFmt_ As String = ""
        Dim _ResOut_ As String = ""
        Dim _Zeri_ As String = New String("0"c, Lunghezza)
        Dim _Mask_ As String = Resources2.StringTable.GetString2(1322618) & _Zeri_
        If Num <> "" Then
            Dim fmt As New DateFormatter()
            _ResFmt_ = fmt.Format(Val(Num), _Mask_)
            _ResOut_ = Replace(_ResFmt_, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584))
            _ResOut_ = Formatting.AmountFormatter.NormalizeDecimalText(_ResOut_)
        Else
            _ResOut_ = ""
        End If
        FormatFixedWidth = _ResOut_
    End Function

    Public Function FormatDecimalText(ByVal Num As String, ByVal Lunghezza As Integer) As String

        ' The decimal count passed to FormatDecimal is fixed at 2. Val makes unparseable text 0.
        Dim Res As String = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Num)), 2)


        Return Formatting.AmountFormatter.RemoveGroupSeparator(Res)

    End Function


    ''' <summary>
    ''' Returns a 1x1 bitmap whose only pixel is transparent, or Nothing if setting the pixel fails.
    ''' </summary>
    Public Function CreateTransparentImage() As Image

        Dim image As New Bitmap(1, 1)

        Try

            image.SetPixel(0, 0, Color.Transparent) 'immagine trasparente 

            Return image

        Catch ex As Exception

            Return Nothing

        End Try


    End Function

    ''' <summary>
    ''' Returns True only when serialization and all the post-processing finish. A serialization
    ''' error shows a message and leaves the result False. An exception during post-processing
    ''' propagates out of the Finally block.
    ''' </summary>
    Public Function SaveSimplifiedInvoice(ByRef Obj As clsFatturaXML_Semplificata_Write, ByVal PathFILE As String, ByVal PathFILEXSLT As String) As Boolean
        Dim Writer As TextWriter = Nothing
        Dim Serialized As Boolean = False
        Try
            ' Append is False, so any existing file at PathFILE is overwritten.
            Writer = New StreamWriter(PathFILE, False)
            Dim x As Object = New XmlSerializer(Obj.GetType())
            x.Serialize(Writer, Obj)
            Serialized = True
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "Attenzione -FatturaElettronica")
        Finally
            If Writer IsNot Nothing Then
                Writer.Flush()
                Writer.Close()
            End If
            ' The reread and rewrite run only when serialization succeeded.
            If Serialized Then
            Dim xmlDoc = System.Xml.Linq.XDocument.Parse(System.IO.File.ReadAllText(PathFILE))

            ' Removes elements that have no child elements and whose text is empty or whitespace.
            ' The matches are collected before removal, so <A><B> </B></A> becomes <A />, and A
            ' itself stays.
            xmlDoc.Descendants().Where(
                Function(e) String.IsNullOrWhiteSpace(CStr(e.Value)) AndAlso Not e.HasElements).Remove()
            xmlDoc.Save(PathFILE)


            Dim ModFILEXML As String = File.ReadAllText(PathFILE)

            Dim InizioFattura As Integer = ModFILEXML.IndexOf("<FatturaElettronicaHeader>")
            ' The text is patched only when the header tag is found after position 0. Otherwise
            ' the pruned file is written back unchanged.
            If InizioFattura > 0 Then
                ' Everything before the root start tag, including the declaration, is
                ' dropped. A fresh utf-8 declaration goes in front.
                ModFILEXML = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "utf-8" & Chr(34) & "?>" & vbCrLf & ModFILEXML.Substring(ModFILEXML.LastIndexOf("<", InizioFattura - 1))
                ' PathFILEXSLT is inserted as text in place of the bare root start tag, so the
                ' caller passes markup here, not a path.
                ModFILEXML = ModFILEXML.Replace("<FatturaElettronica>", PathFILEXSLT)
                ' The fully namespaced root tag is replaced by a root tag that carries only the
                ' version attribute.
                ModFILEXML = ModFILEXML.Replace("<FatturaElettronica xmlns:p=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & " xmlns:ds=" & Chr(34) & "http://www.w3.org/2000/09/xmldsig#" & Chr(34) & " xmlns=" & Chr(34) & "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2" & Chr(34) & " versione=" & Chr(34) & "1.2" & Chr(34) & ">", "<FatturaElettronica versione=" & Chr(34) & "1.2.2" & Chr(34) & ">")

            End If

            System.IO.File.WriteAllText(PathFILE, ModFILEXML)
            SaveSimplifiedInvoice = True
            End If
        End Try


    End Function


    Public Function SaveOrdinaryInvoice(ByRef Obj As clsFatturaXML_Ordinaria_Write, ByVal PathFILE As String, ByVal PathFILEXSLT As String) As Boolean
        Dim Writer As TextWriter = Nothing
        Dim Serialized As Boolean = False
        Try
            Writer = New StreamWriter(PathFILE, False)
            Dim x As Object = New XmlSerializer(Obj.GetType())
            x.Serialize(Writer, Obj)
            Serialized = True
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "Attenzione -FatturaElettronica")
        Finally
            If Writer IsNot Nothing Then
                Writer.Flush()
                Writer.Close()
            End If
            ' Same post-processing as SaveSimplifiedInvoice, run only after a successful
            ' serialization.
            If Serialized Then
            Dim xmlDoc = System.Xml.Linq.XDocument.Parse(System.IO.File.ReadAllText(PathFILE))

            xmlDoc.Descendants().Where(
                Function(e) String.IsNullOrWhiteSpace(CStr(e.Value)) AndAlso Not e.HasElements).Remove()
            xmlDoc.Save(PathFILE)


            Dim ModFILEXML As String = File.ReadAllText(PathFILE)

            Dim InizioFattura As Integer = ModFILEXML.IndexOf("<FatturaElettronicaHeader>")
            If InizioFattura > 0 Then
                ' Unlike the simplified variant, this keeps the text from the header tag itself,
                ' after a string-table prefix, rather than from the root tag's "<".
                ModFILEXML = Resources2.StringTable.GetString2(1323382) & ModFILEXML.Substring(InizioFattura)
                ModFILEXML = ModFILEXML.Replace("<FatturaElettronica>", PathFILEXSLT)
                ModFILEXML = ModFILEXML.Replace(Resources2.StringTable.GetString2(1324280), Resources2.StringTable.GetString2(1324326))


            End If

            System.IO.File.WriteAllText(PathFILE, ModFILEXML)
            SaveOrdinaryInvoice = True
            End If
        End Try


    End Function

    ''' <summary>
    ''' Does nothing unless ConsoleVisible is True. Text is appended exactly as given, with no line
    ''' break added.
    ''' </summary>
    Public Sub WriteLog(ByVal textToWrite As String, Optional ByVal ConsoleVisible As Boolean = True, Optional ByVal TitleMessage As String = "")
        If ConsoleVisible Then
            Try

                Dim NomeFileLog As String = Now.Day.ToString(Resources2.StringTable.GetString2(498)) & Now.Month.ToString(Resources2.StringTable.GetString2(498)) & Now.Year.ToString(Resources2.StringTable.GetString2(486))


                ' TmpDirOUT is joined to the name directly, so it must end with a path separator.
                ' The name is the title followed by day, month and year, giving one log file per
                ' title per day.
                File.AppendAllText(SessionState.AppState.TmpDirOUT & TitleMessage & NomeFileLog & ".log", textToWrite)
            Catch ex As Exception
                ' When the write fails and the folder is missing, the folder is created so that
                ' later calls can succeed. The text from this call is not written again.
                If Not Directory.Exists(SessionState.AppState.TmpDirOUT) Then
                    Try
                        Directory.CreateDirectory(SessionState.AppState.TmpDirOUT)
                    Catch ex2 As Exception
                        MsgBox(ex2.Message, vbCritical, "Error_LOG")
                    End Try
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Compiles the stylesheet from the xsl string, runs it over the xml string with no arguments,
    ''' and returns the output text.
    ''' </summary>
    Public Function TransformXml(ByVal xml As String, ByVal xsl As String) As String
        Dim xslt As New Xml.Xsl.XslCompiledTransform()
        Using reader As XmlReader = XmlReader.Create(New StringReader(xsl))
            xslt.Load(reader)

        End Using
        Dim writer As New StringWriter()
        Using reader As XmlReader = XmlReader.Create(New StringReader(xml))
            xslt.Transform(reader, Nothing, writer)
        End Using
        Dim xmlresult As String = writer.ToString()
        Return writer.ToString()
    End Function

    Public Sub ShowShellExecuteError()
        Dim msg As String
        Dim ret As Object

        ' Asks the shell to open the TmpDirOUT folder in a normal window. ShellExecute returns a
        ' value above 32 on success.
        ret = ShellExecuteA(GetDesktopWindow(), "open", SessionState.AppState.TmpDirOUT, "", Resources2.StringTable.GetString2(178466), 1)

        ' Each listed error code gets its own string-table message, and any other code gets a
        ' generic one.
        If ret <= 32 Then
            Select Case ret
                Case 2
                    msg = Resources2.StringTable.GetString2(1304732)
                Case 3
                    msg = Resources2.StringTable.GetString2(1304764)
                Case 5
                    msg = Resources2.StringTable.GetString2(1304796)
                Case 8
                    msg = Resources2.StringTable.GetString2(1304826)
                Case 32
                    msg = Resources2.StringTable.GetString2(1304856)
                Case 26
                    msg = Resources2.StringTable.GetString2(1304886)
                Case 27
                    msg = Resources2.StringTable.GetString2(1304946)
                Case 28
                    msg = Resources2.StringTable.GetString2(1305026)
                Case 29
                    msg = Resources2.StringTable.GetString2(1305054)
                Case 30
                    msg = Resources2.StringTable.GetString2(1305102)
                Case 31
                    msg = Resources2.StringTable.GetString2(1305122)
                Case 11
                    msg = Resources2.StringTable.GetString2(1305192)
                Case Else
                    msg = Resources2.StringTable.GetString2(1305272)
            End Select

            MsgBox(msg & Resources2.StringTable.GetString2(1866), vbCritical, "Attenzione -FatturaElettronica")

        End If
    End Sub

    ''' <summary>
    ''' Deletes the files directly inside the folder named by LicenseOwner. Subfolders are left
    ''' alone. On Error Resume Next lets one failed delete move on to the next file.
    ''' </summary>
    Public Sub ClearTempFiles()

        On Error Resume Next

        Dim VbDtmp As String = SessionState.AppState.LicenseOwner


        If Directory.Exists(VbDtmp) = True Then
            Dim filePaths() As String = Directory.GetFiles(VbDtmp)
            For Each filepath As String In filePaths
                File.Delete(filepath)
            Next
        End If

    End Sub

    ''' <summary>
    ''' A code is valid only if it has at least six characters after trimming and every character
    ''' equals one of the ten listed strings. An empty code fails the length check.
    ''' </summary>
    Public Function IsValidNumericCode(ByVal Codice As String) As Boolean
        Dim tmpCodice As String = Trim(Codice)
        Dim Valido As Boolean = True

        If Len(tmpCodice) < 6 Then Valido = False

        For i As Integer = 1 To Len(tmpCodice)
            Dim Carattere As String = Mid(tmpCodice, i, 1)
            If Not (Carattere = Resources2.StringTable.GetString2(16796) Or
                    Carattere = Resources2.StringTable.GetString2(16802) Or
                    Carattere = Resources2.StringTable.GetString2(46092) Or
                    Carattere = Resources2.StringTable.GetString2(44972) Or
                    Carattere = Resources2.StringTable.GetString2(45954) Or
                    Carattere = Resources2.StringTable.GetString2(46104) Or
                    Carattere = Resources2.StringTable.GetString2(46098) Or
                    Carattere = Resources2.StringTable.GetString2(45960) Or
                    Carattere = Resources2.StringTable.GetString2(14904) Or
                    Carattere = "0") Then
                Valido = False
            End If
        Next

        Return Valido
    End Function

    ''' <summary>
    ''' The grid is cleared first, so after an error it stays empty and a message box shows the
    ''' error.
    ''' </summary>
    Public Sub LoadGrid(ByVal SQL As String, ByRef MyRs As UC_FLEXGRID.UC_DataGridView, Optional ByVal Param As String = "")

        Try
            MyRs.Clear()

            CsvSupport.ExcelExport.ReadWorksheetIntoGrid(SQL, Param, MyRs)

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "Attenzione -FatturaElettronica")
        End Try
    End Sub


End Module
End Namespace
