' Drives an installment schedule form: the constructor themes the controls and reads two values
' from the first record of a table opened through BatchRunner, and the handlers fill a grid with
' due dates, day offsets and amounts. The interval checkboxes clear one another, and the fixed
' ones write a count into txtRateUguali, which BuildSchedule later reads to decide how many grid
' rows share the total. BuildSchedule runs on cmdApplica and first splits the total over the rows,
' then writes dates and days for whichever interval option is checked. The cancel handler raises
' IsClosing before closing the form.
Imports Apollo
Imports AmountTools
Imports CodeValues
Imports ControlTheming
Imports Data
Imports Formatting

Namespace Invoicing
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

#Region "zoom"
    ''' <summary>
    ''' Grid filled by BuildSchedule: column 0 holds the due date text, column 1 the installment
    ''' amount and column 2 the day offset from the registration date.
    ''' </summary>
    Public WithEvents FlexScadenze As UC_FLEXGRID.UC_DataGridView
#End Region

    ''' <summary>
    ''' Filled in the constructor from the first record of the table, trimmed; stays empty when the
    ''' table does not open.
    ''' </summary>
    Public CompanyCode As String = ""
    Public ClientCode As String = ""
    Public ReferenceCode As String = ""
    ''' <summary>
    ''' Set by CloseForm just before Close, so it is already True while the form's closing events
    ''' run.
    ''' </summary>
    Private IsClosing As Boolean = False
    Private ExitKeyCode As Integer = 0
    Public ApplyRates As Boolean = False
    Public IncludeAll As Boolean = False


    Public Sub New()

        InitializeComponent()
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        AppHelpers.StyleStatusBar(Me.StatusBar1)
        CreditNote = False
        DefaultAmount = 0
        IsDirty = False
        CustomerCode = ""
        _focusPending = True

        ' The table is opened, moved to record 1, read and closed in that order; if opening
        ' returns anything but True, CompanyCode and LinkedDescription are not assigned here. The
        ' field names come from string table entries.
        If BatchRunner.OpenReportAmountColumnTable("", True) = True Then
            ApolloAPI.sx_Go(1)
            CompanyCode = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(318292)).Trim()
            LinkedDescription = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320646))
            ApolloAPI.sx_Close()
        End If
        AllAccounts = False
    End Sub

    ''' <summary>
    ''' The total field can be edited only while chkTotale is checked; otherwise it is read-only and
    ''' disabled, and BuildSchedule splits the value already shown.
    ''' </summary>
    Private Sub ToggleTotalEditable(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTotale.CheckStateChanged
        If chkTotale.Checked = True Then
            txtTotale.ReadOnly = False : txtTotale.Enabled = True
        Else
            txtTotale.ReadOnly = True : txtTotale.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The interval options act as a group: checking one unchecks the others. Unchecking fires
    ''' their handlers too, but those do nothing when unchecked, so no loop forms. This one writes
    ''' "1" into txtRateUguali, the count BuildSchedule uses to split the total.
    ''' </summary>
    Private Sub chkRate2_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRate2.CheckStateChanged
        If chkRate2.Checked = True Then
            chkRate3.Checked = False : chkRate4.Checked = False : chkRateNN.Checked = False
            txtRateUguali.Text = "1"
        End If
    End Sub

    ''' <summary>
    ''' Same exclusion as chkRate2; writes "2" as the count for the amount split.
    ''' </summary>
    Private Sub Rate3CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRate3.CheckStateChanged
        If chkRate3.Checked = True Then
            chkRate2.Checked = False : chkRate4.Checked = False : chkRateNN.Checked = False
            txtRateUguali.Text = "2"
        End If
    End Sub

    ''' <summary>
    ''' Same exclusion as chkRate2; writes "3" as the count for the amount split.
    ''' </summary>
    Private Sub Rate4CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRate4.CheckStateChanged
        If chkRate4.Checked = True Then
            chkRate2.Checked = False : chkRate3.Checked = False : chkRateNN.Checked = False
            txtRateUguali.Text = "3"
        End If

    End Sub

    ''' <summary>
    ''' Clears the fixed options but leaves txtRateUguali as typed, so the user's own count drives
    ''' the amount split.
    ''' </summary>
    Private Sub RateNNCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRateNN.CheckStateChanged
        If chkRateNN.Checked = True Then
            chkRate2.Checked = False : chkRate3.Checked = False : chkRate4.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Fills FlexScadenze in two passes: first amounts from txtTotale split over the count in
    ''' txtRateUguali, then dates and day offsets from txtDatReg for the checked interval option.
    ''' Each pass writes only its own columns, so a pass that doesn't run leaves the earlier grid
    ''' contents in place.
    ''' </summary>
    Private Sub BuildSchedule(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplica.Click
        Dim xNumRate As Integer
        Dim xPrimaData As String
        Dim xTotaleRata As Decimal
        Dim nTotDaDistribuire As Decimal
        Dim nTotDecimali As Decimal
        Dim xData As String
        Dim dData As Date

        Dim ri As Integer
        'valorizzo le righe della flex
        xNumRate = Val(Trim(txtRateUguali.Text))
        With FlexScadenze
            If (xNumRate > 0) Then

                TotalAmount = Val(AmountFormatter.NormalizeDecimalText(txtTotale.Text))
                ' Example: a total of 100 over 3 rows gives Math.Round(33.333…, 2) = 33.33 per row
                ' and a remainder of 100 − 99.99 = 0.01.
                nTotDaDistribuire = Math.Round((CType(TotalAmount, Decimal) / CType(xNumRate, Decimal)), 2)
                nTotDecimali = TotalAmount - (nTotDaDistribuire * CType(xNumRate, Decimal))
                ' Rows within the count get the rounded share, and the first also takes the
                ' remainder (33.34, 33.33, 33.33 in the example above), so the amounts add back to
                ' the total; rows past the count are set to zero.
                For ri = 0 To .RowCount - 1
                    xTotaleRata = 0
                    If ri < xNumRate Then
                        xTotaleRata = nTotDaDistribuire
                        If ri = 0 Then
                            xTotaleRata = nTotDaDistribuire + nTotDecimali
                        End If
                    End If
                    ' The decimal goes through the text normalizer and Val, then is formatted with
                    ' two decimals.
                    .TextMatrix(ri, 1) = AmountFormatter.FormatDecimal(Val(AmountFormatter.NormalizeDecimalText(xTotaleRata)), 2)
                Next ri
            End If
            ' The CType calls from String to Date below parse with the current culture and throw
            ' InvalidCastException if the registration date text is not a valid date.
            xPrimaData = txtDatReg.Text

            'giorni rata 'prima data
            If chkRateNN.Checked = True Then
                Dim tNumGiorniRate As Integer
                Dim nTotGiorni As Integer
                tNumGiorniRate = Val(Trim(txtGiorniRate.Text))

                nTotGiorni = 0
                ' Each row gets a running offset: with an interval of 30 and four rows that is 30,
                ' 60, 90, 120. The loop covers every grid row, not only the count from
                ' txtRateUguali.
                For ri = 0 To .RowCount - 1
                    .TextMatrix(ri, 2) = "" 'giorni
                    nTotGiorni = nTotGiorni + tNumGiorniRate
                    ' Once the running total reaches 1000 days, the row's day cell stays cleared
                    ' and its date cell keeps its previous text.
                    If nTotGiorni < 1000 Then
                        .TextMatrix(ri, 2) = Trim(Str(nTotGiorni)) 'giorni
                        dData = DateAdd(DateInterval.Day, nTotGiorni, CType(xPrimaData, Date))
                        ' Day, month and year are formatted with format strings from the string
                        ' table and joined with slashes.
                        xData = dData.Day.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Month.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Year.ToString(Resources2.StringTable.GetString2(486))
                        If chkFineMese.Checked = True Then
                            ' When chkFineMese is checked, the date comes from
                            ' DataHelper.AddDaysToDate instead of the plain day addition above.
                            xData = DataHelper.AddDaysToDate(xPrimaData, Val(nTotGiorni))
                        End If
                        .TextMatrix(ri, 0) = xData
                    End If
                Next ri
            End If

            ' The fixed options use 30-day steps from the registration date. This one writes rows
            ' 0 and 1 directly, so the grid needs at least two rows; later rows keep their earlier
            ' dates and days.
            If chkRate2.Checked = True Then
                Dim xDat1Rata As String
                Dim xDat2Rata As String

                dData = DateAdd(DateInterval.Day, 30, CType(xPrimaData, Date))
                xDat1Rata = dData.Day.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Month.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Year.ToString(Resources2.StringTable.GetString2(486))

                dData = DateAdd(DateInterval.Day, 60, CType(xPrimaData, Date))
                xDat2Rata = dData.Day.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Month.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Year.ToString(Resources2.StringTable.GetString2(486))

                If chkFineMese.Checked = True Then
                    xDat1Rata = DataHelper.AddDaysToDate(xPrimaData, 30)
                    xDat2Rata = DataHelper.AddDaysToDate(xPrimaData, 60)
                End If

                .TextMatrix(0, 2) = "30"
                .TextMatrix(1, 2) = "60"

                .TextMatrix(0, 0) = xDat1Rata
                .TextMatrix(1, 0) = xDat2Rata

            End If

            ' Offsets 30, 60 and 90 go into rows 0 to 2, so the grid needs at least three rows.
            If chkRate3.Checked = True Then
                Dim xDat1Rata As String
                Dim xDat2Rata As String
                Dim xDat3Rata As String

                dData = DateAdd(DateInterval.Day, 30, CType(xPrimaData, Date))
                xDat1Rata = dData.Day.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Month.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Year.ToString(Resources2.StringTable.GetString2(486))

                dData = DateAdd(DateInterval.Day, 60, CType(xPrimaData, Date))
                xDat2Rata = dData.Day.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Month.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Year.ToString(Resources2.StringTable.GetString2(486))

                dData = DateAdd(DateInterval.Day, 90, CType(xPrimaData, Date))
                xDat3Rata = dData.Day.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Month.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Year.ToString(Resources2.StringTable.GetString2(486))

                If chkFineMese.Checked = True Then
                    xDat1Rata = DataHelper.AddDaysToDate(xPrimaData, 30)
                    xDat2Rata = DataHelper.AddDaysToDate(xPrimaData, 60)
                    xDat3Rata = DataHelper.AddDaysToDate(xPrimaData, 90)
                End If

                .TextMatrix(0, 2) = "30"
                .TextMatrix(1, 2) = "60"
                .TextMatrix(2, 2) = "90"

                .TextMatrix(0, 0) = xDat1Rata
                .TextMatrix(1, 0) = xDat2Rata
                .TextMatrix(2, 0) = xDat3Rata

            End If

            ' Offsets 30 through 120 go into rows 0 to 3, so the grid needs at least four rows.
            If chkRate4.Checked = True Then
                Dim xDat1Rata As String
                Dim xDat2Rata As String
                Dim xDat3Rata As String
                Dim xDat4Rata As String

                dData = DateAdd(DateInterval.Day, 30, CType(xPrimaData, Date))
                xDat1Rata = dData.Day.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Month.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Year.ToString(Resources2.StringTable.GetString2(486))

                dData = DateAdd(DateInterval.Day, 60, CType(xPrimaData, Date))
                xDat2Rata = dData.Day.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Month.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Year.ToString(Resources2.StringTable.GetString2(486))

                dData = DateAdd(DateInterval.Day, 90, CType(xPrimaData, Date))
                xDat3Rata = dData.Day.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Month.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Year.ToString(Resources2.StringTable.GetString2(486))

                dData = DateAdd(DateInterval.Day, 120, CType(xPrimaData, Date))
                xDat4Rata = dData.Day.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Month.ToString(Resources2.StringTable.GetString2(498)) + "/" + dData.Year.ToString(Resources2.StringTable.GetString2(486))

                If chkFineMese.Checked = True Then
                    xDat1Rata = DataHelper.AddDaysToDate(xPrimaData, 30)
                    xDat2Rata = DataHelper.AddDaysToDate(xPrimaData, 60)
                    xDat3Rata = DataHelper.AddDaysToDate(xPrimaData, 90)
                    xDat4Rata = DataHelper.AddDaysToDate(xPrimaData, 120)
                End If

                .TextMatrix(0, 2) = "30"
                .TextMatrix(1, 2) = "60"
                .TextMatrix(2, 2) = "90"
                .TextMatrix(3, 2) = "120"

                .TextMatrix(0, 0) = xDat1Rata
                .TextMatrix(1, 0) = xDat2Rata
                .TextMatrix(2, 0) = xDat3Rata
                .TextMatrix(3, 0) = xDat4Rata

            End If

        End With
    End Sub


    ''' <summary>
    ''' Raises IsClosing first so that the flag is already set when Close runs the form's closing
    ''' events.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        IsClosing = True
        Me.Close()
    End Sub

End Class
End Namespace
