' Saves the import settings entered on this form into record-based tables, field by field, by
' moving to a record number and replacing named fields with the byte form of control text.
' ExportVatCodes writes three codes into record 1 and then the rate grid into records 1 through 25
' before reloading that grid. RegistraContiPredefinitiFV fills four tables in turn: it rewrites
' the flag/name pairs, places account codes at fixed record positions, copies the four combo
' values into session state, and matches rate grid keys against stored codes. Each table is closed
' before the next is opened.
Imports Apollo.ApolloAPI
Imports ApolloFormatting.ByteConverter
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Record positions 1 to 4 of the M101_ARCR field take these four combo texts in this order,
    ''' and the same texts are copied into session state.
    ''' </summary>
    Public WithEvents cmbMastroClientiReg1 As ComboBox
    Public WithEvents cmbMastroClientiReg4 As ComboBox
    Public WithEvents cmbMastroClientiReg3 As ComboBox
    Public WithEvents cmbMastroClientiReg2 As ComboBox

    Private Sub ExportVatCodes()

        ' If the table does not open, nothing is written, but the grid below is still reloaded.
        If Data.BatchRunner.OpenReportAmountColumnTable(gc_MAIN_ROUTINE, True) Then
            sx_Go(1)
            sx_Replace("M102_CODR", 1024, ToDefaultBytes(txtCodCASSA.Text))
            sx_Replace("M102_CODIL", 1024, ToDefaultBytes(txtCodIVA_INDETRAIB.Text))
            sx_Replace("M102_CODID", 1024, ToDefaultBytes(txtCodIVADIFF_VEN.Text))
            Dim i As Integer = 0
            ' Record i receives grid row i-1, and any missing record up to 25 is appended, so
            ' records 1 to 25 always exist afterwards. Existing records past 25 are also visited
            ' and blanked. The loop stops only at the first missing record after 25. With a 3-row
            ' grid, records 1 to 3 get rows 0 to 2, and records 4 to 25 get empty rate and
            ' percent.
            Do
                i += 1
                sx_Go(i)
                If sx_Eof() <> 0 Then
                    If i > 25 Then
                        Exit Do
                    Else
                        sx_AppendBlank()
                    End If
                End If
                Dim y As Integer = i - 1
                If y <= DGW_ABB_ALIQIVA.RowCount - 1 Then

                    Dim rAliq = DGW_ABB_ALIQIVA.TextMatrix(y, 0)
                    Dim rPerc = DGW_ABB_ALIQIVA.TextMatrix(y, 2)
                    sx_Replace("M102_ALR", 1024, ToDefaultBytes(rAliq))
                    sx_Replace("M102_PERCR", 1024, ToDefaultBytes(rPerc))

                Else
                    sx_Replace("M102_ALR", 1024, ToDefaultBytes(gc_StringEmpty))
                    sx_Replace("M102_PERCR", 1024, ToDefaultBytes(gc_StringEmpty))

                End If
            Loop
            sx_Close()
        End If
        ' This runs whether or not the save happened, so the grid shows what the table now holds.
        LoadAliquotGrid(True)
    End Sub

    Private Sub RegistraContiPredefinitiFV()

        Try
            ' The result of this open is not checked; the record work below runs on whatever table
            ' is current.
            Data.BatchRunner.TryOpenUniqueFile(SessionState.AppState.DefaultFilter, gc_MAIN_ROUTINE, c_main_ExecProc & " " & sc_ProcReadNomiFlagsAgenziaFV)
            Dim lCnt As Long = sx_RecCount()

            Dim myLine As Long = 1
            Dim i As Long
            With gridCodiceValore
                ' This needs at least two grid rows; a single-row grid writes nothing, so the
                ' cleanup loop then empties every record.
                If .RowCount - 1 > 0 Then
                    For z As Long = 0 To .RowCount - 1
                        Dim rFlagELE As String = .TextMatrix(z, 0).Trim
                        Dim rNome As String = .TextMatrix(z, 1).Trim
                        ' Rows with an empty flag are skipped without using a record, so the
                        ' stored pairs stay contiguous from record 1. For example, grid rows A,
                        ' blank, C become records 1 and 2.
                        If rFlagELE <> "" Then
                            sx_Go(myLine)
                            If sx_Eof() <> 0 Then sx_AppendBlank()
                            sx_Replace("M106_NOMEFLAGELE", 1024, ToDefaultBytes(rFlagELE))
                            sx_Replace("M106_NOMESULGESTIONALE", 1024, ToDefaultBytes(rNome))
                            myLine += 1
                        End If
                    Next
                End If
            End With

            i = 1
            ' Records from myLine onward are left over from an earlier save. They are blanked here
            ' and then deleted by the empty-pair test. Written records keep a non-empty flag, so
            ' they survive.
            Do
                sx_Go(i)
                If sx_Eof() <> 0 Then Exit Do
                If i >= myLine Then
                    sx_Replace("M106_NOMEFLAGELE", 1024, ToDefaultBytes(""))
                    sx_Replace("M106_NOMESULGESTIONALE", 1024, ToDefaultBytes(""))
                End If
                Dim rFlag As String = sx_GetString("M106_NOMEFLAGELE").Trim
                Dim rNomeSulg As String = sx_GetString("M106_NOMESULGESTIONALE").Trim
                If rFlag = "" And rNomeSulg = "" Then sx_Delete()
                i += 1
            Loop
            sx_Pack()
            sx_Close()

            ' Record 1 holds three codes. Record 2 holds two. Records 3 and 4 hold only their
            ' combo value.
            If Data.BatchRunner.OpenReportExtraColumnAGTable(gc_MAIN_ROUTINE, True) Then
                sx_Go(1)
                sx_Replace("M101_RITCO", 1024, ToDefaultBytes(txtCodRicContributi.Text))
                sx_Replace("M101_ARCR", 1024, ToDefaultBytes(cmbMastroClientiReg1.Text))
                sx_Replace("M101_RITCO3", 1024, ToDefaultBytes(txtCodRitenute.Text))
                sx_Go(2)
                sx_Replace("M101_RITCO", 1024, ToDefaultBytes(txtCodBolli.Text))
                sx_Replace("M101_ARCR", 1024, ToDefaultBytes(cmbMastroClientiReg2.Text))
                sx_Go(3)
                sx_Replace("M101_ARCR", 1024, ToDefaultBytes(cmbMastroClientiReg3.Text))
                sx_Go(4)
                sx_Replace("M101_ARCR", 1024, ToDefaultBytes(cmbMastroClientiReg4.Text))
                sx_Close()

                ' The session values are updated only when the table opened, so they match what
                ' was stored.
                SessionState.AppState.TaxCode = cmbMastroClientiReg1.Text
                SessionState.AppState.VatNumber = cmbMastroClientiReg2.Text
                SessionState.AppState.txtMastroReg3 = cmbMastroClientiReg3.Text
                SessionState.AppState.txtMastroReg4 = cmbMastroClientiReg4.Text
            End If

            If Data.BatchRunner.OpenReportAmountColumnTable(gc_MAIN_ROUTINE, True) Then
                ' Record 1 gets its M102_CODIL from the incassi text box. The loop below
                ' overwrites M102_CODIL only from record 2 onward.
                sx_Go(1)
                sx_Replace("M102_CODID", 1024, ToDefaultBytes(txtCodIVAVEN.Text))
                sx_Replace("M102_CODIL", 1024, ToDefaultBytes(txtCodIncassi.Text))
                sx_Replace("M102_RDPG1", 1024, ToDefaultBytes(txtCodRicavoPred1.Text))
                sx_Go(2)
                sx_Replace("M102_RDPG1", 1024, ToDefaultBytes(txtCodRicavoPred2.Text))
                sx_Go(3)
                sx_Replace("M102_RDPG1", 1024, ToDefaultBytes(txtCodRicavoPred3.Text))
                sx_Go(4)
                sx_Replace("M102_RDPG1", 1024, ToDefaultBytes(txtCodRicavoPred4.Text))
                sx_Go(5)
                sx_Replace("M102_RDPG1", 1024, ToDefaultBytes(txtCodRicavoNonRit.Text))

                Dim k As Integer = 0
                ' As in ExportVatCodes, records up to 25 are created as needed. Record k takes
                ' gridAbbModInc row k-2 and gridIBAN row k-1. For example, record 3 gets row 1 of
                ' the first grid and row 2 of the second. The IBAN is uppercased.
                Do
                    k += 1
                    sx_Go(k)
                    If sx_Eof() <> 0 Then
                        If k > 25 Then
                            Exit Do
                        Else
                            sx_AppendBlank()
                        End If
                    End If

                    If k > 1 Then
                        Dim rAliq = gridAbbModInc.TextMatrix(k - 2, 1).Trim
                        sx_Replace("M102_CODIL", 1024, ToDefaultBytes(rAliq))
                    End If
                    Dim rIban As String = gridIBAN.TextMatrix(k - 1, 0).Trim.ToUpper
                    Dim rIbanBIC As String = gridIBAN.TextMatrix(k - 1, 1).Trim
                    sx_Replace("M102_NMES", 1024, ToDefaultBytes(rIban))
                    sx_Replace("M102_NFES", 1024, ToDefaultBytes(rIbanBIC))

                Loop
                sx_Close()
            End If

            If Data.BatchRunner.OpenReportDateColumnTable(gc_MAIN_ROUTINE, True) Then
                ' Grid columns 1, 3, 5 and 7 are written. A row's key is compared with M102_CODID
                ' in each record from 1 onward. Only the first matching record is updated, and a
                ' key with no match writes nothing.
                With gridAliqRicavi
                    For r As Integer = 0 To .RowCount - 1
                        Dim bKey As String = .TextMatrix(r, 0).Trim
                        Dim reqRap As String = .TextMatrix(r, 1).Trim
                        Dim reqRip As String = .TextMatrix(r, 3).Trim
                        Dim retRap As String = .TextMatrix(r, 5).Trim
                        Dim retRip As String = .TextMatrix(r, 7).Trim
                        If bKey <> "" Then
                            Dim z As Integer = 1
                            Do
                                sx_Go(z)
                                If sx_Eof() <> 0 Then Exit Do
                                Dim ms As String = sx_GetString("M102_CODID").Trim
                                If bKey = ms Then
                                    sx_Replace("M102_ARREQ", 1024, ToDefaultBytes(reqRap))
                                    sx_Replace("M102_IMR", 1024, ToDefaultBytes(reqRip))
                                    sx_Replace("M102_RDPG1", 1024, ToDefaultBytes(retRap))
                                    sx_Replace("M102_SCNBL", 1024, ToDefaultBytes(retRip))
                                    Exit Do
                                End If
                                z += 1
                            Loop
                        End If
                    Next
                End With
                sx_Close()
            End If
        Catch ex As Exception
            ' The error is shown. The close is then attempted, and any failure from it is ignored
            ' so the message stays the last thing the user sees.
            MsgBoxOverrides.MsgBox(ex.Message, vbCritical, "RegistraContiPredefinitiFV")
            Try
                sx_Close()
            Catch
            End Try
        End Try

    End Sub

End Class
End Namespace
