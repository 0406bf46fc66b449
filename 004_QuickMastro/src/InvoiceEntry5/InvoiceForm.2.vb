' Handles the invoice form's display modes and toolbar actions. SoloVisualizza and SetModCancella
' load an invoice by OperationNumber and then lock or unlock parts of the form. LoadAddressTable
' fills _lineTable with up to 100 destination records, and EditActiveField calls it again after a
' code lookup. The map buttons build a maps search address from three text boxes.
' OnImportOrdersClick records each chosen document in the first free slot of one of two array
' pairs before calling ImportInvoices. Record access goes through the sx_ calls, which act on
' whichever table was opened last.
Imports Apollo.ApolloAPI

Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form
    Public WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents lblNumReg As System.Windows.Forms.Label
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents cmdStampa As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public OperationNumber As String = ""
    Public Notes As String = ""
    Public IsNew As Boolean = False
    ''' <summary>
    ''' Fixed-size buffers: a VB bound of 1000 gives 1001 elements (0 to 1000), and the import and
    ''' address code fill them starting at index 1.
    ''' </summary>
    Dim _invoiceRows(1000) As Global.Accounting.RecordExporter.StringLayoutTwo
    Dim _amounts(1000) As Double
    Dim _lineStatuses(1000) As Short
    Private Const vbEsc As String = ChrW(27)
    Dim _descriptions(1000) As String
    Dim _codes(1000) As String
    Dim _rowValues(3000) As String
    Dim _vatCodes(300) As String
    Dim _vatDescriptions(300) As String
    Dim _priceTexts(300) As String
    Dim _totals(300) As String
    ''' <summary>
    ''' Destination table: the first index picks the column (1 to 5) and the second picks the row (1
    ''' to 100). LoadAddressTable fills it, and row and column 0 are never written.
    ''' </summary>
    Dim _lineTable As String(,) = New String(5, 100) {}
    Dim _unitCodes As String() = New String(1000) {}
    Dim _itemCodes As String() = New String(1000) {}
    Dim _itemNames As String() = New String(1000) {}
    Dim _itemNotes As String() = New String(1000) {}

    Dim _allowEscapeExit As Boolean = False
    Dim _isReadOnly As Boolean = False
    Dim _askForNumber As Boolean = False
    Dim _isSaving As Boolean = False
    Dim _shipmentNote As String = ""
    Dim _shipmentCode As String = ""
    Public ExitCode As Integer = 0
    Public Cancelled As Boolean = False
    Dim _inCellEdit As Boolean = False


    ''' <summary>
    ''' Makes the form view-only. It loads and validates the invoice, recalculates totals and
    ''' disables the totals frame. It hides the import, add, delete, reset and OK buttons and
    ''' disables the customer, payment and notes frames. ExitCode and Cancelled are left unchanged.
    ''' </summary>
    Public Sub SoloVisualizza()
        _allowEscapeExit = True
        _isReadOnly = False
        _askForNumber = False
        Text = My.Resources.str109
        InvoiceNumberBox.Text = OperationNumber
        Call LoadInvoiceBasic()
        _isLoading = False
        Call ValidateInvoiceNumber()
        Call RecalculateTotals(True)
        Call AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)

        ' Clears every status bar item except the first, and ignores any error from an item.
        If StatusBar1.Items.Count > 1 Then
            For xxx As Integer = 1 To StatusBar1.Items.Count - 1
                Try
                    StatusBar1.Items(xxx).Text = ""
                Catch exx As Exception
                End Try
            Next
        End If

        cmdImportOrdini.Visible = False
        cmdAddArticolo.Visible = False
        cmdCancella.Visible = False
        cmdAzzera.Visible = False
        IsNew = False
        flexFatture.ReadOnly = False
        frameClifornitore.Enabled = False
        cmdOK.Visible = False
        flexFatture.ReadOnly = True
        FramePagamento.Enabled = False
        FrameAnnota.Enabled = False
    End Sub

    ''' <summary>
    ''' Prepares the form for delete mode and returns False when ValidateInvoiceNumber fails. In
    ''' that case totals and rows are not loaded, although the buttons and title have already been
    ''' set.
    ''' </summary>
    Public Function SetModCancella() As Boolean
        Dim RitSet As Boolean = True

        ssTabIntesta.SelectTab(0)
        SSTabCorpo.SelectTab(0)
        cmdStampa.Visible = True
        Text = My.Resources.str115 & RegistrationNumber.ToString()
        cmdCancella.Visible = True
        _allowEscapeExit = False
        _isReadOnly = False
        _askForNumber = True
        IsNew = False
        ' Requires the status bar to have at least eight items, because index 7 is written
        ' directly.
        StatusBar1.Items(7).Text = My.Resources.str127
        StatusBar1.Items(7).AutoSize = True
        ' These Notes values override the title set above, and CREAINVIO is checked last, so it
        ' wins.
        If Notes = "CREA" Then Text = My.Resources.str23
        If Notes = "CREAINVIO" Then Text = My.Resources.str109
        InvoiceNumberBox.Text = OperationNumber
        Call LoadInvoiceBasic()
        _isLoading = False
        If ValidateInvoiceNumber() = False Then
            RitSet = False
        Else
            Call RecalculateTotals(True)
            Dim vBu As Integer = 0
            Call LoadInvoiceRows(vBu)
        End If

        Return RitSet
    End Function


    Private Sub LoadAddressTable()
        Dim tx5 As String
        Dim tx_Cap As String
        Dim tx6 As String
        Dim tx0 As String
        Dim tx As String

        ' Clears rows 1 to 100 first, so rows beyond those filled by this run do not keep older
        ' data.
        For xx As Integer = 1 To 100
            _lineTable(1, xx) = ""
            _lineTable(2, xx) = ""
            _lineTable(3, xx) = ""
            _lineTable(4, xx) = ""
            _lineTable(5, xx) = ""
        Next
        Dim XX1 As Integer = 1
        Global.Data.BatchRunner.OpenReportDateColumnTable("", True)
        sx_GoTop()

        ' Stops at end of file or after 100 stored rows. Records with a blank RagSociale are
        ' skipped without taking a row, so the stored rows stay packed from row 1.
        Do While sx_Eof() = 0 AndAlso XX1 <= 100
            tx = sx_GetString(mbr_ClifoDestina.RagSociale).Trim()
            If tx <> "" Then
                tx0 = sx_GetString(mbr_ClifoDestina.Indirizzo).Trim()
                tx6 = sx_GetString(mbr_ClifoDestina.Provincia).Trim()
                tx_Cap = sx_GetString(mbr_ClifoDestina.CAP).Trim()
                tx5 = sx_GetString(mbr_ClifoDestina.Localita).Trim()
                ' Column order is 1 RagSociale, 2 CAP, 3 Localita, 4 Indirizzo, 5 Provincia. Code
                ' that reads _lineTable depends on this order.
                _lineTable(1, XX1) = tx
                _lineTable(2, XX1) = tx_Cap
                _lineTable(3, XX1) = tx5
                _lineTable(4, XX1) = tx0
                _lineTable(5, XX1) = tx6
                XX1 += 1
            End If
            sx_Skip(1)
        Loop

        sx_Close()
    End Sub

    ''' <summary>
    ''' The _isLoading guard stops this from running again while a lookup is in progress. When
    ''' PopulateForm leaves SelectedDescription blank, the code was not resolved and the dialog is
    ''' shown. The chosen code is then written back into the active control, and the address table
    ''' is reloaded.
    ''' </summary>
    Private Sub EditActiveField()
        If Not _isLoading Then
            _isLoading = True
            Dim vDescrizione As String
            Dim vCodice As String
            Dim vTesto As String
            Dim frs As New App.VatDetails.VatRateForm
            vTesto = Me.ActiveControl.Text
            vTesto = Replace(vTesto, "", " ")
            frs.IsClosing = False
            frs.SelectedCode = Trim(vTesto)
            frs.SelectedDescription = ""
            frs.PopulateForm()
            If frs.SelectedDescription = "" Then frs.ShowDialog()
            vCodice = frs.SelectedCode
            vDescrizione = frs.SelectedDescription
            Me.ActiveControl.Text = vCodice
            frs.Close()
            _isLoading = False
            Call LoadAddressTable()
        End If
    End Sub

    ''' <summary>
    ''' Opens the article entry dialog with RegistrationNumber assigned to its DecimalPlaces
    ''' property. The grid takes focus back before the dialog is closed.
    ''' </summary>
    Private Sub OnShowDetailsClick(sender As Object, e As EventArgs) Handles cmdAddArticolo.Click
        Dim frs As New ArticleCostEntry.ArticleEntryForm
        frs.SelectedCode = My.Resources.str92
        frs.DecimalPlaces = RegistrationNumber
        frs.HideSelectButton()
        frs.ShowDialog()
        Call flexFatture.Focus()
        frs.Close()
    End Sub

    ''' <summary>
    ''' Copies the details of record 1 from the table opened by RunUnorderedBatch into the
    ''' destination boxes. The second line is CAP, Localita and the house number, which is padded
    ''' with spaces only when present. For example, CAP 20100, locality Milano and number 5 give
    ''' "20100 Milano  5 ".
    ''' </summary>
    Private Sub LoadDestinationFields(sender As Object, e As EventArgs) Handles cmdDatiAzd.Click
        Call Global.Data.BatchRunner.RunUnorderedBatch("", True)
        Call sx_Go(1)
        CType(_txtDestina_0, TextBox).Text = sx_GetString(mbr_Aziende.Denominazione).Trim
        CType(_txtDestina_1, TextBox).Text = ""

        Dim Prov1 As String = sx_GetString(mbr_Aziende.Provincia).Trim

        Dim via1 As String = sx_GetString(mbr_Aziende.Indirizzo).Trim
        Dim Loc1 As String = sx_GetString(mbr_Aziende.Localita).Trim
        Dim NumCiv1 As String = sx_GetString(mbr_Aziende.NumCivico).Trim
        Dim Loc0 As String = sx_GetString(mbr_Aziende.CAP).Trim


        If NumCiv1 <> "" Then
            NumCiv1 = " " & NumCiv1 & " "
        End If

        CType(_txtIndirizzoDesti_0, TextBox).Text = via1
        CType(_txtIndirizzoDesti_1, TextBox).Text = Loc0 & " " & Loc1 & " " & NumCiv1
        CType(_txtIndirizzoDesti_2, TextBox).Text = ""
        Dim vResult1 As String = sx_GetString(mbr_Aziende.Telefono).Trim
        If vResult1 <> "" Then
            vResult1 = "Tel. " & vResult1
        End If
        Dim vResult2 As String = sx_GetString(mbr_Aziende.Fax2).Trim
        If vResult2 <> "" Then
            vResult2 = "Fax. " & vResult2
        End If
        ' The phone and fax set the final text of the third address box.
        CType(_txtIndirizzoDesti_2, TextBox).Text = Trim(vResult1 & " " & vResult2)

        sx_Close()
    End Sub

    ''' <summary>
    ''' Each non-empty part is escaped and followed by an encoded comma and plus, so the query
    ''' always ends with that separator. For example, street "Via Roma" and number "10" give
    ''' "Via%20Roma%2C+10%2C+". If all three boxes are empty, the query is left blank.
    ''' </summary>
    Private Sub OnOpenAddressMapClick(sender As Object, e As EventArgs) Handles cmdGoogleMapStrada.Click
        Dim vUrl As Object
        Dim Url As String = "https://www.google.com/maps/search/?api=1&query="
        Dim VIia As String = Trim(CType(_txtIndirizzo_0, TextBox).Text)
        Dim n_civico As String = Trim(CType(_txtIndirizzo_1, TextBox).Text)
        Dim loc As String = Trim(CType(_txtIndirizzo_2, TextBox).Text)
        If VIia <> "" Then
            Url = Url + Uri.EscapeDataString(VIia) + "%2C+"
        End If
        If n_civico <> "" Then
            Url = Url + Uri.EscapeDataString(n_civico) + "%2C+"
        End If
        If loc <> "" Then
            Url = Url + Uri.EscapeDataString(loc) + "%2C+"
        End If
        vUrl = Url
        Dim x_frs As New QuickMastro.frm_ShowWebBrowser
        x_frs.SetURL(vUrl)
        x_frs.ShowDialog()
        x_frs.Dispose()
    End Sub

    ''' <summary>
    ''' Asks which kind of document to import. Choices 1 and 2 set OperationType to YES or NO and
    ''' pick the array pair that records each selected document. Any other choice skips the import
    ''' and only switches the tab.
    ''' </summary>
    Private Sub OnImportOrdersClick(sender As Object, e As EventArgs) Handles cmdImportOrdini.Click
        Dim X1 As Object
        Dim prezzoriga As String
        Dim iy As Object
        Dim Kroaz As String
        Dim vShowN As String
        Dim rx1 As Integer
        Dim riga1 As Integer
        Dim frs As New ChoiceDialog.ChoiceDialogForm
        frs.Text = My.Resources.str108
        frs.ShowMessage(My.Resources.str104, 500, 2, 140, 40, My.Resources.str95, My.Resources.str96, "", "", "")
        frs.ShowDialog()
        rx1 = frs.Result
        ' A result of 27 is mapped to choice 3, so neither import branch runs.
        If frs.Result = 27 Then rx1 = 3
        frs.Close()
        vShowN = "YES"
        If rx1 = 1 Or rx1 = 2 Then
            Dim fList As New ConversionImport.ImportForm
            With fList
                If rx1 = 1 Then
                    .OperationType = "YES"
                    Kroaz = My.Resources.str95
                    vShowN = "YES"
                    ._selectAllEnabled = True
                End If
                If rx1 = 2 Then
                    .OperationType = "NO"
                    Kroaz = My.Resources.str96
                    vShowN = "NO"
                    ._selectAllEnabled = True
                End If
                .SequenceNumber = RegistrationNumber
                .SelectedCode = Me.Name
                .LoadCustomerGrid("")
                .Text = My.Resources.str72 & Kroaz
                .ShowDialog()

                ' Each selected entry starts with a five-character number, and two characters are
                ' taken from position 7. For example, "00012 AB" gives riga1 = 12 and prezzoriga
                ' "AB". Entries whose number is 0 or not numeric are skipped.
                For iy = 0 To fList._selectedDocuments.Count - 1
                    riga1 = CInt(Val(Mid(._selectedDocuments(iy), 1, 5)))
                    prezzoriga = Mid(._selectedDocuments(iy), 7, 2)
                    If riga1 > 0 Then
                        If vShowN = "YES" Then
                            ' Stores the entry in the first blank slot from index 1 and sets
                            ' _isLoading2. If all 300 slots are filled, nothing is stored, but
                            ' ImportInvoices still runs.
                            For X1 = 1 To UBound(_vatCodes)
                                If Trim(_vatCodes(X1)) = "" Then
                                    _vatCodes(X1) = riga1.ToString
                                    _vatDescriptions(X1) = prezzoriga
                                    _isLoading2 = True
                                    Exit For
                                End If
                            Next
                        Else
                            ' Same first-free-slot search on the other array pair, and here
                            ' _isDirty is set instead.
                            For X1 = 1 To UBound(_priceTexts, 1)
                                If Trim(_priceTexts(X1)) = "" Then
                                    _priceTexts(X1) = riga1.ToString
                                    _totals(X1) = prezzoriga
                                    _isDirty = True
                                    Exit For
                                End If
                            Next
                        End If

                        Call ImportInvoices(riga1, vShowN, My.Resources.str73, prezzoriga)
                    End If
                Next
                .Close()
            End With
        End If
        ssTabIntesta.SelectedIndex = 1
        Call flexFatture.Focus()
    End Sub

    ''' <summary>
    ''' Same URL building as OnOpenAddressMapClick, using the destination address boxes. The third
    ''' box can hold the phone and fax text from LoadDestinationFields, and that text then goes into
    ''' the query.
    ''' </summary>
    Private Sub OnShowDestinationMapClick(sender As Object, e As EventArgs) Handles cmdMappaSpedizione.Click
        Dim vUrl As Object
        Dim Url As String = "https://www.google.com/maps/search/?api=1&query="
        Dim VIia As Object = Trim(CType(_txtIndirizzoDesti_0, TextBox).Text)
        Dim n_civico As Object = Trim(CType(_txtIndirizzoDesti_1, TextBox).Text)
        Dim loc As String = Trim(CType(_txtIndirizzoDesti_2, TextBox).Text)
        If VIia <> "" Then
            Url = Url & Uri.EscapeDataString(CStr(VIia)) & "%2C+"
        End If
        If n_civico <> "" Then
            Url = Url & Uri.EscapeDataString(CStr(n_civico)) & "%2C+"
        End If
        If loc <> "" Then
            Url = Url + Uri.EscapeDataString(loc) + "%2C+"
        End If
        vUrl = Url
        Dim x_frs As New QuickMastro.frm_ShowWebBrowser
        x_frs.SetURL(vUrl)
        x_frs.ShowDialog()
        x_frs.Dispose()
    End Sub
End Class
End Namespace
