' Turns the rows of the flexFatture grid into paged document records through the Apollo sx_ calls.
' Consecutive non-empty rows that share the values of columns 14 to 18 form one document. For each
' group, SaveDocuments copies the rows into the 1-based module arrays, then appends one record per
' 16 rows; every record repeats the same header fields and the group's row count and adds
' fixed-width row lines. GetLastDocNum and BatchRunner.RunSecondaryScanWithRetry run before each
' group, and the record key is rebuilt each time from pubNUMREGISTRO and txtNumFT.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_FT_Add_OrdiniRicorrenti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-row layout records for the current group, filled from index 1 up to the group's row
    ''' count; SaveDocuments never uses index 0.
    ''' </summary>
    Private _invoiceRows() As Accounting.RecordExporter.StringLayoutTwo
    ''' <summary>
    ''' Per-row amount: 500 plus column 12 when column 11 starts with the marker string, otherwise
    ''' column 11 formatted as an amount.
    ''' </summary>
    Private _rowAmounts() As Double
    ''' <summary>
    ''' Trimmed grid columns 14 to 18 for each row, one array per column, indexed like _invoiceRows.
    ''' </summary>
    Private _keyPart14() As String
    Private _keyPart15() As String
    Private _keyPart17() As String
    Private _keyPart16() As String
    Private _keyPart18() As String

    Public WithEvents txtDataDoc As mrTextbox.mrTextbox
    Public WithEvents txtNumFT As mrTextbox.mrTextbox
    Public WithEvents txtNOTE1 As mrTextbox.mrTextbox

#Region "Controlli Maschera"
    ''' <summary>
    ''' Validates the customer and the date, then writes one set of records per group of grid rows.
    ''' </summary>
    Private Sub SaveDocuments(ByVal sender As System.Object)

        ' Stays True for the whole save; it is reset only at the end of the normal path, not on
        ' the early exits.
        IsInitializing = True
        RecalculateInvoiceTotals()

        If Trim(txtCliente.Text) = "" Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29288), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            sender = 99
            Exit Sub
        End If

        If Not IsDate(txtDataDoc.Text) Then
            Dim FTF As New Dialogs.MessageDialog

            FTF.lblTesto.Text = Resources2.StringTable.GetString2(29392)
            txtDataDoc.Focus()
            FTF.ShowDialog()
            sender = 99
            Exit Sub
        End If

        Dim procedi As Boolean

        Dim NOTE1 As String
        Dim AML1 As String
        Dim AMLL1 As String
        Dim Vetto1 As String
        Dim Targa1 As String
        Dim riga As Integer

        procedi = True

        NOTE1 = ""
        AML1 = ""
        AMLL1 = ""
        Vetto1 = ""
        Targa1 = ""

        riga = 0

        ' One pass per group of rows sharing the same column 14 to 18 values.
        Do
            GetLastDocNum()

            Dim conta As Object = 0
            Dim idx_riga As Object
            Dim indexcnt As Object

            Dim cons_des As String
            Dim cons_etra As Object
            Dim KKE As Object

            With flexFatture
                ' The body always runs at least once, and the loop stops before the grid's last
                ' row (RowCount - 1).
                Do
                    Dim cella As Object = Trim(.TextMatrix(riga, 0))

                    ' Rows whose column 0 is blank are skipped without ending the group.
                    If Trim(cella) <> "" Then
                        ' The first filled row of a group sets the group key from columns 14 to
                        ' 18.
                        If procedi = True Then
                            NOTE1 = Trim(.TextMatrix(riga, 14))
                            AML1 = Trim(.TextMatrix(riga, 15))
                            AMLL1 = Trim(.TextMatrix(riga, 16))
                            Vetto1 = Trim(.TextMatrix(riga, 17))
                            Targa1 = Trim(.TextMatrix(riga, 18))
                            procedi = False
                        ElseIf Trim(.TextMatrix(riga, 14)) <> "" And Trim(.TextMatrix(riga, 15)) <> "" And Trim(.TextMatrix(riga, 16)) <> "" And Trim(.TextMatrix(riga, 17)) <> "" Then
                            If NOTE1 <> Trim(.TextMatrix(riga, 14)) Or AML1 <> Trim(.TextMatrix(riga, 15)) Or AMLL1 <> Trim(.TextMatrix(riga, 16)) Or Vetto1 <> Trim(.TextMatrix(riga, 17)) Or Targa1 <> Trim(.TextMatrix(riga, 18)) Then
                                procedi = True

                                ' riga is not advanced here, so the differing row is read again as
                                ' the first row of the next group.
                                Exit Do
                            End If
                        End If

                        ' conta is incremented before use, so the group arrays are 1-based.
                        conta = conta + 1

                        _invoiceRows(conta).Field5 = Space(5)

                        _invoiceRows(conta).Field1 = .TextMatrix(riga, 0)
                        _invoiceRows(conta).Field2 = .TextMatrix(riga, 1)
                        _invoiceRows(conta).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(riga, 2))
                        _invoiceRows(conta).Field6 = .TextMatrix(riga, 3)

                        _invoiceRows(conta).Field3 = Formatting.AmountFormatter.FormatAmountText(.TextMatrix(riga, 5))
                        _invoiceRows(conta).Field4 = .TextMatrix(riga, 6)

                        _keyPart14(conta) = Trim(.TextMatrix(riga, 14)) 'NOTE
                        _keyPart15(conta) = Trim(.TextMatrix(riga, 15)) 'AML
                        _keyPart16(conta) = Trim(.TextMatrix(riga, 16)) 'AMLL
                        _keyPart17(conta) = Trim(.TextMatrix(riga, 17)) 'Vetto
                        _keyPart18(conta) = Trim(.TextMatrix(riga, 18)) 'Targa

                        Dim Prezzolotto As String = Trim(.TextMatrix(riga, 11))

                        ' Example: if column 11 starts with the marker and column 12 holds 3, the
                        ' amount is 503.
                        If UCase(Mid(Prezzolotto & Space(1), 1, 1)) = Resources2.StringTable.GetString2(106) Then
                            _rowAmounts(conta) = 500 + Val(.TextMatrix(riga, 12))
                        Else
                            _rowAmounts(conta) = Val(Formatting.AmountFormatter.FormatAmountText(.TextMatrix(riga, 11)))
                        End If

                        ' Column 7 is formatted as an amount only when Field4 is non-zero;
                        ' otherwise its trimmed text is kept.
                        If Val(_invoiceRows(conta).Field4) <> 0 Then
                            _invoiceRows(conta).Field10 = Formatting.AmountFormatter.FormatAmountText(.TextMatrix(riga, 7))
                        Else
                            _invoiceRows(conta).Field10 = Trim(.TextMatrix(riga, 7))
                        End If

                        ' The number of decimals comes from
                        ' SessionState.AppState.PaymentTermsDays.
                        _invoiceRows(conta).Field8 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(riga, 4), CShort(SessionState.AppState.PaymentTermsDays))

                        ' Columns 9 and 10 become one-character flags: the first string when the
                        ' value is zero, the second when it is not.
                        If Val(.TextMatrix(riga, 9)) = 0 Then
                            _invoiceRows(conta).Field7 = Resources2.StringTable.GetString2(1580)
                        Else
                            _invoiceRows(conta).Field7 = Resources2.StringTable.GetString2(16796)
                        End If

                        _invoiceRows(conta).Field9 = .TextMatrix(riga, 8)

                        If Val(.TextMatrix(riga, 10)) = 0 Then
                            _invoiceRows(conta).Field11 = Resources2.StringTable.GetString2(1580)
                        Else
                            _invoiceRows(conta).Field11 = Resources2.StringTable.GetString2(16796)
                        End If

                    End If

                    riga = riga + 1
                Loop While riga < .RowCount - 1
            End With

            ' No rows are left, so the outer loop ends; the closing and completion message below
            ' still run.
            If conta = 0 Then
                sender = 99
                Exit Do
            End If

            idx_riga = 1
            indexcnt = 1

            Data.BatchRunner.RunSecondaryScanWithRetry(Resources2.StringTable.GetString2(70), True)

            cons_des = Format(pubNUMREGISTRO, Resources2.StringTable.GetString2(1580)) & txtNumFT.Text

            cons_etra = txtNumFT.Text

            ' The seek key equals cons_des: the register number formatted, followed by the
            ' document number.
            KKE = Format(pubNUMREGISTRO, Resources2.StringTable.GetString2(1580)) & txtNumFT.Text

            If conta > 0 Then
                ' A record already exists under this key, so the save is abandoned for this and
                ' all later groups.
                If sx_Seek(KKE) <> 0 Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29518) + cons_etra, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    sx_CloseAll()
                    sender = 99
                    Exit Sub
                End If

                ' Each pass appends one page record holding up to 16 rows.
                Do
                    sx_Select(Data.BatchRunner.SecondPassCursor)

                    sx_AppendBlank()
                    sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    sx_Replace(Resources2.StringTable.GetString2(29616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cons_etra))
                    ' Two-character page number, starting at 1 for each group.
                    sx_Replace(Resources2.StringTable.GetString2(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatPaddedValue(indexcnt, 2)))
                    sx_Replace(Resources2.StringTable.GetString2(29648), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCliente.Text))
                    sx_Replace(Resources2.StringTable.GetString2(29664), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(pubNUMREGISTRO.ToString(Resources2.StringTable.GetString2(1580))))
                    sx_Replace(Resources2.StringTable.GetString2(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                    sx_Replace(Resources2.StringTable.GetString2(29694), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNOTE1.Text))
                    sx_Replace(Resources2.StringTable.GetString2(29708), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Targa1))
                    sx_Replace(Resources2.StringTable.GetString2(29728), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NOTE1))
                    sx_Replace(Resources2.StringTable.GetString2(29746), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AML1))
                    sx_Replace(Resources2.StringTable.GetString2(29764), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Mid(AMLL1, 1, 1)))

                    ' Both accepted values are folded to a single one before only the first
                    ' character is stored.
                    If Vetto1 = Resources2.StringTable.GetString2(8578) Or Vetto1 = Resources2.StringTable.GetString2(16796) Then
                        Vetto1 = Resources2.StringTable.GetString2(16796)
                    End If

                    sx_Replace(Resources2.StringTable.GetString2(29788), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Mid(Vetto1, 1, 1)))

                    ' Example with 35 rows: pages hold rows 1 to 16, 17 to 32 and 33 to 35;
                    ' idx_riga then reaches 49, which is greater than 35, and the loop ends.
                    For idx As Integer = idx_riga To idx_riga + 15

                        If idx <= conta Then
                            ' Slot numbers 1 to 16 within the page name the row field.
                            Dim idx_riga_cnt As Object = 1 + (idx - idx_riga)
                            ' Mid pads or truncates each field to a fixed width, for 167
                            ' characters in all. Field10 comes before Field9.
                            Dim MyAPDATA As Object = Mid(_invoiceRows(idx).Field1 & Space(13), 1, 13) & Mid(_invoiceRows(idx).Field2 & Space(70), 1, 70) & Mid(_invoiceRows(idx).Field3 & Space(16), 1, 16) & Mid(_invoiceRows(idx).Field4 & Space(10), 1, 10) & Mid(_invoiceRows(idx).Field5 & Space(5), 1, 5) & Mid(_invoiceRows(idx).Field6 & Space(5), 1, 5) & Mid(_invoiceRows(idx).Field7 & Space(1), 1, 1) & Mid(_invoiceRows(idx).Field8 & Space(16), 1, 16) & Mid(_invoiceRows(idx).Field10 & Space(16), 1, 16) & Mid(_invoiceRows(idx).Field9 & Space(7), 1, 7) & Mid(_invoiceRows(idx).Field11 & Space(1), 1, 1) & Mid(_invoiceRows(idx).Field12 & Space(7), 1, 7)
                            ' Thirty trailing spaces bring each row line to 197 characters.
                            MyAPDATA = MyAPDATA + Space(30)
                            sx_Replace(Resources2.StringTable.GetString2(29806) & Format(idx_riga_cnt, Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(MyAPDATA))
                        End If

                    Next

                    ' Every page stores the group's total row count, not the rows on that page.
                    sx_PutDouble(Resources2.StringTable.GetString2(29818), conta)
                    sx_Commit()

                    'pagina x pagina

                    idx_riga = idx_riga + 16
                    indexcnt = indexcnt + 1

                    If idx_riga > conta Then Exit Do
                Loop

                sx_Commit()

            End If

            ' Closed after each group; the outer loop repeats while a group break has left grid
            ' rows unread.
            sx_CloseAll()
        Loop While riga < flexFatture.RowCount - 1

        sx_CloseAll()
        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29838), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

        sender = MsgBoxResult.Ok

        IsInitializing = False

    End Sub
#End Region

End Class
End Namespace
