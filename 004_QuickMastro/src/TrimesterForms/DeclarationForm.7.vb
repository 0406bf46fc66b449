' Reads values out of an XML declaration, checks the form before sending, and writes grid totals
' through Apollo.ApolloAPI. The XPath helpers resolve prefixes through the shared
' _namespaceManager. RenumberXmlNodes replaces that manager with one built from the loaded
' document, so helpers called afterwards use it. GetVpGrid and GetTrimGrid map a period number to
' one of the VP1–VP12 or TRIM1–TRIM5 grid controls. ValidateForm and ExportToApollo both read rows
' 8, 9 and 11 of those grids, and choose between the monthly and alternate grid sets from
' _hasPendingChanges and _isAlternateLayout.
Imports System.Xml
Imports QuickMastro
Imports Formatting
Imports AmountTools
Imports SessionState
Imports Data
Imports ApolloFormatting

Namespace TrimesterForms
Partial Friend Class DeclarationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the trimmed inner text of the first node matching xpath under xnTo. When nothing
    ''' matches, SelectSingleNode yields Nothing and reading InnerText throws, which the Catch turns
    ''' into an empty string.
    ''' </summary>
    Public Function GetNodeText(ByVal xpath As String, ByVal xnTo As XmlNode) As String
        Dim riga As String = ""

        Try
            riga = Trim(xnTo.SelectSingleNode(xpath, _namespaceManager).InnerText)
        Catch ex As Exception
            riga = ""
        End Try
        Return (riga)
    End Function

    ''' <summary>
    ''' Does the same lookup as GetNodeText, but converts non-empty text through Double to Decimal
    ''' and hands it to AmountFormatter.FormatDecimal with 2 decimals. Text that CDbl cannot parse
    ''' under the current culture, such as "abc", lands in the Catch and yields an empty string.
    ''' Callers therefore cannot tell a missing node from a malformed number.
    ''' </summary>
    Public Function GetNodeDecimalText(ByVal xpath As String, ByVal xnTo As XmlNode) As String
        Dim riga As String = ""

        Try
            riga = Trim(xnTo.SelectSingleNode(xpath, _namespaceManager).InnerText)
            ' Empty text is returned unchanged rather than passed to CDbl, which would throw on
            ' it.
            If riga <> "" Then
                riga = AmountFormatter.FormatDecimal(CDec(CDbl(riga)), 2)
            End If
        Catch ex As Exception
            riga = ""
        End Try
        Return (riga)
    End Function

    ''' <summary>
    ''' Returns the text of the last node that xpath matches, evaluated from the document element.
    ''' An empty match list leaves the result at "". Any runtime error jumps to errsub and returns
    ''' whatever text had been stored so far.
    ''' </summary>
    Public Function SelectLastNodeText(ByVal xpath As String, ByVal xmlDoc As XmlDocument) As String
        Dim nodes As XmlNodeList
        Dim root As XmlElement
        Dim node As XmlNode
        SelectLastNodeText = ""
        On Error GoTo errsub
        root = xmlDoc.DocumentElement
        nodes = root.SelectNodes(xpath, _namespaceManager)
        ' Each iteration overwrites the result, so with matches A, B and C the function returns
        ' C's text.
        For Each node In nodes
            SelectLastNodeText = node.InnerText
        Next
errsub:
    End Function

    ''' <summary>
    ''' Works like SelectLastNodeText, but glues _outputFileName directly in front of xpath with no
    ''' separator, so the caller must supply the colon. With prefix p and xpath ":Totale", the query
    ''' becomes "p:Totale".
    ''' </summary>
    Public Function SelectLastNodeTextWithPrefix(ByVal xpath As String, ByVal xmlDoc As XmlDocument) As String
        Dim nodes As XmlNodeList
        Dim root As XmlElement
        Dim node As XmlNode
        SelectLastNodeTextWithPrefix = ""
        On Error GoTo errsub
        root = xmlDoc.DocumentElement
        nodes = root.SelectNodes(_outputFileName + xpath, _namespaceManager)
        For Each node In nodes
            SelectLastNodeTextWithPrefix = node.InnerText
        Next
errsub:
    End Function

    ''' <summary>
    ''' Checks the header fields and the period grids before sending. The result turns False only
    ''' when the user answers No to the identifier-length prompt, or when the supply code is blank.
    ''' The remaining checks report through message boxes and cell colours.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        ValidateForm = True
        Dim codIdSoggInviante As String = txtIdentificativoSogg.Text.Trim
        Dim CodPaese As String = UCase(txtCodPaese.Text.Trim)
        ' The length check applies only when the upper-cased country code is IT. A 13-character
        ' identifier fails both the 11 and the 16 test and raises the Yes/No prompt; answering Yes
        ' lets validation continue.
        If (CodPaese = "IT") Then
            If (Len(codIdSoggInviante) <> 11) Then
                If (Len(codIdSoggInviante) <> 16) Then
                    If MsgBoxOverrides.MsgBox("Attenzione: identificativo non conforme come lunghezza (11 o 16 digit)" + Chr(13) + "Correggere questo errore altrimenti il file presentera' degli scarti nella trasmissione" + Chr(13) + "Forzi comunque l'invio ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "Attenzione") = vbNo Then
                        ValidateForm = False
                        Exit Function
                    End If
                End If
            End If
        End If

        ' A blank supply code ends validation here, so none of the fiscal-code, grid or activity
        ' checks below run.
        If Trim(txtCodFornitura.Text) = "" Then
            MsgBoxOverrides.MsgBox("Attenzione manca il codice fornitura.", MsgBoxStyle.Critical, "Attenzione")
            ValidateForm = False
        Else
            ' FormatText(..., -1) is evaluated separately for each test. The message fires for an
            ' empty result or for any length other than 11 or 16.
            If FormatText(txtCodFiscaleContrib.Text, -1) = "" Or (Not Len(FormatText(txtCodFiscaleContrib.Text, -1)) = 11 And Not Len(FormatText(txtCodFiscaleContrib.Text, -1)) = 16) Then
                MsgBoxOverrides.MsgBox("Attenzione codice fiscale non conforme :" & txtCodFiscaleContrib.Text, MsgBoxStyle.Critical, "Attenzione")
            End If
            Dim codicecar As Double = Val(txtCodCaricaDic.Text)
            ' Val reads the leading number, so "9" and "9 x" both count as 9, while non-numeric
            ' text gives 0.
            If codicecar = 9 And Trim(txtCodFiscSocDichiarante.Text) = "" Then
                MsgBoxOverrides.MsgBox("Attenzione civastoperdere codice fiscale mancante", MsgBoxStyle.Critical, "Attenzione")
            End If

            Dim qvp12 As Decimal = 0
            Dim assegnato As Boolean = False
            Dim dGrid As UC_FLEXGRID.UC_DataGridView = Nothing
            ' Takes the amount from row 11, column 5 of the relevant grid: VP12 in the monthly
            ' case, then TRIM4 and TRIM5 in the alternate layout. A later grid overwrites an
            ' earlier one, so when both TRIM4 and TRIM5 are flagged, TRIM5's value is the one
            ' compared.
            If _hasPendingChanges Then
                If IsFlagSet(12, "VP") Then
                    GetVpGrid(dGrid, 12)
                    ' Val returns 0 for an empty or non-numeric cell, so such a cell counts as
                    ' zero instead of raising an error.
                    qvp12 = CDec(Val(dGrid.TextMatrix(11, 5)))
                    assegnato = True
                End If
            End If
            If _isAlternateLayout Then
                If IsFlagSet(4, "RT") Then
                    GetTrimGrid(dGrid, 4)
                    qvp12 = CDec(Val(dGrid.TextMatrix(11, 5)))
                    assegnato = True
                End If
                If IsFlagSet(5, "RT") Then
                    GetTrimGrid(dGrid, 5)
                    qvp12 = CDec(Val(dGrid.TextMatrix(11, 5)))
                    assegnato = True
                End If
            End If
            If assegnato Then
                ' The message appears when the amount is not greater than AppState.TaxRate: an
                ' amount of 100 against 100 shows it, 100.01 does not. The message displays
                ' AppState.TaxRate, not the grid amount.
                If Not (qvp12 > AppState.TaxRate) Then
                    MsgBoxOverrides.MsgBox("Importo di acconto inviato :" + vbNewLine + AppState.TaxRate.ToString("N2"), MsgBoxStyle.OkOnly, "")
                End If
            End If

            ' Row 11, column 3 holds the activity code. An empty code paints that single cell
            ' Tomato and a filled one resets it to White, so the colour reflects the latest
            ' validation run.
            If _hasPendingChanges Then    ' se mensile
                If IsFlagSet(12, "VP") Then
                    GetVpGrid(dGrid, 12)
                    Dim codatt As String
                    codatt = dGrid.TextMatrix(11, 3).Trim
                    If codatt = "" Then
                        MsgBoxOverrides.MsgBox("Codice attivita' di VP12 mancante", MsgBoxStyle.Critical, "Attenzione")
                        dGrid.CellBackColor(11, 3, 11, 3) = Color.Tomato
                    Else
                        dGrid.CellBackColor(11, 3, 11, 3) = Color.White
                    End If
                End If
            End If
            ' In the alternate layout the same check runs on TRIM4 only, and the message keeps the
            ' VP12 wording.
            If _isAlternateLayout Then    ' se trimestrale
                If IsFlagSet(4, "RT") Then
                    GetTrimGrid(dGrid, 4)
                    Dim codatt As String
                    codatt = dGrid.TextMatrix(11, 3).Trim
                    If codatt = "" Then
                        MsgBoxOverrides.MsgBox("Codice attivita' di VP12 mancante", MsgBoxStyle.Critical, "Attenzione")
                        dGrid.CellBackColor(11, 3, 11, 3) = Color.Tomato
                    Else
                        dGrid.CellBackColor(11, 3, 11, 3) = Color.White
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Maps a period number from 1 to 12 to its VP grid through the ByRef argument. Any other
    ''' number leaves dGrid as passed in, so a caller that starts with Nothing gets Nothing back.
    ''' </summary>
    Private Sub GetVpGrid(ByRef dGrid As UC_FLEXGRID.UC_DataGridView, ByVal xData As Integer)
        Select Case xData
            Case 1 : dGrid = gridVP1
            Case 2 : dGrid = gridVP2
            Case 3 : dGrid = gridVP3
            Case 4 : dGrid = gridVP4
            Case 5 : dGrid = gridVP5
            Case 6 : dGrid = gridVP6
            Case 7 : dGrid = gridVP7
            Case 8 : dGrid = gridVP8
            Case 9 : dGrid = gridVP9
            Case 10 : dGrid = gridVP10
            Case 11 : dGrid = gridVP11
            Case 12 : dGrid = gridVP12
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same mapping for the five TRIM grids; numbers outside 1–5 leave dGrid unchanged.
    ''' </summary>
    Private Sub GetTrimGrid(ByRef dGrid As UC_FLEXGRID.UC_DataGridView, ByVal xData As Integer)
        Select Case xData
            Case 1 : dGrid = gridTRIM1
            Case 2 : dGrid = gridTRIM2
            Case 3 : dGrid = gridTRIM3
            Case 4 : dGrid = gridTRIM4
            Case 5 : dGrid = gridTRIM5
        End Select
    End Sub

    ''' <summary>
    ''' Copies the five trimmed text fields of VP period c2 into the ByRef outputs. For c2 outside
    ''' 1–12 the outputs keep their incoming values. xse1 is upper-cased in every case, including
    ''' that one.
    ''' </summary>
    Private Sub ReadVpFields(ByRef c2 As Integer, ByRef xm1 As String, ByRef xt1 As String, ByRef xs1 As String, ByRef xe1 As String, ByRef xse1 As String)
        Select Case c2
            Case 1
                xm1 = txtMeseVP1.Text.Trim
                xt1 = txtTrimestreVP1.Text.Trim
                xs1 = txtSubForniVP1.Text.Trim
                xe1 = txtEventiVP1.Text.Trim
                xse1 = txtStraordVP1.Text.Trim
            Case 2
                xm1 = txtMeseVP2.Text.Trim
                xt1 = txtTrimestreVP2.Text.Trim
                xs1 = txtSubForniVP2.Text.Trim
                xe1 = txtEventiVP2.Text.Trim
                xse1 = txtStraordVP2.Text.Trim
            Case 3
                xm1 = txtMeseVP3.Text.Trim
                xt1 = txtTrimestreVP3.Text.Trim
                xs1 = txtSubForniVP3.Text.Trim
                xe1 = txtEventiVP3.Text.Trim
                xse1 = txtStraordVP3.Text.Trim
            Case 4
                xm1 = txtMeseVP4.Text.Trim
                xt1 = txtTrimestreVP4.Text.Trim
                xs1 = txtSubForniVP4.Text.Trim
                xe1 = txtEventiVP4.Text.Trim
                xse1 = txtStraordVP4.Text.Trim
            Case 5
                xm1 = txtMeseVP5.Text.Trim
                xt1 = txtTrimestreVP5.Text.Trim
                xs1 = txtSubForniVP5.Text.Trim
                xe1 = txtEventiVP5.Text.Trim
                xse1 = txtStraordVP5.Text.Trim
            Case 6
                xm1 = txtMeseVP6.Text.Trim
                xt1 = txtTrimestreVP6.Text.Trim
                xs1 = txtSubForniVP6.Text.Trim
                xe1 = txtEventiVP6.Text.Trim
                xse1 = txtStraordVP6.Text.Trim
            Case 7
                xm1 = txtMeseVP7.Text.Trim
                xt1 = txtTrimestreVP7.Text.Trim
                xs1 = txtSubForniVP7.Text.Trim
                xe1 = txtEventiVP7.Text.Trim
                xse1 = txtStraordVP7.Text.Trim
            Case 8
                xm1 = txtMeseVP8.Text.Trim
                xt1 = txtTrimestreVP8.Text.Trim
                xs1 = txtSubForniVP8.Text.Trim
                xe1 = txtEventiVP8.Text.Trim
                xse1 = txtStraordVP8.Text.Trim
            Case 9
                xm1 = txtMeseVP9.Text.Trim
                xt1 = txtTrimestreVP9.Text.Trim
                xs1 = txtSubForniVP9.Text.Trim
                xe1 = txtEventiVP9.Text.Trim
                xse1 = txtStraordVP9.Text.Trim
            Case 10
                xm1 = txtMeseVP10.Text.Trim
                xt1 = txtTrimestreVP10.Text.Trim
                xs1 = txtSubForniVP10.Text.Trim
                xe1 = txtEventiVP10.Text.Trim
                xse1 = txtStraordVP10.Text.Trim
            Case 11
                xm1 = txtMeseVP11.Text.Trim
                xt1 = txtTrimestreVP11.Text.Trim
                xs1 = txtSubForniVP11.Text.Trim
                xe1 = txtEventiVP11.Text.Trim
                xse1 = txtStraordVP11.Text.Trim
            Case 12
                xm1 = txtMeseVP12.Text.Trim
                xt1 = txtTrimestreVP12.Text.Trim
                xs1 = txtSubForniVP12.Text.Trim
                xe1 = txtEventiVP12.Text.Trim
                xse1 = txtStraordVP12.Text.Trim
        End Select
        xse1 = UCase(xse1)
    End Sub

    ''' <summary>
    ''' TRIM counterpart of ReadVpFields for periods 1–5, with the same out-of-range behaviour and
    ''' the same upper-casing of xse1.
    ''' </summary>
    Private Sub ReadTrimFields(ByRef c2 As Integer, ByRef xm1 As String, ByRef xt1 As String, ByRef xs1 As String, ByRef xe1 As String, ByRef xse1 As String)
        Select Case c2
            Case 1
                xm1 = txtMeseTRIM1.Text.Trim
                xt1 = txtTrimestreTrim1.Text.Trim
                xs1 = txtSubForniTrim1.Text.Trim
                xe1 = txtEventiTrim1.Text.Trim
                xse1 = txtStraordTRIM1.Text.Trim
            Case 2
                xm1 = txtMeseTRIM2.Text.Trim
                xt1 = txtTrimestreTrim2.Text.Trim
                xs1 = txtSubForniTrim2.Text.Trim
                xe1 = txtEventiTrim2.Text.Trim
                xse1 = txtStraordTRIM2.Text.Trim
            Case 3
                xm1 = txtMeseTRIM3.Text.Trim
                xt1 = txtTrimestreTrim3.Text.Trim
                xs1 = txtSubForniTrim3.Text.Trim
                xe1 = txtEventiTrim3.Text.Trim
                xse1 = txtStraordTRIM3.Text.Trim
            Case 4
                xm1 = txtMeseTRIM4.Text.Trim
                xt1 = txtTrimestreTrim4.Text.Trim
                xs1 = txtSubForniTrim4.Text.Trim
                xe1 = txtEventiTrim4.Text.Trim
                xse1 = txtStraordTRIM4.Text.Trim
            Case 5
                xm1 = txtMeseTRIM5.Text.Trim
                xt1 = txtTrimestreTrim5.Text.Trim
                xs1 = txtSubForniTrim5.Text.Trim
                xe1 = txtEventiTrim5.Text.Trim
                xse1 = txtStraordTRIM5.Text.Trim
        End Select
        xse1 = UCase(xse1)
    End Sub

    ''' <summary>
    ''' Loops periods 1–12 when VatPeriodicity is 1, and periods 1–4 when it is 2. Each pass picks a
    ''' grid, calls sx_Go with the record number, and stores row 8 of column 5 as IVDV and row 9 as
    ''' IVAC. The period-independent work follows after the loop.
    ''' </summary>
    Private Sub ExportToApollo()
        Dim period As Integer
        Dim recordNo As Integer
        Dim vpiva1, vpiva2, vpiva3 As Decimal
        Dim i1 As Integer
        Dim i2 As Integer


        If Val(AppState.VatPeriodicity) = 1 Then    ' se mensile mensili
            i1 = 1
            i2 = 12
        End If
        If Val(AppState.VatPeriodicity) = 2 Then    ' se mensile trimestrale
            i1 = 1
            i2 = 4
        End If
        BatchRunner.OpenReportCodeColumnTable("QMExeProg", True)

        Dim codattpiuliberi As String
        Dim dGrid As UC_FLEXGRID.UC_DataGridView = Nothing
        For period = i1 To i2
            Dim outligg As Boolean = False
            ' In the alternate layout each period n uses the last month of its quarter: periods
            ' 1–4 map to VP3, VP6, VP9 and VP12, with record numbers 3, 6, 9 and 12.
            If _isAlternateLayout Then
                Select Case period
                    Case 1
                        dGrid = gridVP3
                        recordNo = 3
                    Case 2
                        dGrid = gridVP6
                        recordNo = 6
                    Case 3
                        dGrid = gridVP9
                        recordNo = 9
                    Case 4
                        dGrid = gridVP12
                        recordNo = 12
                        outligg = True
                End Select
            End If
            ' The monthly mapping runs after the alternate one, so when both flags are set, this
            ' grid and recordNo = period are what get written.
            If _hasPendingChanges Then    ' se mensile

                Select Case period
                    Case 1
                        dGrid = gridVP1
                    Case 2
                        dGrid = gridVP2
                    Case 3
                        dGrid = gridVP3
                    Case 4
                        dGrid = gridVP4
                    Case 5
                        dGrid = gridVP5
                    Case 6
                        dGrid = gridVP6
                    Case 7
                        dGrid = gridVP7
                    Case 8
                        dGrid = gridVP8
                    Case 9
                        dGrid = gridVP9
                    Case 10
                        dGrid = gridVP10
                    Case 11
                        dGrid = gridVP11
                    Case 12
                        dGrid = gridVP12
                        outligg = True
                    Case 13
                        dGrid = gridTRIM5
                End Select
                recordNo = period
            End If
            Dim codatt As String = ""

            With dGrid
                ' Each amount goes from cell text through FormatPaddedNumber(…, 2) to Double and
                ' then to Decimal. Only the row 8 and row 9 values are written inside the loop.
                vpiva1 = CDec(CDbl(AppHelpers.FormatPaddedNumber(.TextMatrix(8, 5), 2)))
                vpiva2 = CDec(CDbl(AppHelpers.FormatPaddedNumber(.TextMatrix(9, 5), 2)))
                vpiva3 = CDec(CDbl(AppHelpers.FormatPaddedNumber(.TextMatrix(11, 5), 2)))
                codatt = dGrid.TextMatrix(11, 3).Trim
            End With
            Apollo.ApolloAPI.sx_Go(recordNo)
            Apollo.ApolloAPI.sx_PutDouble("IVDV", vpiva1)
            Apollo.ApolloAPI.sx_PutDouble("IVAC", vpiva2)
            If outligg Then
            End If
        Next
        codattpiuliberi = ""
        ' After the loop, in the alternate layout, a fifth character of "X" in _codeFormatB sends
        ' record 5 the TRIM5 row 11 amount as IVAD. TRIM5's activity code is also kept for FLB3.
        If _isAlternateLayout Then
            If Mid(_codeFormatB, 5, 1) = "X" Then
                Apollo.ApolloAPI.sx_Go(5)
                codattpiuliberi = Me.gridTRIM5.TextMatrix(11, 3).Trim
                vpiva3 = CDec(CDbl(AppHelpers.FormatPaddedNumber(Me.gridTRIM5.TextMatrix(11, 5), 2)))
                Apollo.ApolloAPI.sx_PutDouble("IVAD", vpiva3)
            End If
        Else
            ' period now holds i2 + 1 from the finished For loop. This branch therefore runs for
            ' periodicity 1 (period 13) but not for periodicity 2 (period 5); it takes the TRIM5
            ' activity code and calls sx_Go(12).
            If period > 12 Then
                codattpiuliberi = Me.gridTRIM5.TextMatrix(11, 3).Trim
                Apollo.ApolloAPI.sx_Go(12)
            End If
        End If


        ' FLB3 is written from the ByteConverter.ToDefaultBytes result, with 1024 passed
        ' alongside, and committed only when an activity code was collected. sx_Close runs in
        ' either case.
        If codattpiuliberi <> "" Then
            Apollo.ApolloAPI.sx_Replace("FLB3", 1024, ByteConverter.ToDefaultBytes(codattpiuliberi))
            Apollo.ApolloAPI.sx_Commit()
        End If
        Apollo.ApolloAPI.sx_Close()

    End Sub

    ''' <summary>
    ''' Rebuilds _namespaceManager from xmlDoc's name table and selects nodes with a path assembled
    ''' from _outputFileName. It then rewrites each node's Progressivo child to a running number 1,
    ''' 2, 3… in document order.
    ''' </summary>
    Private Sub RenumberXmlNodes(ByRef xmlDoc As XmlDocument)
        Dim ns As String = "xmlns:" + _outputFileName + "="""
        _namespaceManager = New XmlNamespaceManager(xmlDoc.NameTable)
        _namespaceManager.AddNamespace("xmlns:ds", _currentFileName)

        Dim d As String = _outputFileName + ":"
        Dim cvp, ccod, css, cpar As String
        Dim c As String = ns + d
        cvp = _outputFileName + ":VP/ur21:"
        ccod = _outputFileName + ":CodiceFiscale"
        Dim cfpath As String = ns + cvp + ccod
        css = _outputFileName + ":Contribuente"
        cpar = "xmlns:" + _outputFileName + ":CodiceCarica"
        Dim ccon As String = ns + cvp + css
        Dim cparpath As String = ccon + cpar
        Dim nodes As XmlNodeList = xmlDoc.DocumentElement.SelectNodes(cparpath, _namespaceManager)
        Dim qquadro2005, qrigavp1, qrigavp2 As String
        qquadro2005 = ""
        qrigavp1 = ""
        qrigavp2 = ""
        Dim qnumero_riga As Integer = 1
        ' GetNodeText returns "" instead of throwing when a child is missing, so these reads never
        ' stop the loop.
        For Each node As XmlNode In nodes
            Dim cod As String = GetNodeText(_outputFileName + ":Progressivo", node)
            Dim aa As String = GetNodeText(_outputFileName + ":AnnoPeriodoImposta", node)
            Dim ac As String = GetNodeText(_outputFileName + ":AnnoRiferimento", node)
            ' A node without a Progressivo child makes SelectSingleNode return Nothing. The
            ' resulting exception is shown in a message box and the counter still advances, so the
            ' numbering skips a value for each such node.
            Try
                ' Str adds a leading space for non-negative numbers, which Trim removes: Str(3)
                ' gives " 3", which is written as "3".
                node.SelectSingleNode(_outputFileName + ":Progressivo", _namespaceManager).InnerText = Str(qnumero_riga).Trim
            Catch exq As Exception
                MsgBoxOverrides.MsgBox(exq.Message, MsgBoxStyle.Information, Application.ProductName)
            End Try
            qnumero_riga = qnumero_riga + 1
        Next
    End Sub


End Class
End Namespace
