' Collects a date range, an invoice date and option checkboxes for building invoices from delivery
' notes or orders, sharing the dates with other code through three AppState values. Load seeds
' those values and the fields and sets _resultCode to -1. OK copies the fields back to AppState,
' sets the flags and sets _resultCode to 0; Cancel or Escape clears AppState and keeps -1. The
' caller reads the public fields after the form closes. ApplyModeCaptions only relabels the form
' when _documentMode is "Ordine" or "DDT", so the mode must be set before it runs.
Option Strict Off
Option Explicit On

Imports InvoiceEntry4
Imports QuickMastro
Imports SessionState

Namespace DeliveryNoteImport
Friend Class DdtOptionsForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Passed to InvoiceForm.OperationMode before the import in cmdCalcolaDDT_Click.
	''' </summary>
	Public _documentId As Short
    ''' <summary>
    ''' Stays -1 unless OK is pressed; 0 means the user confirmed.
    ''' </summary>
    Public _resultCode As Short = -1
    Public _printRequested As Boolean
    Public _pauseRequested As Boolean
    ''' <summary>
    ''' Chooses the import call in cmdCalcolaDDT_Click, the captions and the word used in the result
    ''' message.
    ''' </summary>
    Public _documentMode As String
    Public _skipZeroDdt As Boolean
    Public _groupByFt As Boolean

    ''' <summary>
    ''' Runs the import straight away over the range in the first two fields and reports how many
    ''' invoices were created, without touching _resultCode or AppState.
    ''' </summary>
    Private Sub cmdCalcolaDDT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCalcolaDDT.Click

        Dim rInfo As New InvoiceForm
        rInfo.OperationMode = _documentId
        Dim lRet As Object, NumDocG As Short
        ' Bounds 0 to 9999 give 10000 slots, which the import call fills with invoice numbers.
        Dim vNumFat(9999) As Object
        Dim NumeroDDT As String
        Dim vNota As String
        Dim NumDoc As Object
        Dim numddt As Object, numddt2 As String

        numddt = mskData1.Text
        numddt2 = mskData2.Text
        NumDocG = 0
        lRet = 1
        NumDoc = 0
        ' An empty mode takes the plain import path; any other value, even one not "Ordine" or
        ' "DDT", is passed to CollectDocumentNumbers unchanged.
        If _documentMode = "" Then
            NumDoc = rInfo.ImportDocuments(numddt, numddt2, vNumFat)
        Else
            NumDoc = rInfo.CollectDocumentNumbers(_documentMode, numddt, numddt2, vNumFat)
        End If
        ' NumDoc already holds the count, so the helper form can be closed before the message is
        ' built.
        rInfo.Close()
        ' Any mode other than "DDT", including an empty one, keeps "ordinati" in the message.
        vNota = "ordinati"
        If _documentMode = "Ordine" Then vNota = "ordinati"
        If _documentMode = "DDT" Then vNota = "stampati"
        MsgBoxOverrides.MsgBox("Sono state create " & CStr(NumDoc) & " Fatture da " & vNota & ". Ora puoi modificarle !", MsgBoxStyle.Information, My.Application.Info.Description)
    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        AppState.ThemeName = ""
        AppState.ExportFormat = ""
        AppState.LanguageCode = ""
        _resultCode = -1
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves the typed dates to AppState for code that reads them after the form closes.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        AppState.ThemeName = mskData1.Text
        AppState.ExportFormat = mskData2.Text
        AppState.LanguageCode = txtDataFattura.Text

        If chkNoDDTZero.Checked = True Then _skipZeroDdt = True Else _skipZeroDdt = False

        Me._resultCode = 0

        ' The flags are cleared first because the lines below can only set them to True, so a
        ' value left from an earlier OK can't survive an unchecked box.
        _printRequested = False
        _pauseRequested = False
        _groupByFt = False


        If chkPausa.Checked = True Then _pauseRequested = True
        If chkStampa.Checked = True Then _printRequested = True
        If chkRaggruppaFT.Checked = True Then _groupByFt = True
        Me.Close()
    End Sub
    Private Sub Form_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Key code 27 is Escape, which closes the form the same way as Cancel.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            AppState.ThemeName = ""
            AppState.ExportFormat = ""
            AppState.LanguageCode = ""
            _resultCode = -1
            Me.Close()
        End If
        ' Writing the character back lets a handler change KeyAscii; a value of 0 then swallows
        ' the key.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Public Sub ApplyModeCaptions()
        If _documentMode = "Ordine" Then
            Me.Text = "Raggruppamento DDT ordini per fatture"
            lblTesto.Text = "Raggruppa le fatture dagli ordini dal numero"
            Label1.Text = "Seleziona gli ordini stampate dal"

            Label2.Text = "Seleziona gli ordini stampate al"
            chkRaggruppaFT.Text = "Rag&gruppa gli ordini per fatture"
        End If

        If _documentMode = "DDT" Then
            Me.Text = "Raggruppamento DDT per fatture"
            lblTesto.Text = "Raggruppa le fatture dai DDT dal numero"

            chkRaggruppaFT.Text = "Rag&gruppa DDT per fatture"
            Label1.Text = "Seleziona i DDT stampate dal"
            Label2.Text = "Seleziona i DDT stampate al"
        End If
    End Sub
    Private Sub DdtOptionsForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Both ExportFormat and LanguageCode take the current date text, so the range end and the
        ' invoice date start out equal.
        AppState.ThemeName = AppState.CurrencyCode
        AppState.ExportFormat = AppState.CurrentDateTimeText

        AppState.LanguageCode = AppState.CurrentDateTimeText

        mskData1.Text = AppState.ThemeName
        mskData2.Text = AppState.ExportFormat
        txtDataFattura.Text = AppState.LanguageCode




        ' Closing from the title bar without OK therefore still reads as cancelled.
        Me._resultCode = -1
    End Sub

    ''' <summary>
    ''' The text goes through DateFormatter.Format and then IsDate. A failed check or a runtime
    ''' error sets Cancel, which keeps focus in the field until a valid date is typed. Only the
    ''' error path also calls Focus.
    ''' </summary>
    Private Sub mskData1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskData1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim dt As String
        On Error GoTo ErrorHandler

        Dim NomeMetodo As New DateFormatter
        dt = NomeMetodo.Format(mskData1.Text, "")

        If Not IsDate(dt) Then
            MsgBoxOverrides.MsgBox("Data non corretta", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Description)
            Cancel = True
        End If

        GoTo ExitHandler
ErrorHandler:
        MsgBoxOverrides.MsgBox("Data non corretta", MsgBoxStyle.Exclamation, My.Application.Info.Description)
        Cancel = True
        mskData1.Focus()
ExitHandler:
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Same check as mskData1_Validating, applied to the end of the range.
    ''' </summary>
    Private Sub mskData2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskData2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim dt As String
        On Error GoTo ErrorHandler

        Dim NomeMetodo As New DateFormatter
        dt = NomeMetodo.Format(mskData2.Text, "")

        If Not IsDate(dt) Then
            MsgBoxOverrides.MsgBox("Data non corretta", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Description)
            Cancel = True
        End If

        GoTo ExitHandler
ErrorHandler:
        MsgBoxOverrides.MsgBox("Data non corretta", MsgBoxStyle.Exclamation, My.Application.Info.Description)
        Cancel = True
        mskData2.Focus()
ExitHandler:
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Same check as mskData1_Validating, applied to the invoice date.
    ''' </summary>
    Private Sub txtdataFattura_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataFattura.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim dt As String
        On Error GoTo ErrorHandler

        Dim NomeMetodo As New DateFormatter
        dt = NomeMetodo.Format(txtDataFattura.Text, "")

        If Not IsDate(dt) Then
            MsgBoxOverrides.MsgBox("Data non corretta", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Description)
            Cancel = True
        End If

        GoTo ExitHandler
ErrorHandler:
        MsgBoxOverrides.MsgBox("Data non corretta", MsgBoxStyle.Exclamation, My.Application.Info.Description)
        Cancel = True
        txtDataFattura.Focus()
ExitHandler:
        eventArgs.Cancel = Cancel
    End Sub
End Class
End Namespace
