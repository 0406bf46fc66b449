' Deletes stored documents named in the import grid after the user confirms each one, then reloads
' the list for the active import mode. ImportRecords walks the grid rows marked "DPC" and picks
' the key column from the pubIsAcquisti, pubIsCorrispettivi and pubIsDocCommOnline flags. The sx_
' calls act on the Documenti table opened just before them, so they run in a fixed order: open,
' set order, seek, delete, pack, close. A shared flag records whether any table was opened, so
' that one reload runs at the end.
Imports System.Web.Services
Imports System.Linq.Enumerable
Imports Newtonsoft.Json
Imports GemBox.Spreadsheet
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Math
Imports System.Data.SqlClient
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form


    Private Sub ImportRecords(sender As Object, e As EventArgs)
        ' Holds the key of the previously processed row. It starts as "DPC" rather than empty, so
        ' the first row is compared against that text.
        Dim PartitaIvaCorrente = "DPC"
        Dim docAggTivi = False
        Dim codice = ""
        For riga As Integer = 0 To DGWLista.RowCount - 1

            codice = DGWLista.TextMatrix(riga, 0).Trim
            ' Rows with any other first-column value are skipped silently. An empty key shows an
            ' error, but the loop goes on to the next row.
            If codice = "DPC" Then
                Dim Num_Documento = DGWLista.TextMatrix(riga, BaseColumn + 3)
                Dim Data_Documento = DGWLista.TextMatrix(riga, BaseColumn + 4)
                Dim Data_RegCorrisp = DGWLista.TextMatrix(riga, BaseColumn + 6)

                Dim vCaus = DGWLista.TextMatrix(riga, BaseColumn + 14).Trim
                Dim vNoChiave = DGWLista.TextMatrix(riga, BaseColumn + 18).Trim

                ' In online-commerce and receipt modes the key and the date shown in the prompt
                ' both come from the column after BaseColumn. The prompt therefore repeats the key
                ' as the date, and the unmapped check is switched off.
                If pubIsDocCommOnline Then
                    vCaus = DGWLista.TextMatrix(riga, BaseColumn + 1).Trim
                    Data_Documento = DGWLista.TextMatrix(riga, BaseColumn + 1).Trim
                    vNoChiave = ""
                End If

                If pubIsCorrispettivi Then
                    vCaus = DGWLista.TextMatrix(riga, BaseColumn + 1).Trim
                    Data_Documento = DGWLista.TextMatrix(riga, BaseColumn + 1).Trim
                    vNoChiave = ""
                End If

                If pubIsAcquisti Then
                    vNoChiave = ""
                End If


                If vCaus = "" Then
                    MsgBox("Codice nel documento vuoto.", MsgBoxStyle.Critical + vbOKOnly, "Errore!")
                Else
                    If vNoChiave <> "" Then
                        MsgBox("Impossibile importare i dati. Presenti dei mapping non associati.", MsgBoxStyle.Critical + vbOKOnly, "Errore!")
                        ' This leaves the whole loop, so later rows are not processed; the list
                        ' is still reloaded below if earlier rows were already deleted.
                        Exit For
                    Else
                        Dim ins_Instr = False
                        ' In receipt mode, consecutive rows with the same key get one prompt. For
                        ' keys A, A, B, only the first A and B are prompted, and the second A is
                        ' not deleted again.
                        If PartitaIvaCorrente = vCaus And pubIsCorrispettivi Then
                            ins_Instr = True
                        End If

                        PartitaIvaCorrente = vCaus
                        If Not ins_Instr Then
                            ' DefaultButton2 makes No the default, so pressing Enter skips this
                            ' document.
                            If MsgBox("Verifico documento n." & Num_Documento & " emesso in data " & Data_Documento & vbTab & Data_RegCorrisp, MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, "Errore!") = MsgBoxResult.Yes Then
                                If pubIsAcquisti Then
                                    '-------------------------------------------------------------------------ACQUISTi
                                    If Global.Data.BatchRunner.AcquirePrimaryHandle("Documenti") <> 0 Then
                                        If sx_Seek(vCaus) <> 0 Then
                                            sx_Delete()
                                            ' Pack runs after each single delete, before the table
                                            ' is closed.
                                            sx_Pack()
                                        End If
                                        sx_Close()
                                        ' Set whenever the table opened, even if the seek found
                                        ' nothing, so the reload below still runs.
                                        docAggTivi = True
                                    End If
                                Else
                                    If pubIsCorrispettivi Or pubIsDocCommOnline Then
                                        If Global.Data.BatchRunner.AcquireTertiaryHandle("Documenti") <> 0 Then
                                            sx_SetOrder(sx_TagArea("1"))
                                            If sx_Seek(vCaus) <> 0 Then
                                                sx_Delete()
                                                sx_Pack()
                                            End If
                                            sx_Close()
                                            docAggTivi = True
                                        End If
                                    Else
                                        If Global.Data.BatchRunner.OpenFileWithRetry("Documenti") <> 0 Then
                                            sx_SetOrder(sx_TagArea("3"))
                                            If sx_Seek(vCaus) <> 0 Then
                                                sx_Delete()
                                                sx_Pack()
                                            End If
                                            sx_Close()
                                            docAggTivi = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' A single reload for the mode runs after the loop, including when the loop was left early
        ' by the unmapped-mapping error.
        If docAggTivi Then
            If pubIsAcquisti Then
                LoadDataFA()
            Else
                If pubIsCorrispettivi Then
                    RefreshImportList()
                Else
                    If pubIsDocCommOnline Then
                        ImportXmlByDateRange()
                    Else
                        StartImport()
                    End If
                End If
            End If
        End If
    End Sub


End Class
End Namespace
