' Allocates payments against a document on a grid form. Rows of FlexConti whose first column holds
' one string-table record type are summed, and the sign column, read against DocumentType, decides
' which of them count as credit notes rather than payments. UpdateCreditNoteTotal and
' UpdateGridTotals refresh the total labels from the grid, and ValidateTotals checks the payment
' sum against those labels before OnOkClick lets the form close. Totals pass between methods as
' label text, which is stripped of a string-table token and parsed back to a number. IsSaved and
' PendingAmount hold the outcome once the form closes.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Math

Imports QuickMastro
Imports Resources2
Imports ControlTheming
Imports AmountTools
Namespace PaymentAllocation
Partial Friend Class FlexGridForm
    Inherits System.Windows.Forms.Form
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents cmdDeselNC As Button
    ''' <summary>
    ''' Parallel arrays with ten slots each, indices 0 to 9, so one row's kind, note, description,
    ''' amount, sign and code share the same index.
    ''' </summary>
    Dim RowKinds(9) As String
    Dim RowNotes(9) As String
    Dim RowDescriptions(9) As String
    Dim RowAmounts(9) As Double
    Dim RowSigns(9) As String
    Dim RowCodes(9) As String
    ''' <summary>
    ''' Becomes True only when the user answers Yes in OnOkClick, just before the form closes.
    ''' </summary>
    Dim IsSaved As Boolean = False
    Public PendingDocument As String = ""
    Public _creditAmount As Double = 0.0
    ''' <summary>
    ''' Signed gap between payments and the document total, written at the end of ValidateTotals; it
    ''' is negative when payments fall short.
    ''' </summary>
    Dim PendingAmount As Double = 0.0

    Public Sub New()
        MyBase.New()
        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Theming runs after InitializeComponent because the controls must already exist.
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        AppHelpers.StyleStatusBar(StatusBar1)
        _decimalValue = 0
        PendingDocument = ""
        _creditAmount = 0.0
        PendingAmount = 0.0
    End Sub
    ''' <summary>
    ''' Sums column 12 over payment rows, treating sign-matched rows as collected but not paid, and
    ''' compares the rounded sum with the amount label plus the credit-note label. It returns False
    ''' on overpayment, on a shortfall below the amount label, or when the user declines the prompt;
    ''' in every case it ends by setting PendingAmount.
    ''' </summary>
    Private Function ValidateTotals() As Boolean
        ValidateTotals = True
        Dim TotalePagamenti As Decimal = 0
        Dim Totaleriga As Decimal = 0
        Dim TotaleIncassatoNonPagato As Decimal = 0
        Dim TipoRecord As String
        Dim TotaleFattura As Decimal
        With FlexConti
            For Riga = 0 To .RowCount - 1
                TipoRecord = .TextMatrix(Riga, 0)
                If TipoRecord = StringTable.GetString2(8578) Then
                    Totaleriga = CDbl(.TextMatrix(Riga, 12))
                    Dim ImportoIncassatoRiga As Decimal = 0
                    ' The sign that marks a credit-note row depends on DocumentType: one of two
                    ' string-table document types selects one sign value, and any other type
                    ' selects the other.
                    If Trim(DocumentType) = StringTable.GetString2(79058) Or Trim(DocumentType) = StringTable.GetString2(282214) Then
                        If .TextMatrix(Riga, 9) = StringTable.GetString2(46) Then
                            ImportoIncassatoRiga = Totaleriga
                            Totaleriga = 0
                        End If
                    Else
                        If .TextMatrix(Riga, 9) = StringTable.GetString2(64) Then
                            ImportoIncassatoRiga = Totaleriga
                            Totaleriga = 0
                        End If
                    End If
                    ' Sign-matched rows add zero to the payments, so only ordinary payment rows
                    ' reach TotalePagamenti.
                    TotalePagamenti = TotalePagamenti + Totaleriga
                    TotaleIncassatoNonPagato = TotaleIncassatoNonPagato + ImportoIncassatoRiga
                End If
            Next
        End With
        TotalePagamenti = Round(TotalePagamenti, 2)
        Dim ssTot As String = Replace(lblTotDaPagInc.Text, StringTable.GetString2(584), "")
        Dim ssTotNC As String = Replace(lblTotNoteDiCredito.Text, StringTable.GetString2(584), "")
        ' The labels hold formatted text, so a string-table token is removed before CDbl parses
        ' them. Example: an amount label of 100 and a credit-note label of 30 give a TotaleFattura
        ' of 130.
        TotaleFattura = Round(CDbl(ssTot) + CDbl(ssTotNC), 2)
        Dim objFunzioni As New DateFormatter
        If TotalePagamenti > TotaleFattura Then
            MsgBox(StringTable.GetString2(761008) & objFunzioni.Format(TotalePagamenti - TotaleFattura, StringTable.GetString2(60400)), vbInformation, StringTable.GetString2(1720))
            ValidateTotals = False
        End If
        If TotalePagamenti < TotaleFattura Then
            ' ssTot is converted to a number for this comparison, so the check uses the amount
            ' label alone, without credit notes. Example: payments 90 against 100 plus 30 stop
            ' here, while payments 110 go on to the question.
            If TotalePagamenti < ssTot Then
                MsgBox(StringTable.GetString2(761226) & objFunzioni.Format(TotalePagamenti - TotaleFattura, StringTable.GetString2(60400)), vbInformation, StringTable.GetString2(1720))
                ValidateTotals = False
            Else
                ' Answering No keeps the result False and retypes the sign-matched rows so they no
                ' longer count as payment rows.
                If MsgBox(StringTable.GetString2(761384), vbQuestion + vbYesNo, StringTable.GetString2(1720)) = vbNo Then
                    ValidateTotals = False
                    TotalePagamenti = 0
                    TotaleIncassatoNonPagato = 0
                    With FlexConti
                        For Riga = 0 To .RowCount - 1
                            TipoRecord = .TextMatrix(Riga, 0)
                            If TipoRecord = StringTable.GetString2(8578) Then
                                Totaleriga = CDbl(.TextMatrix(Riga, 12))
                                If Trim(DocumentType) = StringTable.GetString2(79058) Or Trim(DocumentType) = StringTable.GetString2(282214) Then
                                    If .TextMatrix(Riga, 9) = StringTable.GetString2(46) Then
                                        ' Changing column 0 removes the row from every later
                                        ' total, since each method filters on the record type in
                                        ' that column.
                                        .TextMatrix(Riga, 0) = StringTable.GetString2(1580)
                                        Totaleriga = 0
                                    End If
                                Else
                                    If .TextMatrix(Riga, 9) = StringTable.GetString2(64) Then
                                        .TextMatrix(Riga, 0) = StringTable.GetString2(1580)
                                        Totaleriga = 0
                                    End If
                                End If
                                TotalePagamenti = TotalePagamenti + Totaleriga
                            End If
                        Next
                    End With
                    TotalePagamenti = Round(TotalePagamenti, 2)
                    ssTot = Replace(lblTotDaPagInc.Text, StringTable.GetString2(584), "")
                    ssTotNC = Replace(lblTotNoteDiCredito.Text, StringTable.GetString2(584), "")
                    ' After the retyping, the target is the amount label only. Example: payments
                    ' 110 against a label of 100 leave a PendingAmount of 10.
                    TotaleFattura = Round(CDbl(ssTot), 2)
                End If
            End If
        End If
        PendingAmount = Round(TotalePagamenti - TotaleFattura, 2)
    End Function
    ''' <summary>
    ''' ValidateTotals runs first for what it changes: it sets PendingAmount and may retype rows,
    ''' whatever the user then answers. The confirmation defaults to No, and only Yes marks the form
    ''' saved and closes it.
    ''' </summary>
    Private Sub OnOkClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Dim vsMsg As String = StringTable.GetString2(417342)
        ValidateTotals()
        If MsgBox(vsMsg, vbQuestion + vbYesNo + vbDefaultButton2, StringTable.GetString2(1720)) = vbYes Then
            IsSaved = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the credit-note label from the grid, using unit price minus discount rather than
    ''' the stored total in column 12.
    ''' </summary>
    Private Sub UpdateCreditNoteTotal()
        Dim TotaleIncassatoNonPagato As Double = 0
        Dim TotaleNC As Double = 0
        With FlexConti
            Dim TipoRecord As String
            For Riga = 0 To .RowCount - 1
                TipoRecord = .TextMatrix(Riga, 0).Trim
                If TipoRecord = StringTable.GetString2(8578) Then
                    Dim Totaleriga As Double
                    Dim PrezzoUnitario As Double = .TextMatrix(Riga, 10)
                    Dim LoScontoIncasso As Double = .TextMatrix(Riga, 11)
                    Dim TipoSegno As String = .TextMatrix(Riga, 9).Trim
                    ' Example: column 10 at 50 and column 11 at 5 give 45, which adds to TotaleNC
                    ' only when the row carries the credit-note sign.
                    Totaleriga = Round(PrezzoUnitario - LoScontoIncasso, 2)
                    If Trim(DocumentType) = StringTable.GetString2(79058) Or Trim(DocumentType) = StringTable.GetString2(282214) Then
                        If TipoSegno = StringTable.GetString2(46) Then
                            TotaleNC = TotaleNC + Totaleriga
                            Totaleriga = Totaleriga * -1
                        End If
                    Else
                        If TipoSegno = StringTable.GetString2(64) Then
                            TotaleNC = TotaleNC + Totaleriga
                            Totaleriga = Totaleriga * -1
                        End If
                    End If
                    TotaleIncassatoNonPagato = TotaleIncassatoNonPagato + Totaleriga
                Else
                    ' Rows of any other record type have column 12 overwritten with a fixed
                    ' string-table value, so a stale total never lingers on them.
                    .TextMatrix(Riga, 12) = StringTable.GetString2(31134)
                End If
            Next
        End With
        Dim objFunzioni As New DateFormatter
        lblTotNoteDiCredito.Text = objFunzioni.Format(TotaleNC, StringTable.GetString2(60400))
    End Sub

    ''' <summary>
    ''' Refreshes the collected-or-paid and paid labels; sign-matched rows count zero toward the
    ''' first.
    ''' </summary>
    Private Sub UpdateGridTotals()
        Dim Totaleriga As Double = 0.0
        Dim TotaleInincassoPagato As Double = 0.0
        Dim TotalePagato As Double = 0.0
        With FlexConti
            Dim TipoRecord As String
            For Riga = 0 To .RowCount - 1
                TipoRecord = .TextMatrix(Riga, 0)
                If TipoRecord = StringTable.GetString2(8578) Then
                    Totaleriga = .TextMatrix(Riga, 12)
                    If Trim(DocumentType) = StringTable.GetString2(79058) Or Trim(DocumentType) = StringTable.GetString2(282214) Then
                        If .TextMatrix(Riga, 9) = StringTable.GetString2(46) Then Totaleriga = 0
                    Else
                        If .TextMatrix(Riga, 9) = StringTable.GetString2(64) Then Totaleriga = 0
                    End If
                    TotaleInincassoPagato = TotaleInincassoPagato + Totaleriga
                Else
                    .TextMatrix(Riga, 12) = StringTable.GetString2(31134)
                End If
                ' Column 11 is added for every row, not only payment rows, so each row must hold a
                ' value that converts to a number or the conversion throws.
                TotalePagato = TotalePagato + .TextMatrix(Riga, 11)
            Next
        End With
        Dim objFunzioni As New DateFormatter
        ' The amounts are formatted through DateFormatter with a format string taken from the
        ' string table, the same way the other totals are written.
        lblTotInIncPg.Text = objFunzioni.Format(TotaleInincassoPagato, StringTable.GetString2(60400))
        lblTotPagato.Text = objFunzioni.Format(TotalePagato, StringTable.GetString2(60400))
        Dim ssTot As String = Replace(lblTotDaPagInc.Text, StringTable.GetString2(584), "")
    End Sub
End Class
End Namespace
