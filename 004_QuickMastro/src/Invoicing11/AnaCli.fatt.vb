Imports QuickMastro

Namespace Invoicing11
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub SearchByNumber(sender As Object, e As EventArgs) Handles cmdEmptyNumero.Click
        ' The three keys are the number and its neighbours padded to eight digits, e.g. 42 gives
        ' 00000041, 00000042 and 00000043.
        Dim recTot As Integer, MinusRec, PlusRec, strGoToRec As String

        'di seguito creo il nuovo numero, ricavato dalla visualizzazione nella maschera
        Dim NumDaCreareVal As Double = Val(InputBox("Inserisci il numero che desideri", "Creazione fattura", InvoiceNumberTextBox.Text))
        If NumDaCreareVal > Integer.MaxValue - 1 Then
            MsgBox("Il numero desiderato è troppo grande", vbCritical, "Creazione fattura")
            Exit Sub
        End If
        Dim NumDaCreare As Integer = CInt(Math.Max(NumDaCreareVal, 0))
        ' Val returns 0 for empty or non-numeric text, so a cancelled InputBox also stops here.
        If NumDaCreare < 1 Then
            MsgBox("Non puoi forzare un numero inferiore a 1", vbCritical, "Creazione fattura")
            Exit Sub
        End If
        'tolgo uno e vedo se trovo il numero di fattura meno 1
        MinusRec = (NumDaCreare - 1).ToString("00000000")
        'faccio lo stesso con +1
        PlusRec = (NumDaCreare + 1).ToString("00000000")
        'questo è il numero nel record
        strGoToRec = NumDaCreare.ToString("00000000")

        ' An ActionKind outside 1 to 4 runs none of these routines.
        Select Case ActionKind
            Case 1
                Data.BatchRunner.RunOrderFive("", True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
        End Select
        Dim query As String
        query = "PROGRE>'FT" & SessionState.AppState.ClientNote & "20' and PROGRE+ANNO+RIGA<='ZZZZZZZZZZ' " & "order by PROGRE+ANNO+RIGA asc"
        Apollo.ApolloAPI.sx_SetFilter(query)

        Dim MyError As Integer = Apollo.ApolloAPI.sx_Query(query)

        ' The record count is read after the query, so it counts only rows matching the filter.
        recTot = Apollo.ApolloAPI.sx_QueryRecCount()
        'faccio un seek sul numero di fattura
        If Apollo.ApolloAPI.sx_Seek(strGoToRec) <> 0 Then
            Apollo.ApolloAPI.sx_Close()
            MsgBox("Il numero desiderato non è disponibile per la creazione", vbCritical, "Creazione fattura")
            Exit Sub
        Else
            Apollo.ApolloAPI.sx_GoBottom() 'trovo l'ultimo
            ' An empty query result is treated the same as a free slot.
            If Apollo.ApolloAPI.sx_Eof() Or recTot < 1 Then
                Apollo.ApolloAPI.sx_Close()
                'a questo punto ho una condizione che mi indica che non esistono record di fatture
                MsgBox("Search from End: Il numero desiderato è disponibile per la creazione", vbCritical, "Creazione fattura")
                Exit Sub
            Else
                'sto cercando dentro strGotorec e lo trova
                Dim numeroTrovati As Integer = 0 'pongo una variabile che mi funge da contatore

                'provo ad andare alla fattura meno 1, se esiste vedo di andare a ridosso dei valori
                If Apollo.ApolloAPI.sx_Seek(MinusRec) = 0 Then
                    'il record non lo prendo che mi serve vedere quante posizioni recupera quindi non mi serve sapere quale numero è
                    numeroTrovati += 1
                End If
                'provo ad andare alla fattura più 1, se esiste vedo di andare a ridosso dei valori
                If Apollo.ApolloAPI.sx_Seek(PlusRec) = 0 Then
                    'il record non lo prendo che mi serve vedere quante posizioni recupera quindi non mi serve sapere quale numero è
                    numeroTrovati += 1
                End If

                'chiudo l'accesso
                Apollo.ApolloAPI.sx_Close()

                'adesso vedo se ha trovato il record precedente ed il successivo
                If numeroTrovati < 2 Then
                    'ho almeno un numero di fattura a ridosso
                    InvoiceNumberTextBox.Text = strGoToRec
                    ' IsPrinted becomes True only when the typed number is assigned here.
                    IsPrinted = True
                Else
                    ' Reached only when neither the previous nor the next number was found.
                    MsgBox("Il numero desiderato non è disponibile per la creazione del documento", vbCritical, "Creazione fattura")
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub OnGridScroll(sender As Object, e As ScrollEventArgs) Handles flexFatture.Scroll
        ' Visible rows are redrawn on every scroll event.
        Lookup.ScheduleHelper.InvalidateVisibleRows(flexFatture)
    End Sub
End Class
End Namespace
