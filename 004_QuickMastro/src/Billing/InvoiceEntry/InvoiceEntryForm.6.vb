' Copies matching records from the ReportExtraColumnAFArea work area into the flexFatture invoice
' grid, starting at the work area's current record. ImportRows walks the records whose code field
' equals the given code. For each record it may write one header row, then seeks the series held
' in that record's description and writes every record of that series as follow-on rows. Grid rows
' are filled in order through the by-reference row counter. Each series scan moves the work-area
' pointer, so the pointer is restored to the outer record before advancing.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports App.VatDetails
Imports Data
Imports QuantityPrompts
Imports SessionState

Namespace Billing.InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

#Region "FATTURE"

    ''' <summary>
    ''' The row argument is the first grid row to fill. It is advanced once per written row, so on
    ''' return the caller holds the next free row. Filling stops at row 1000.
    ''' </summary>
    Private Sub ImportRows(ByVal code As String, ByRef row As Integer, ByVal extra As Integer, ByVal description As String)

        Dim serie As String
        Dim DescArOrd As String
        Dim qtaOrd As Decimal
        Dim prezzoOrd As String
        Dim unmiOrd As String
        Dim codivaOrd As String
        Dim scontoOrd As String
        Dim icpOrd As String
        Dim flagOrd As String
        Dim QtaDispOrd As Decimal
        Dim qtaFormatoOrd As Decimal

        Dim i As Integer, rec As Integer, cod As String
        Dim codCli As String
        Dim codUm As String

        Dim unmi As String, descUnmi As String
        Dim descCodUm As String
        Dim nRigaTxt As String
        Dim nRiga As Decimal
        Dim incrementoInterno As Decimal
        Dim moltFormato As Decimal
        ' Set only by the inner loop when it hits the row cap. This stops the outer loop from
        ' showing the same cap message a second time.
        Dim capShown As Boolean

        ' In modes 4 and 0 the multiplier is fixed at 1. Otherwise the user is asked for a
        ' quantity, and any value that is not positive is replaced by 1.
        If CDbl(AppState.RecentFiles(CurrentIndex)) = 4 Or CDbl(AppState.RecentFiles(CurrentIndex)) = 0 Then
            incrementoInterno = 1
        Else
            'variante per tappatura colonna moltipl su fatt differita
            Dim f As New QuantityDialog
            With f
                .lblDescrive.Text = Resources2.StringTable.GetString2(31408)
                .lblDescrive2.Text = Trim(description)
                .ShowDialog()
                incrementoInterno = .Quantity
                .Close()
            End With
            f.Dispose()
            If Not incrementoInterno > 0 Then incrementoInterno = 1

        End If

        ' The outer loop relies on the caller having positioned the work area on the first record
        ' to import. It ends at the first record whose code differs, at end of file, or at the row
        ' cap.
        Do
            If row > 1000 Then
                If Not capShown Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), vbCritical, Resources2.StringTable.GetString2(1720))
                Exit Do
            End If
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            unmi = Space(10)
            cod = sx_GetString(Resources2.StringTable.GetString2(31266))
            If code <> cod Then Exit Do

            descUnmi = sx_GetString(Resources2.StringTable.GetString2(31282))
            qtaOrd = CDec(sx_GetDouble(Resources2.StringTable.GetString2(28878)))
            unmiOrd = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
            icpOrd = sx_GetString(Resources2.StringTable.GetString2(31298))
            prezzoOrd = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(Resources2.StringTable.GetString2(31320)))
            scontoOrd = sx_GetString(Resources2.StringTable.GetString2(31342))
            codivaOrd = sx_GetString(Resources2.StringTable.GetString2(29026))
            flagOrd = sx_GetString(Resources2.StringTable.GetString2(31190))

            QtaDispOrd = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45670)))
            moltFormato = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45692)))
            qtaFormatoOrd = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45714)))

            ' The description field holds fixed-width parts. Characters 1–13 are the series key,
            ' 16–85 are the display text, and 86–95 are a numeric line value. Non-numeric text in
            ' that last part makes Val return 0.
            serie = Mid(descUnmi, 1, 13)
            DescArOrd = Mid(descUnmi, 16, 70)
            nRigaTxt = Trim(Mid(descUnmi, 86, 10))
            nRiga = CDec(Val(nRigaTxt))
            ' A header row is written only for records whose flag matches this value. When a
            ' record for client code plus item code is found in the other work area, its quantity
            ' replaces the one just read.
            If icpOrd = Resources2.StringTable.GetString2(31520) Then
                sx_Select(CShort(BatchRunner.Counter64))
                codCli = txtCliente.Text
                If sx_Seek(codCli & code) <> 0 Then
                    qtaOrd = CDec(sx_GetDouble(Resources2.StringTable.GetString2(31378)))
                End If

                flexFatture.TextMatrix(row, 0) = code

                flexFatture.TextMatrix(row, 2) = CStr(incrementoInterno)

                flexFatture.TextMatrix(row, 3) = prezzoOrd ' prezzo

                flexFatture.TextMatrix(row, 4) = CStr(qtaOrd)

                flexFatture.TextMatrix(row, 5) = CStr(qtaOrd)
                flexFatture.TextMatrix(row, 6) = unmiOrd

                flexFatture.TextMatrix(row, 11) = ""
                flexFatture.TextMatrix(row, 12) = ""
                flexFatture.TextMatrix(row, 13) = Resources2.StringTable.GetString2(30566)

                flexFatture.TextMatrix(row, 1) = DescArOrd

                flexFatture.TextMatrix(row, 8) = scontoOrd
                row += 1
            End If
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            rec = sx_RecNo()
            If sx_Seek(serie) <> 0 Then
                ' i marks the first row of this series. Only that row receives the code, scaled
                ' quantity, price and VAT code. Later rows keep the placeholder values written
                ' just above.
                i = row
                Do
                    If row > 1000 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), vbCritical, Resources2.StringTable.GetString2(1720))
                        capShown = True
                        Exit Do
                    End If
                    sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    unmi = Space(10)
                    cod = sx_GetString(Resources2.StringTable.GetString2(31266))
                    If serie <> cod Then Exit Do

                    descUnmi = sx_GetString(Resources2.StringTable.GetString2(31282))
                    qtaOrd = CDec(sx_GetDouble(Resources2.StringTable.GetString2(28878)))
                    unmiOrd = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                    icpOrd = sx_GetString(Resources2.StringTable.GetString2(31298))
                    prezzoOrd = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(Resources2.StringTable.GetString2(31320)))
                    scontoOrd = sx_GetString(Resources2.StringTable.GetString2(31342))
                    codivaOrd = sx_GetString(Resources2.StringTable.GetString2(29026))
                    flagOrd = sx_GetString(Resources2.StringTable.GetString2(31190))
                    QtaDispOrd = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45670)))
                    moltFormato = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45692)))
                    qtaFormatoOrd = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45714)))

                    flexFatture.TextMatrix(row, 0) = Resources2.StringTable.GetString2(30530)
                    flexFatture.TextMatrix(row, 2) = ""
                    flexFatture.TextMatrix(row, 3) = ""
                    flexFatture.TextMatrix(row, 6) = ""
                    flexFatture.TextMatrix(row, 13) = ""

                    If i = row Then
                        flexFatture.TextMatrix(row, 0) = cod
                        ' The line value from the outer description is scaled by the multiplier.
                        ' For example, nRiga 3 with incrementoInterno 2 writes "6".
                        flexFatture.TextMatrix(row, 2) = CStr(nRiga * incrementoInterno)
                        flexFatture.TextMatrix(row, 3) = prezzoOrd
                        flexFatture.TextMatrix(row, 6) = ""
                        flexFatture.TextMatrix(row, 13) = codivaOrd
                    End If
                    flexFatture.TextMatrix(row, 4) = Resources2.StringTable.GetString2(1580)
                    flexFatture.TextMatrix(row, 5) = Resources2.StringTable.GetString2(1580)

                    flexFatture.TextMatrix(row, 7) = ""
                    flexFatture.TextMatrix(row, 11) = ""
                    flexFatture.TextMatrix(row, 12) = ""

                    flexFatture.TextMatrix(row, 9) = Resources2.StringTable.GetString2(1580)
                    flexFatture.TextMatrix(row, 10) = Resources2.StringTable.GetString2(1580)

                    flexFatture.TextMatrix(row, 1) = descUnmi

                    flexFatture.TextMatrix(row, 8) = scontoOrd
                    ' Val returns 0 for text that is not numeric, so only such unit codes go
                    ' through the VAT rate lookup.
                    If Val(unmiOrd) = 0 Then
                        codUm = unmiOrd
                        ' Only the first occurrence is replaced, because the count argument is 1.
                        codUm = Replace(codUm, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480), 1)
                        Dim frmIva As New VatRateForm
                        With frmIva
                            .SelectedCode = Trim(codUm)
                            .SelectedDescription = Resources2.StringTable.GetString2(30560)
                            Call .PopulateForm()
                            .IsClosing = False
                            ' The description is preset to a placeholder. If PopulateForm leaves
                            ' it unchanged, the code was not resolved, and the user picks a value
                            ' in the dialog.
                            If .SelectedDescription = Resources2.StringTable.GetString2(30560) Then
                                .ShowDialog()
                            End If
                            unmiOrd = .SelectedCode
                            descCodUm = .SelectedDescription
                            .Dispose()
                        End With
                        flexFatture.TextMatrix(row, 6) = unmiOrd
                        flexFatture.TextMatrix(row, 7) = descCodUm
                    End If

                    row += 1
                    sx_Skip(1)
                    ' The series scan ends at the first record of another series or at end of
                    ' file.
                    If sx_Eof() <> 0 Then Exit Do
                Loop While True
            End If
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            sx_Go(rec)
            sx_Skip(1)
            If sx_Eof() <> 0 Then Exit Do

        Loop While True

        ' After import in modes 4 and 0, the cursor moves to the first column of the next free
        ' row. In the other modes it stays on the current row and moves to column 2, where the
        ' multiplier is written.
        If CDbl(AppState.RecentFiles(CurrentIndex)) = 4 Or CDbl(AppState.RecentFiles(CurrentIndex)) = 0 Then
            flexFatture.NextCurrentRow = row
            flexFatture.NextCurrentCol = 0
        Else
            flexFatture.NextCurrentCol = 2
        End If

    End Sub

#End Region

End Class
End Namespace
