' A Windows Forms dialog that collects the fields of a periodic tax declaration, with twelve
' monthly (VP) rows and five quarterly (TRIM) rows. The constructor builds the controls, applies
' theming and then calls ResetFormData. ResetFormData clears every field and grid, then fills the
' taxpayer data and the tax year from the sx_ data source and from SessionState.AppState.
' ValidateGridCell checks edits in two specific grid cells against the code strings and limits
' that ResetFormData and the session state set up.
Imports Apollo
Imports Apollo.ApolloAPI
Imports QuickMastro


Namespace TrimesterForms
Partial Class DeclarationForm
    Inherits System.Windows.Forms.Form
    Public ActiveFlag As Boolean = False

#Region "Windows Form Designer generated code "
    Friend WithEvents txtStraordTRIM5 As mrTextbox.mrTextbox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents chkFlagConferma As System.Windows.Forms.CheckBox
    Friend WithEvents chkGestioneManuale As System.Windows.Forms.CheckBox
#End Region
    ''' <summary>
    ''' Six-dimensional node table with upper bounds 5,5,30,22,1,1, so 6*6*31*23*2*2 = 102672 slots.
    ''' Every slot starts as Nothing.
    ''' </summary>
    Dim _xmlNodeGrid(5, 5, 30, 22, 1, 1) As Xml.XmlNode
    Dim _currentFileName As String = "https://cu.example/"
    Dim _outputFileName As String = "https://cu-prova.example/"
    Private _highlightColor As Color = Color.LightGray
    ''' <summary>
    ''' Upper bound used by ValidateGridCell for the value in row 11, column 3.
    ''' </summary>
    Private _maxRecordCount As Integer = 4

    ''' <summary>
    ''' The order matters: InitializeComponent must create the controls before theming and
    ''' ResetFormData touch them. The frame caption is set last, from session values.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
        Call ControlTheming.AppUtilities.FC_AutoForeColorsubControls(Me, Nothing, Nothing)
        Call ResetFormData()

        Me.FrameFrontespizio.Text = "  " & SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty

    End Sub

    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub
    ''' <summary>
    ''' Resets the form and then repopulates it. It clears all text boxes and configures all grids
    ''' first, so the values read from the data source afterwards are not overwritten by the
    ''' blanking.
    ''' </summary>
    Private Sub ResetFormData()
        FirstText = ""
        SecondText = ""
        _codeFormatB = "XXXXXX"
        _codeFormatA = "YYYYYY"
        txtDataImpegno.Text = Today.ToShortDateString()

        ' The same ConfigureGrid setup is applied to the twelve monthly grids and then to the five
        ' quarterly grids.
        Call ConfigureGrid(gridVP1)
        Call ConfigureGrid(gridVP2)
        Call ConfigureGrid(gridVP3)
        Call ConfigureGrid(gridVP4)
        Call ConfigureGrid(gridVP5)
        Call ConfigureGrid(gridVP6)
        Call ConfigureGrid(gridVP7)
        Call ConfigureGrid(gridVP8)
        Call ConfigureGrid(gridVP9)
        Call ConfigureGrid(gridVP10)
        Call ConfigureGrid(gridVP11)
        Call ConfigureGrid(gridVP12)

        Call ConfigureGrid(gridTRIM1)
        Call ConfigureGrid(gridTRIM2)
        Call ConfigureGrid(gridTRIM3)
        Call ConfigureGrid(gridTRIM4)
        Call ConfigureGrid(gridTRIM5)

        chkFIRMADICHIARAZIONE.Checked = False
        chkFirmaInterm.Checked = False
        chkZipIT.Checked = False

        txtAnnoImposta.Text = ""


        txtCodCaricaDic.Text = ""
        txtCodFiscaleContrib.Text = ""
        txtCodFiscaleDichiarante.Text = ""
        txtCodFiscaleIntermediario.Text = ""
        txtCodFiscSocDichiarante.Text = ""
        txtCodFornitura.Text = ""
        txtCodPaese.Text = ""
        txtDataImpegno.Text = ""
        txtIdentificativoSogg.Text = ""
        txtLiqDelGruppo.Text = ""
        txtPartitaIVAContrib.Text = ""
        txtPartitaIVAControllante.Text = ""
        txtProgressivoUnivoco.Text = ""
        txtUltimoMese.Text = ""
        txtTipologiaFile.Text = ""

        txtStraordVP1.Text = ""
        txtStraordVP2.Text = ""
        txtStraordVP3.Text = ""
        txtStraordVP4.Text = ""
        txtStraordVP5.Text = ""
        txtStraordVP6.Text = ""
        txtStraordVP7.Text = ""
        txtStraordVP8.Text = ""
        txtStraordVP9.Text = ""
        txtStraordVP10.Text = ""
        txtStraordVP11.Text = ""
        txtStraordVP12.Text = ""

        txtEventiVP1.Text = ""
        txtEventiVP2.Text = ""
        txtEventiVP3.Text = ""
        txtEventiVP4.Text = ""
        txtEventiVP5.Text = ""
        txtEventiVP6.Text = ""
        txtEventiVP7.Text = ""
        txtEventiVP8.Text = ""
        txtEventiVP9.Text = ""
        txtEventiVP10.Text = ""
        txtEventiVP11.Text = ""
        txtEventiVP12.Text = ""

        txtMeseVP1.Text = ""
        txtMeseVP2.Text = ""
        txtMeseVP3.Text = ""
        txtMeseVP4.Text = ""
        txtMeseVP5.Text = ""
        txtMeseVP6.Text = ""
        txtMeseVP7.Text = ""
        txtMeseVP8.Text = ""
        txtMeseVP9.Text = ""
        txtMeseVP10.Text = ""
        txtMeseVP11.Text = ""
        txtMeseVP12.Text = ""

        txtSubForniVP1.Text = ""
        txtSubForniVP2.Text = ""
        txtSubForniVP3.Text = ""
        txtSubForniVP4.Text = ""
        txtSubForniVP5.Text = ""
        txtSubForniVP6.Text = ""
        txtSubForniVP7.Text = ""
        txtSubForniVP8.Text = ""
        txtSubForniVP9.Text = ""
        txtSubForniVP10.Text = ""
        txtSubForniVP11.Text = ""
        txtSubForniVP12.Text = ""

        txtTrimestreVP1.Text = ""
        txtTrimestreVP2.Text = ""
        txtTrimestreVP3.Text = ""
        txtTrimestreVP4.Text = ""
        txtTrimestreVP5.Text = ""
        txtTrimestreVP6.Text = ""
        txtTrimestreVP7.Text = ""
        txtTrimestreVP8.Text = ""
        txtTrimestreVP9.Text = ""
        txtTrimestreVP10.Text = ""
        txtTrimestreVP11.Text = ""
        txtTrimestreVP12.Text = ""

        txtStraordTRIM1.Text = ""
        txtStraordTRIM2.Text = ""
        txtStraordTRIM3.Text = ""
        txtStraordTRIM4.Text = ""
        txtStraordTRIM5.Text = ""

        txtEventiTrim1.Text = ""
        txtEventiTrim2.Text = ""
        txtEventiTrim3.Text = ""
        txtEventiTrim4.Text = ""
        txtEventiTrim5.Text = ""

        txtMeseTRIM1.Text = ""
        txtMeseTRIM2.Text = ""
        txtMeseTRIM3.Text = ""
        txtMeseTRIM4.Text = ""
        txtMeseTRIM5.Text = ""

        txtSubForniTrim1.Text = ""
        txtSubForniTrim2.Text = ""
        txtSubForniTrim3.Text = ""
        txtSubForniTrim4.Text = ""
        txtSubForniTrim5.Text = ""

        txtTrimestreTrim1.Text = ""
        txtTrimestreTrim2.Text = ""
        txtTrimestreTrim3.Text = ""
        txtTrimestreTrim4.Text = ""
        txtTrimestreTrim5.Text = ""

        ' A padded value in which the "1" is right-aligned behind leading spaces. It is assigned
        ' again after the data source reads.
        txtCodFornitura.Text = "         1"

        Data.BatchRunner.RunUnorderedBatch("", True)

        ' All sx_GetString reads below sit between sx_Go(1) and sx_Close(). New reads must stay
        ' inside that span.
        sx_Go(1)
        _apolloStatus = sx_GetString("8030")

        SessionState.AppState.CurrencyCode = sx_GetString("8502")
        SessionState.AppState.CurrencySymbol = sx_GetString("8503")
        SessionState.AppState.UnitOfMeasure = sx_GetString("8504")

        ' The contributor tax code is trimmed and uppercased before it is copied into
        ' _contribTaxCode.
        txtCodFiscaleContrib.Text = UCase(sx_GetString("4008").Trim()).ToUpper()
        txtPartitaIVAContrib.Text = sx_GetString("4009").Trim()
        _contribTaxCode = txtCodFiscaleContrib.Text
        frameContrib.Text = " " & sx_GetString("405").Trim()
        txtCodCaricaDic.Text = sx_GetString("5130").Trim()
        txtCodFiscaleIntermediario.Text = sx_GetString("4026").Trim().ToUpper()
        txtCodFornitura.Text = "         1"

        ' Val parses the leading number of the string, so a non-numeric setting becomes 0.
        SessionState.AppState.CacheMinutes = CInt(Val(sx_GetString("1410").Trim()))

        ' The declarant tax code is filled only when CacheMinutes is none of 4, 5 or 8. A 0 from
        ' an unparsable setting therefore still fills it.
        If Not SessionState.AppState.CacheMinutes = 4 And Not SessionState.AppState.CacheMinutes = 5 And Not SessionState.AppState.CacheMinutes = 8 Then

            txtCodFiscaleDichiarante.Text = sx_GetString("4020").Trim().ToUpper()

        End If

        sx_Close()

        ' A status above 2 only shows a critical message. The reset still runs to the end.
        If Val(_apolloStatus) > 2 Then
            Call MsgBox("ERRORE: Non sono implementati altri formati di gestione dati ", MsgBoxStyle.Critical, "QuickMastro")
        End If

        Call Activation2.ActivationHelper.ComputeExpiryDates()

        ' Mid(...,7,4) takes characters 7 to 10. For example, "xxxxxx1234" gives "1234". The
        ' source string depends on whether UnitOfMeasure is "PDFS".
        If SessionState.AppState.UnitOfMeasure = "PDFS" Then
            txtAnnoImposta.Text = Mid(SessionState.AppState.CurrencyCode, 7, 4)
        Else
            txtAnnoImposta.Text = Mid(SessionState.AppState.DisplayFooterText, 7, 4)
        End If
        _taxYear = txtAnnoImposta.Text
        ' The signature box is cleared at the start of the reset and checked here only once
        ' loading has finished.
        chkFIRMADICHIARAZIONE.Checked = True

    End Sub

    ''' <summary>
    ''' Returns True when the cell was handled, either cleared or normalised, and False otherwise.
    ''' Only row 5, column 3 and row 11, column 3 are checked; any other cell returns False
    ''' untouched.
    ''' </summary>
    Private Function ValidateGridCell(ByVal intRiga As Integer, ByVal intCol As Integer, ByRef sender As UC_FLEXGRID.UC_DataGridView) As Boolean
        Dim result As Boolean = False
        If intRiga = 5 And intCol = 3 Then
            Dim valoreAmmesso As Boolean = True
            ' _hasPendingChanges chooses which code string applies. An "S" at any checked position
            ' forbids a non-zero value. With the defaults "YYYYYY" and "XXXXXX", no value is
            ' forbidden.
            If _hasPendingChanges = True Then
                If Mid(_codeFormatA, 1, 1) = "S" Then valoreAmmesso = False
                If Mid(_codeFormatA, 12, 1) = "S" Then valoreAmmesso = False
            Else
                If Mid(_codeFormatB, 1, 1) = "S" Then valoreAmmesso = False
                If Mid(_codeFormatB, 4, 1) = "S" Then valoreAmmesso = False
                If Mid(_codeFormatB, 5, 1) = "S" Then valoreAmmesso = False
            End If

            ' Val takes the leading digits, so "12abc" becomes 12 and text becomes 0. Example:
            ' with _codeFormatB "SXXXXX", no pending changes and the entry "7", the cell is
            ' cleared and the function returns True.
            Dim valore As Integer = CInt(Val(sender.TextMatrix(intRiga, intCol)))
            If valoreAmmesso = False And valore <> 0 Then
                MsgBox("Il valore inserito non è attendibile", MsgBoxStyle.OkOnly, "")
                sender.TextMatrix(intRiga, intCol) = ""
                result = True
                Return result
            End If

            ' The limit is shown with the "c" currency format of the current culture.
            If valore > SessionState.AppState.PageMarginInches Then
                MsgBox("Il valore inserito deve essere un numero intero minore di " & SessionState.AppState.PageMarginInches.ToString("c"), MsgBoxStyle.OkOnly, "")
                sender.TextMatrix(intRiga, intCol) = ""
                result = True
                Return result
            End If
        End If

        ' Row 11 always returns True. A value from 1 to _maxRecordCount is rewritten in canonical
        ' form, so "03" becomes "3". Anything else is cleared.
        If intRiga = 11 And intCol = 3 Then
            result = True
            Dim valore As Integer = CInt(Val(sender.TextMatrix(intRiga, intCol)))
            Dim valInseOK As String = ""

            If valore > 0 And valore <= _maxRecordCount Then
                valInseOK = valore.ToString().Trim()
            End If
            sender.TextMatrix(intRiga, intCol) = valInseOK
            ' Only values above the limit produce a message. Zero, negative and non-numeric
            ' entries are cleared silently, for example "7" gives a message while "-2" does not.
            If valore > _maxRecordCount Then
                MsgBox("Il valore inserito è maggiore del previsto " & Str(valore), MsgBoxStyle.Critical, "QuickMastro")
            End If
        End If
        Return result
    End Function

End Class
End Namespace
