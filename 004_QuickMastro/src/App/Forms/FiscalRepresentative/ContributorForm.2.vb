' Builds a form whose constructor checks the session's unit of measure against a resource string
' and, when it matches, prompts for a period and switches to a data set. If the prompt fails, the
' form closes itself when first activated. On closing, it switches back with empty codes, but only
' after a successful switch. LoadEntries reads every record of the report date column table
' through the Apollo API and copies those with a reference into _dataRows. It also collects the
' distinct mail addresses into _categories. UpdateDateRange fills the two date boxes with the
' first and last day of the chosen month.
Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Rows use indexes 1 to 1000 and index 0 stays unused. The array grows when more entries with a
    ''' reference are loaded.
    ''' </summary>
    Private _dataRows(1000, 7) As String
    Private LookupTable(1000, 7) As String

    Private _selectedFiles(20) As String
    Private _rowLabels(20) As String
    Private _columnHeaders(20) As String
    Private _recordNames(20) As String
    Private _fieldNames(20) As String
    Private _fieldValues(20) As String
    Private _exportNames(20) As String

    ''' <summary>
    ''' Column 1 holds one distinct trimmed, uppercased mail address per slot from 1 to 50, and an
    ''' empty column 1 marks the first free slot. Columns 2 and 3 are set to empty when a slot is
    ''' filled.
    ''' </summary>
    Private _categories(50, 3) As String
    ''' <summary>
    ''' Set only when the period prompt succeeds, and HandleClosing checks it before switching the
    ''' data set back.
    ''' </summary>
    Public Authorized As Boolean = False
    ''' <summary>
    ''' Set in the constructor and acted on in HandleActivated, so the close happens on activation
    ''' rather than during construction.
    ''' </summary>
    Public CloseRequested As Boolean = False
    Dim _xmlDoc As New Xml.XmlDocument
    Dim _nodeGrid(5, 5, 15, 25, 20, 10) As Xml.XmlNode
    Private _lastKey As String = ""
    Private _fiscalYear As String = ""

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

        Dim dataSetCode As String, periodCode As String
        ControlTheming.AppUtilities.AutoForeColorControls(Me)
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            If FileMigration.FileMigrator.PromptAndRunPeriod(dataSetCode, periodCode, False) = True Then
                Authorized = True
                FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(106), dataSetCode, periodCode)
            Else
                CloseRequested = True
            End If
        End If
    End Sub

    Private Sub HandleActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If CloseRequested Then Me.Close()
    End Sub

    Private Sub HandleClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Uses And, not AndAlso, so both conditions are evaluated; the switch back runs only when
        ' the constructor switched.
        If (SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360)) And Authorized Then FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
    End Sub

    Private Sub UpdateDateRange(Optional ByVal forceUpdate As Boolean = False)
        Dim monthNumber As Short
        Dim lastDay, firstOfNextMonth As Date
        Dim formatter As New QuickMastro.DateFormatter
        ' The range is rebuilt only while the month list is shown, unless the caller forces it.
        If (cmbMese.Visible = True) Or forceUpdate Then
            ' The list holds the months in order, so index 3 (Aprile) gives 4.
            monthNumber = CShort(cmbMese.SelectedIndex + 1)
            ' The year is taken from characters 7 to 10 of the current date-time text, which
            ' assumes a dd/MM/yyyy prefix.
            mskData1.Text = "01/" & monthNumber.ToString("00") & "/" & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            ' December is handled apart because month + 1 would give 13. For month 2, the first of
            ' month 03 minus one day gives 28 or 29 depending on the year.
            If monthNumber = 12 Then
                mskData2.Text = "31/12/" & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            Else
                firstOfNextMonth = CDate("01/" & (monthNumber + 1).ToString("00") & "/" & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4))
                lastDay = DateAdd(DateInterval.Day, -1, firstOfNextMonth)
                mskData2.Text = formatter.Format(lastDay, "dd/MM/yyyy")
            End If
        End If
    End Sub

    Private Sub LoadEntries()
        Dim docRef, docNumber, invoiceDate, refDate, province, prefix, street, postalCode, postalCode2, field10, field11, field12, field13, field14, field15, field16, field17,
         mailAddress As String, mailIndex, recordNumber, entryCount As Integer
        Dim hasInvalidAddress As Boolean = False

        Data.BatchRunner.OpenReportDateColumnTable("", True)
        entryCount = 0
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
        docRef = Space(3)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Not (Apollo.ApolloAPI.sx_Eof())
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
            docRef = Apollo.ApolloAPI.sx_GetString("DPRIF")
            docNumber = Apollo.ApolloAPI.sx_GetString("DPDOC").Trim
            invoiceDate = Apollo.ApolloAPI.sx_GetString("DDFAT").Trim
            refDate = Apollo.ApolloAPI.sx_GetString("DDRIF")
            province = Apollo.ApolloAPI.sx_GetString("DPROV")
            prefix = Apollo.ApolloAPI.sx_GetString("DPREF")
            street = Apollo.ApolloAPI.sx_GetString("DCLIENTEVIA")
            postalCode = Apollo.ApolloAPI.sx_GetString("DCLIENTECAP")
            postalCode2 = Apollo.ApolloAPI.sx_GetString("DCLIENTECAP0")
            field10 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(385328))
            field11 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(385342))
            field12 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(385362))
            field13 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(385382))
            field14 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(385400)).Trim
            field15 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(385420)).Trim
            field16 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30608)).Trim
            field17 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(385444)).Trim
            mailAddress = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(88096)).Trim
            recordNumber = Apollo.ApolloAPI.sx_RecNo()
            ' Only records with a non-blank reference are stored, so entryCount is also the
            ' highest row used.
            If Len(Trim(docRef)) > 0 Then
                entryCount = entryCount + 1
                ' With the initial bound of 1000, the 1001st entry doubles the bound to 2000
                ' before the row is written.
                If entryCount > _dataRows.GetUpperBound(0) Then GrowDataRows()
                _dataRows(entryCount, 1) = UCase(Trim(docRef))
                _dataRows(entryCount, 2) = UCase(refDate)
                _dataRows(entryCount, 3) = UCase(field17)
                _dataRows(entryCount, 4) = Trim(UCase(mailAddress))
                ' Columns 5 and 6 are not filled here.
                _dataRows(entryCount, 7) = field16

                ' An entry is flagged when its address is blank, its reference has a numeric value
                ' of 0 and it does not start with "*". A reference of "ABC" (Val 0) is flagged,
                ' while "12" is not.
                If Trim(mailAddress) = "" And Val(docRef) = 0 And Mid(docRef, 1, 1) <> "*" Then hasInvalidAddress = True
            End If
            'VERIFICA SE MAILINGLIST ESISTE
            For mailIndex = 1 To 50
                ' Runs for every record, including those without a reference. It stops at the
                ' first match or the first empty slot, so once all 50 slots hold other addresses a
                ' new one is not recorded.
                If _categories(mailIndex, 1) = Trim(UCase(mailAddress)) Then Exit For
                If _categories(mailIndex, 1) = "" Then _categories(mailIndex, 1) = Trim(UCase(mailAddress)) : _categories(mailIndex, 2) = "" : _categories(mailIndex, 3) = "" : Exit For
            Next
            Apollo.ApolloAPI.sx_Skip(1)
        Loop

        _dataRowCount = entryCount
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
        Apollo.ApolloAPI.sx_Close()
        ' The warning is shown once, after the whole table has been read.
        If hasInvalidAddress = True Then QuickMastro.MsgBoxOverrides.MsgBox("Non tutti gli indirizzi sono validi." & vbCrLf & "Sono stati omessi!", MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
    End Sub

    Private Sub GrowDataRows()
        Dim rowBound As Integer = _dataRows.GetUpperBound(0)
        Dim colBound As Integer = _dataRows.GetUpperBound(1)
        ' A VB bound is the last index, so a bound of 1000 becomes 2000. The copy is done by hand
        ' because ReDim Preserve can only resize the last dimension. Every cell, row 0 included,
        ' is copied and the column bound is unchanged.
        Dim grown(rowBound * 2, colBound) As String
        For r As Integer = 0 To rowBound
            For c As Integer = 0 To colBound
                grown(r, c) = _dataRows(r, c)
            Next
        Next
        _dataRows = grown
    End Sub

End Class
End Namespace
