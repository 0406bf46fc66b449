' Collects the parameters for exporting payee certificates and hands them back to the caller
' through public fields once the form closes, with _exitCode set to 0 for a confirmed request and
' 27 for Exit or Escape. The constructor fills the payee combo from a keyed table read through the
' sx_ cursor calls. Three actions can end the form: the OK path (Amar_CA), the single-certificate
' path (CertificazioneUnica) and picking a text file. An optional worker-selection dialog can
' first fill SelectedAnagraficaCodes, which then takes precedence over the chosen payee.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports ControlTheming
Imports Data
Imports PriceListImport
Imports SessionState
Imports WorkerSelection
Imports CertificationForms

Namespace CertificateExport
Partial Friend Class CertificateExportForm
    ''' <summary>
    ''' Left at 0 by Load and set back to 0 by the confirming paths; set to 27 by the Exit button
    ''' and by the Escape key.
    ''' </summary>
    Public _exitCode As Short
    Public SelectedYear As String
    Public Percipiente As String
    Public PrintDate As String
    Public AllPercipients As Boolean
    Public NumCertificaz As Integer
    Public IsSingleCertificate As Boolean
    Public SelectedFilePath As String
    Public SelectedAnagraficaCodes As String
    Public IsEmbeddedMode As Boolean = False
    Private _workText As String

    Public Sub New()
        InitializeComponent()
        carica_cmbPercipiente()
    End Sub

    Private Sub chkData_CheckStateChanged(sender As Object, e As EventArgs) Handles chkData.CheckStateChanged
        If chkData.Checked Then
            txtDataStampa.Enabled = True
        Else
            txtDataStampa.Enabled = False
        End If
    End Sub

    Private Sub chkNumCerti_CheckStateChanged(sender As Object, e As EventArgs) Handles chkNumCerti.CheckStateChanged
        If chkNumCerti.Checked Then
            txtNumCertificazione.Enabled = True
        Else
            txtNumCertificazione.Enabled = False
        End If
    End Sub

    Private Sub cmdAggAna_Click(sender As Object, e As EventArgs) Handles cmdAggAna.Click
        PriceListModule.ImportPriceList(False, True)
        cmbPercipiente.Text = ""
        MsgBox("Fase di aggiornamento presenze terminata, verifica eventuali incomplete compilando il modulo ANAGRAFICA PERCIPIENTI ", MsgBoxStyle.Information, StringTable.GetString2(1720))
    End Sub
    ''' <summary>
    ''' Puts the "TUTTI" entry first, then adds the KEY field of every record from the top of the
    ''' table to end of file, closing the table afterwards so the next opener starts clean.
    ''' </summary>
    Private Sub carica_cmbPercipiente()
        cmbPercipiente.Items.Clear()
        cmbPercipiente.Items.Add("TUTTI")
        BatchRunner.OpenSecondFolderPathTable("", True)
        Dim Percipiente As String
        Dim PercFind As String
        If Len(Trim(PercFind)) > 0 Then
            sx_Seek(Mid(PercFind, 1, Len(PercFind)))
            If Not sx_Found() Then
                sx_Close()
                PriceListModule.ImportPriceList(True, False)
                BatchRunner.OpenSecondFolderPathTable("", True)
            End If
        End If
        sx_GoTop()
        Do Until sx_Eof()
            Percipiente = sx_GetString("KEY")
            cmbPercipiente.Items.Add(Percipiente)
            sx_Skip(1)
        Loop

        sx_Close()
    End Sub
    ''' <summary>
    ''' The selection is rebuilt from scratch, so cancelling the dialog leaves
    ''' SelectedAnagraficaCodes empty. A row counts as selected when its first column is blank, and
    ''' its third column is appended with a trailing separator, so codes A and B give "A;B;".
    ''' </summary>
    Private Sub cmdElaborazSelettiva_Click(sender As Object, e As EventArgs) Handles cmdElaborazSelettiva.Click
        Dim x As Object
        Dim rCodice As Object
        Dim frmC As New WorkerSelectionForm
        frmC.FilterCode = Trim(txtAnno.Text)
        frmC.LoadGrid()
        frmC.ShowDialog()
        SelectedAnagraficaCodes = ""
        If frmC.Confirmed Then
            With frmC.flexAnagrafica
                For x = 0 To .RowCount - 1
                    If Trim(.TextMatrix(x, 0)) = "" Then
                        rCodice = .TextMatrix(x, 2)
                        SelectedAnagraficaCodes = SelectedAnagraficaCodes + rCodice + ";"
                    End If
                Next x
            End With
        End If
        frmC.Close()
    End Sub
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me._exitCode = 27
        Me.Close()
    End Sub
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Amar_CA()
    End Sub
    ''' <summary>
    ''' Copies the controls into the public fields and closes with exit code 0. Choosing "TUTTI", or
    ''' having selection codes, blanks Percipiente so the caller does not filter on a single payee.
    ''' </summary>
    Private Sub Amar_CA()
        IsSingleCertificate = False
        AllPercipients = False
        SelectedYear = Trim(txtAnno.Text)
        Percipiente = cmbPercipiente.Text
        If Trim(cmbPercipiente.Text) = "TUTTI" Then
            Percipiente = ""
            AllPercipients = True
        End If
        If SelectedAnagraficaCodes <> "" Then
            Percipiente = ""
        End If

        If chkNumCerti.Checked Then
            ' Val yields 0 for non-numeric text, so "abc" becomes certificate number 0, the same
            ' value used when the box is unchecked.
            NumCertificaz = CInt(Val(txtNumCertificazione.Text))
        Else
            NumCertificaz = 0
        End If
        If chkData.CheckState = CheckState.Checked Then
            ' Characters 7 to 10 hold the year in a dd/mm/yyyy text, so "10/02/2023" against a
            ' reference year of 2024 compares 2023 with 2024 and asks for confirmation. Cancelling
            ' returns without closing the form.
            If Val(Mid(txtDataStampa.Text, 7, 4)) < Val(Mid(AppState.CurrencyCode, 7, 4)) Then
                If MsgBox("Attenzione indicata data di stampa con ANNO precedente a quello di stampa. Confermi?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If
            PrintDate = txtDataStampa.Text
        Else
            PrintDate = ""
        End If
        Me._exitCode = 0
        Me.Close()
    End Sub
    ''' <summary>
    ''' On a chosen file the year and path are stored and the form closes with the exit code Load
    ''' left, normally 0. Cancel leaves SelectedFilePath empty.
    ''' </summary>
    Private Sub cmdOpenFile_Click(sender As Object, e As EventArgs) Handles cmdOpenFile.Click
        On Error GoTo ErrOpenFile
        Dim dataFile As Object
        Dim dlg As New System.Windows.Forms.OpenFileDialog
        With dlg
            .DefaultExt = "txt"
            .Title = "Apri file"
            dataFile = Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            .Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
            If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            SelectedYear = Trim(txtAnno.Text)
            SelectedFilePath = .FileName
            Close()
        End With
        Exit Sub
ErrOpenFile:
        ' Error number 2 ends the handler without a message; any other error is shown to the user.
        If Err.Number = 2 Then
            Exit Sub
        End If
        MsgBox("Errore: " & Err.Description, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
    End Sub
    Private Sub cmdStampaCertificUnica_Click(sender As Object, e As EventArgs) Handles cmdStampaCertificUnica.Click
        If Val(txtAnno.Text) < 2015 Then MsgBox("Non è possibile emettere le CA unifica per gli anni precedenti al 2015", MsgBoxStyle.Information, StringTable.GetString2(1720))
        If Trim(cmbPercipiente.Text) = "" And SelectedAnagraficaCodes = "" Then
            MsgBox("Definire un percipiente.", vbCritical, StringTable.GetString2(1720))
            cmbPercipiente.Focus()
            Exit Sub
        End If
        ' Only years from 2002 to 2050 inclusive get through to CertificazioneUnica.
        If Val(txtAnno.Text) < 2002 Or Val(txtAnno.Text) > 2050 Then
            MsgBox("Anno non corretto.", vbCritical, StringTable.GetString2(1720))
            txtAnno.Focus()
            Exit Sub
        End If
        CertificazioneUnica()
    End Sub
    ''' <summary>
    ''' Unlike Amar_CA, "TUTTI" stays in Percipiente here, alongside AllPercipients being True. The
    ''' certificate number is fixed at 1 and the print date is blank.
    ''' </summary>
    Private Sub CertificazioneUnica()
        AllPercipients = False
        If Trim(cmbPercipiente.Text) = "TUTTI" Then AllPercipients = True
        If SelectedAnagraficaCodes <> "" Then
            Percipiente = ""
        Else
            Percipiente = cmbPercipiente.Text
        End If
        SelectedYear = Trim(txtAnno.Text)
        'definisco che il percipiente non deve essere preso in considerazione (csv multipercipienti)
        IsSingleCertificate = True
        NumCertificaz = 1
        PrintDate = ""
        _exitCode = 0
        Close()
    End Sub
    Private Sub CertificateExportForm_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' The selective-processing button is hidden when ClientNote evaluates below 17, including
        ' when it is not numeric and Val gives 0.
        If Val(AppState.ClientNote) < 17 Then cmdElaborazSelettiva.Visible = False
    End Sub

    Private Sub CertificateExportForm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            'premuto tasto ESC
            Me._exitCode = KeyAscii
            ' Zeroing the key makes the check below mark the keystroke handled, so Escape is not
            ' passed on after the form closes.
            KeyAscii = 0
            Me.Close()
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub CertificateExportForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SelectedFilePath = ""
        Me._exitCode = 0
        ' Takes characters 7 to 10 of the current date text, so "15/03/2024" puts 2024 into the
        ' year box.
        txtAnno.Text = Val(Mid(AppState.CurrentDateTimeText, 7, 4)).ToString("0") 'carica la data di sistema nella maschera di input
        chkNumCerti.Checked = True
        txtNumCertificazione.Text = "1"
        txtDataStampa.Text = AppState.CurrentDateTimeText ' e calcola la data di stampa = data di sistema
        cmbPercipiente.Text = "TUTTI"

    End Sub
    Private Sub CertificateExportForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As CloseReason = e.CloseReason
        ' The form is hidden before the year check, whichever button or key closed it.
        Me.Visible = False
        ' For years after 2016 a CertificationForm is built and given the year, the payee text,
        ' and FlagTwo set when the payee is "TUTTI" in any letter case.
        If Val(txtAnno.Text) > 2016 Then
            Dim frm As New CertificationForm
            With frm
                .LastSequence = txtAnno.Text
                .FilingType = cmbPercipiente.Text
                .FlagTwo = False
                If UCase(Trim(cmbPercipiente.Text)) = "TUTTI" Then .FlagTwo = True
            End With
        End If
    End Sub
    Private Sub CertificateExportForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' In embedded mode the form takes the header color as its background, and controls switch
        ' to white text when IsDarkColor reports that color as dark using 175 as the threshold.
        If IsEmbeddedMode Then
            AppUtilities.PositionForm(Me, AppState.NomeSfondoMaschere, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If
        Else
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub
    Private Sub txtDataStampa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataStampa.Validating
        On Error GoTo ErrData
        Dim ffs As String
        Dim myc As DateFormatter = New DateFormatter
        ' The text is first normalised to dd/mm/yyyy and then tested with IsDate. Setting e.Cancel
        ' keeps focus in the box until a valid date is entered.
        ffs = myc.Format(txtDataStampa.Text, "dd/mm/yyyy")
        If IsDate(ffs) = False Then
            MsgBox("Data di stampa non corretta.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            e.Cancel = True
            Exit Sub
        End If
        Exit Sub
ErrData:
        ' Any runtime error while formatting also rejects the entry, with the shorter message.
        MsgBox("Data non corretta.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        e.Cancel = True
    End Sub
End Class
End Namespace
