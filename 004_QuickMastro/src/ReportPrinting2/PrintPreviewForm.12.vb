' Fills an Excel template for printing as one private function of the print preview form. It loads
' an optional image and opens the first worksheet of the given workbook, then sets its page
' layout. It reads one record's fields through the sx_ calls and scans every cell for placeholder
' tokens. Each recognised token is replaced with a record value or a form member, and the filled
' workbook is saved under a temporary name. The saved path and the orientation go into form
' members, and the function returns an empty string on success or an error message.
Imports MigraDoc.DocumentObjectModel 'PER GESTIONE PDF: da installare come Nuget "MigraDoc"
Imports MigraDoc.Rendering 'PER GESTIONE PDF: da installare come Nuget "MigraDoc"
Imports MigraDoc.RtfRendering 'PER GESTIONE PDF: da installare come Nuget "MigraDoc"
Imports System.IO
Imports System.Data.OleDb
Imports Apollo
Imports Apollo.ApolloAPI
Imports GemBox
Imports System.Net.Mail
Imports GemBox.Email
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.Xml.Serialization
Imports System.Web.Services
Imports System.Xml.XPath
Imports DGVPrinterHelper
Imports System.ComponentModel
Imports GemBox.Spreadsheet

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns "" when the sheet was filled and saved, otherwise a message for the caller to show;
    ''' it does not reassign strdatasource or nomeImg despite ByRef.
    ''' </summary>
    Private Function FormatWorkbookForPrint(ByRef strdatasource As String, ByRef nomeImg As String, ByVal orientamento As String) As String
        Dim sRet As String
        Dim objImg As System.Drawing.Image
        ' Starting with a 1x1 bitmap keeps objImg non-Nothing when no image path is given or the
        ' file is absent.
        objImg = New System.Drawing.Bitmap(1, 1)

        '*** Carico file immagine
        If Dir(nomeImg) <> "" And nomeImg <> "" Then
            ' The image is read only when a name is given and Dir finds the file; a read failure
            ' ends the function before the workbook is touched.
            Dim fs As New FileStream(nomeImg, FileMode.Open, FileAccess.Read)
            Try
                objImg = System.Drawing.Image.FromStream(fs)
            Catch ex As Exception
                ' Returning inside Try still runs Finally, so the stream is closed on both the
                ' success and the failure path.
                sRet = ex.Message : Return sRet
            Finally
                '*** Chiudo file immagine
                fs.Close()
                fs.Dispose()
            End Try
        End If

        ' Any exception from loading, editing or saving the workbook is caught at the end and its
        ' message returned.
        Try
            '*** GEMBOX
            GemBox.Spreadsheet.SpreadsheetInfo.SetLicense(CsvSupport.ExcelExport.LicenseKey)

            Dim objGemBox As GemBox.Spreadsheet.ExcelFile
            ' A missing workbook is reported as a resource message followed by the path, with no
            ' exception raised.
            If File.Exists(strdatasource) Then
                objGemBox = GemBox.Spreadsheet.ExcelFile.Load(strdatasource)
            Else
                sRet = Resources2.StringTable.GetString2(38074) + strdatasource : Return sRet
            End If


            ' Only the first worksheet is formatted and searched; other sheets are saved
            ' unchanged.
            Dim objGemBoxSheets As GemBox.Spreadsheet.ExcelWorksheet = objGemBox.Worksheets(0)

            ' Any orientation value other than the resource string switches to landscape; a match
            ' leaves the orientation stored in the workbook.
            If orientamento <> Resources2.StringTable.GetString2(366) Then
                objGemBoxSheets.PrintOptions.Portrait = False
            End If
            ' Fits the sheet's width onto one page, so wide templates shrink rather than spill
            ' columns onto extra pages.
            objGemBoxSheets.PrintOptions.FitWorksheetWidthToPages = 1
            ' Margins are set in the library's margin units, with narrow sides and half-unit top
            ' and bottom.
            objGemBoxSheets.PrintOptions.LeftMargin = 0.25
            objGemBoxSheets.PrintOptions.RightMargin = 0.25
            objGemBoxSheets.PrintOptions.BottomMargin = 0.5
            objGemBoxSheets.PrintOptions.TopMargin = 0.5
            objGemBoxSheets.PrintOptions.HeaderMargin = 0.25
            objGemBoxSheets.PrintOptions.FooterMargin = 0.25
            ' Page numbering is forced to start at 1 whatever the template says.
            objGemBoxSheets.PrintOptions.StartPageNumber = 1
            objGemBoxSheets.PrintOptions.UseStartPageNumber = True
            objGemBoxSheets.PrintOptions.PrintHeadings = False
            objGemBoxSheets.PrintOptions.PrintNotesSheetEnd = False

            Dim appval As Object, linepos, curlen As Integer
            Dim campo As String, posinizio As Integer, posfine As Integer
            Dim inizio As Integer, riga As Integer, colonna As Integer, ultimarigaletta As Integer
            Dim parametro As String, campotrovato As Boolean
            Dim lenval As Integer

            ' allegato_mime is never filled here, so its token always gets the empty-value
            ' fallback below.
            Dim allegato_mime As String = ""
            Data.BatchRunner.RunOrderedPageBatch("", True)

            Dim varRAPPRESENTANTELEGALESTAZIONEAPPALTANTE As String, varRAPPRESENTANTELEGALEIMPRESAAPPALTATRICE As String, varDENOMINAZIONEIMPRESANAME As String, varINDIRIZZOIMPRESA As String
            Dim varSTAZIONEAPPALTATRICE As String, varCAPSTAZIONEAPPALTATRICE As String, varCITTASTAZIONEAPPALTANTE As String, varPROVINCIASTAZIONEAPPALTANTE As String
            Dim varPIVAIMPRESA As String, varDEFAULTIVA As String, varCAPIMPRESA As String, varCITTAIMPRESA As String, varPROVINCIAIMPRESA As String, varPIVASTAZIONEAPPALTANTE As String, varINDIRIZZOSTAZIONEAPPALTANTE As String
            Dim varCODICEFISCALEIMPRESA As String, varPOSIZIONEINPSIMPRESA As String, varPOSIZIONEINAILIMPRESA As String

            ' A nonzero result from sx_Seek means the record was found; some fields are trimmed on
            ' read and all are trimmed again where they are used.
            If sx_Seek(RecordKey) <> 0 Then
                varRAPPRESENTANTELEGALESTAZIONEAPPALTANTE = Trim(sx_GetString(Resources2.StringTable.GetString2(31592)))
                varRAPPRESENTANTELEGALEIMPRESAAPPALTATRICE = Trim(sx_GetString(Resources2.StringTable.GetString2(31608)))
                varDENOMINAZIONEIMPRESANAME = Trim(sx_GetString(Resources2.StringTable.GetString2(31624)))
                varINDIRIZZOIMPRESA = Trim(sx_GetString(Resources2.StringTable.GetString2(31632)))
                varCAPIMPRESA = Trim(sx_GetString(Resources2.StringTable.GetString2(31616)))
                varCITTAIMPRESA = sx_GetString(Resources2.StringTable.GetString2(94174))
                varPROVINCIAIMPRESA = Trim(sx_GetString(Resources2.StringTable.GetString2(31600)))
                varPIVASTAZIONEAPPALTANTE = sx_GetString(Resources2.StringTable.GetString2(94182))
                varPIVAIMPRESA = sx_GetString(Resources2.StringTable.GetString2(31566))
                varSTAZIONEAPPALTATRICE = sx_GetString(Resources2.StringTable.GetString2(31582)).Trim
                varINDIRIZZOSTAZIONEAPPALTANTE = sx_GetString(Resources2.StringTable.GetString2(132088)).Trim
                varCAPSTAZIONEAPPALTATRICE = sx_GetString(Resources2.StringTable.GetString2(132102)).Trim
                varCITTASTAZIONEAPPALTANTE = sx_GetString(Resources2.StringTable.GetString2(132118)).Trim
                varPROVINCIASTAZIONEAPPALTANTE = sx_GetString(Resources2.StringTable.GetString2(132132)).Trim
                varDEFAULTIVA = sx_GetString(Resources2.StringTable.GetString2(132142)).Trim
                varCODICEFISCALEIMPRESA = sx_GetString(Resources2.StringTable.GetString2(132162)).Trim
                varPOSIZIONEINPSIMPRESA = sx_GetString(Resources2.StringTable.GetString2(132184)).Trim
                varPOSIZIONEINAILIMPRESA = sx_GetString(Resources2.StringTable.GetString2(94138)).Trim
            Else
                ' With no record, every record-based field is blank, so its token resolves to the
                ' fallback text rather than staying in the cell.
                varRAPPRESENTANTELEGALESTAZIONEAPPALTANTE = ""
                varRAPPRESENTANTELEGALEIMPRESAAPPALTATRICE = ""
                varDENOMINAZIONEIMPRESANAME = ""
                varINDIRIZZOIMPRESA = ""
                varCAPIMPRESA = ""
                varCITTAIMPRESA = ""
                varPROVINCIAIMPRESA = ""
                varPIVASTAZIONEAPPALTANTE = ""
                varPIVAIMPRESA = ""
                varSTAZIONEAPPALTATRICE = ""
                varINDIRIZZOSTAZIONEAPPALTANTE = ""
                varCAPSTAZIONEAPPALTATRICE = ""
                varCITTASTAZIONEAPPALTANTE = ""
                varPROVINCIASTAZIONEAPPALTANTE = ""
                varDEFAULTIVA = ""
                varCODICEFISCALEIMPRESA = ""
                varPOSIZIONEINPSIMPRESA = ""
                varPOSIZIONEINAILIMPRESA = ""
            End If
            ' The record source is closed on both branches, before any cell is edited.
            sx_Close()


            ' Columns are walked outermost, and each row of a column is visited in turn.
            For colonna = 0 To objGemBoxSheets.Columns.Count - 1
                'Identifico la colonna con campi da sostituire
                inizio = -1
                ' inizio is set only when the current cell holds the opening marker and is reset
                ' after that cell is processed, so it always equals riga when used.
                For riga = 0 To objGemBoxSheets.Rows.Count - 1
                    campotrovato = False
                    If objGemBoxSheets.Cells(riga, colonna).Value IsNot Nothing Then
                        Dim str As String = objGemBoxSheets.Cells(riga, colonna).Value.ToString()
                        ' Marker searches use CompareMethod.Text, so they ignore case.
                        If InStr(1, str, Resources2.StringTable.GetString2(931380), CompareMethod.Text) <> 0 Then
                            inizio = riga
                        End If

                        If inizio >= 0 Then
                            ' ultimarigaletta is the 1-based position where the next marker search
                            ' in this cell starts.
                            ultimarigaletta = 1
                            Do
                                ' The cell is re-read on each pass because the previous pass may
                                ' have rewritten it.
                                If objGemBoxSheets.Cells(inizio, colonna).Value Is Nothing Then
                                    Exit Do
                                End If
                                str = objGemBoxSheets.Cells(inizio, colonna).Value.ToString()
                                lenval = Len(str)
                                ' Without an opening marker at or after the search position the
                                ' cell is finished.
                                posinizio = InStr(ultimarigaletta, str, Resources2.StringTable.GetString2(931380), CompareMethod.Text)
                                If posinizio <= 0 Then Exit Do
                                ' An opening marker with no closing marker after it is left as it
                                ' is and ends the scan of this cell.
                                posfine = InStr(posinizio, str, Resources2.StringTable.GetString2(931394), CompareMethod.Text)
                                If posfine <= 0 Then Exit Do
                                ' The token runs from the opening marker to four characters past
                                ' where the closing marker begins; e.g. posinizio 3 and posfine 10
                                ' give Mid(str, 3, 12), characters 3 to 14.
                                campo = Mid(str, posinizio, posfine + 5 - posinizio)
                                campotrovato = True
                                ' Each token maps to one value; tokens not listed fall to Case
                                ' Else and stay in the text.
                                Select Case campo
                                    Case Resources2.StringTable.GetString2(35942)
                                        parametro = Trim(Code)
                                    Case Resources2.StringTable.GetString2(35868)
                                        parametro = Trim(Description)
                                    Case Resources2.StringTable.GetString2(35792)
                                        parametro = Trim(HeaderText)
                                    Case Resources2.StringTable.GetString2(34218)
                                        parametro = Trim(LeadingText)
                                    Case Resources2.StringTable.GetString2(34148)
                                        parametro = Trim(varRAPPRESENTANTELEGALEIMPRESAAPPALTATRICE)
                                    Case Resources2.StringTable.GetString2(35732)
                                        parametro = Trim(varDENOMINAZIONEIMPRESANAME)
                                    Case Resources2.StringTable.GetString2(35664)
                                        parametro = Trim(varINDIRIZZOIMPRESA)
                                    Case Resources2.StringTable.GetString2(35608)
                                        parametro = Trim(varCAPIMPRESA)
                                    Case Resources2.StringTable.GetString2(35548)
                                        parametro = Trim(varINDIRIZZOSTAZIONEAPPALTANTE)
                                    Case Resources2.StringTable.GetString2(35486)
                                        parametro = Trim(varCAPSTAZIONEAPPALTATRICE)
                                    Case Resources2.StringTable.GetString2(35426)
                                        parametro = Trim(varCITTASTAZIONEAPPALTANTE)
                                    Case Resources2.StringTable.GetString2(35370)
                                        parametro = Trim(varPROVINCIASTAZIONEAPPALTANTE)
                                    Case Resources2.StringTable.GetString2(35304)
                                        parametro = Trim(varDEFAULTIVA)
                                    Case Resources2.StringTable.GetString2(35234)
                                        parametro = Trim(varCODICEFISCALEIMPRESA)
                                    Case Resources2.StringTable.GetString2(34074)
                                        parametro = Trim(City)
                                    Case Resources2.StringTable.GetString2(32974)
                                        parametro = Trim(Owner)
                                    Case Resources2.StringTable.GetString2(32898)
                                        parametro = Trim(Region)
                                    Case Resources2.StringTable.GetString2(35156)
                                        parametro = Trim(Address)
                                    ' Two different tokens both yield BaseAddress.
                                    Case Resources2.StringTable.GetString2(931408)
                                        parametro = Trim(BaseAddress)
                                    Case Resources2.StringTable.GetString2(35080)
                                        parametro = Trim(BaseAddress)
                                    Case Resources2.StringTable.GetString2(34994)
                                        parametro = Trim(FirstSource)
                                    Case Resources2.StringTable.GetString2(34924)
                                        parametro = Trim(allegato_mime)
                                    Case Resources2.StringTable.GetString2(33996)
                                        parametro = Trim(BankName)
                                    ' Three tokens share the Email value.
                                    Case Resources2.StringTable.GetString2(931458), Resources2.StringTable.GetString2(931502), Resources2.StringTable.GetString2(34848)
                                        parametro = Trim(Email)
                                    Case Resources2.StringTable.GetString2(34774)
                                        parametro = Trim(Website)
                                    Case Resources2.StringTable.GetString2(34696)
                                        parametro = Trim(PostalCode)
                                    Case Resources2.StringTable.GetString2(34612)
                                        parametro = Trim(Phone)
                                    Case Resources2.StringTable.GetString2(33932)
                                        parametro = Trim(Fax)
                                    Case Resources2.StringTable.GetString2(34532)
                                        parametro = Trim(VatNumber)
                                    Case Resources2.StringTable.GetString2(34446)
                                        parametro = Trim(Country)
                                    Case Resources2.StringTable.GetString2(34368)
                                        ' Indexed tokens read fixed positions of Aliases, Lines,
                                        ' Columns and Rows, so those collections must hold at
                                        ' least as many items as the indexes used.
                                        parametro = Trim(Aliases(0))
                                    Case Resources2.StringTable.GetString2(34290)
                                        parametro = Trim(Aliases(1))
                                    Case Resources2.StringTable.GetString2(33842)
                                        parametro = Trim(Lines(0))
                                    Case Resources2.StringTable.GetString2(33752)
                                        parametro = Trim(Lines(1))
                                    Case Resources2.StringTable.GetString2(33674)
                                        parametro = Trim(Columns(0))
                                    Case Resources2.StringTable.GetString2(33596)
                                        parametro = Trim(Columns(1))
                                    Case Resources2.StringTable.GetString2(33518)
                                        parametro = Trim(Columns(2))
                                    Case Resources2.StringTable.GetString2(33440)
                                        parametro = Trim(Columns(3))
                                    Case Resources2.StringTable.GetString2(33364)
                                        parametro = Trim(Rows(0))
                                    Case Resources2.StringTable.GetString2(33288)
                                        parametro = Trim(Rows(1))
                                    Case Resources2.StringTable.GetString2(33212)
                                        parametro = Trim(Rows(2))
                                    Case Resources2.StringTable.GetString2(33136)
                                        parametro = Trim(Rows(3))
                                    Case Resources2.StringTable.GetString2(33050)
                                        parametro = Trim(Footer)
                                    ' An unrecognised token is not an error; scanning resumes
                                    ' after it.
                                    Case Else
                                        campotrovato = False
                                End Select

                                If campotrovato Then
                                    curlen = Len(parametro)
                                    ' An empty value is replaced by a resource string, and curlen
                                    ' is set to 1 so the next search starts just after the first
                                    ' character of that fallback.
                                    If curlen = 0 Then
                                        parametro = Resources2.StringTable.GetString2(480)
                                        curlen = 1
                                    End If
                                    linepos = posfine + 5
                                    ' Rebuilds the text as prefix, value and suffix; with length
                                    ' 20, posinizio 3 and posfine 10, linepos is 15, so characters
                                    ' 1-2, the value and characters 15-20 are kept.
                                    appval = Mid(str, 1, posinizio - 1) + parametro + Mid(str, linepos, lenval - linepos + 1)
                                    objGemBoxSheets.Cells(inizio, colonna).Value = appval
                                    ' The next search starts right after the inserted value, so
                                    ' text from a value is never scanned as a token; inserting
                                    ' "ABC" at 3 resumes at 6.
                                    ultimarigaletta = posinizio + curlen
                                Else
                                    ' An unknown token is skipped whole: with posfine 10 the
                                    ' search resumes at 15.
                                    ultimarigaletta = posfine + 5
                                End If
                            Loop
                            ' Clearing inizio makes the next row qualify only through its own
                            ' opening marker.
                            inizio = -1
                        End If
                    End If
                Next
            Next

            ' GetTempFileName creates an empty file, which is deleted so that only its directory
            ' and upper-cased name are reused.
            Dim pth As String = Path.GetTempFileName().ToUpper
            File.Delete(pth)
            Dim filedef As String = Path.GetFileName(pth)
            ' Replaces the temporary file name with a resource prefix, the trimmed BaseAddress and
            ' a resource suffix, keeping the temp directory; the match works because filedef is
            ' taken from the same upper-cased path.
            pth = pth.Replace(filedef, Resources2.StringTable.GetString2(931552) + BaseAddress.Trim + Resources2.StringTable.GetString2(37214))
            ' Saved in the library's default XLS format; an existing file with the same built name
            ' is expected to be overwritten by the save.
            objGemBox.Save(pth, GemBox.Spreadsheet.SaveOptions.XlsDefault)
            ' The orientation and saved path are left in form members for later printing or
            ' attaching, so callers should read them only after an empty return.
            ReplaceMode = orientamento : ExtraAttachmentPath = pth
            sRet = ""
            Return sRet

        Catch ex As Exception
            ' The exception's message becomes the return value, and the members set on success
            ' keep their previous values.
            sRet = ex.Message
        End Try
        Return sRet
    End Function


End Class
End Namespace
