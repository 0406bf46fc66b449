' Checks the header row of the flexSourceHeader grid before an import, in two variants that
' recognise different sets of column names. Both functions map each known header text to a slot
' number, count how often each slot appears, reject any name that occurs twice, then check which
' required names are missing. Missing mandatory columns show an error and give False. Missing
' optional ones ask a Yes/No question, where No gives False and Yes lets validation pass.
Imports QuickMastro

Namespace AccountingImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

#Region "Verifiche"
    Private Function ValidateHeaders() As Boolean
        Dim OK As Boolean = True

        Dim I As Integer, j As Integer
        Dim MaxCol = flexSourceHeader.Cols - 1
        ' Per-slot occurrence counters, kept as numeric strings and all reset to "0". Slot 0 means
        ' an unrecognised header and is never incremented.
        Dim CountColumn(100) As String
        Dim strHead As String
        For j = 0 To 100
            CountColumn(j) = "0"
        Next

        With flexSourceHeader
            For I = 0 To MaxCol
                j = 0
                ' Only row 0 is read, and the text is trimmed, so a header with surrounding spaces
                ' still matches its case.
                strHead = .TextMatrix(0, I).Trim
                Select Case strHead
                    Case "retTipoRecord" : j = 1
                    Case "retTotRecord" : j = 2
                    Case "retTotTrans" : j = 3
                    Case "retTotImpImponi" : j = 4
                    Case "retTotImpImposta" : j = 5
                    Case "retTotImpRimborso" : j = 6
                    Case "retTotRecComp" : j = 7
                    Case "retTotImpComp" : j = 8
                    Case "retTotDataComp" : j = 9
                    Case "TotRecRetDet" : j = 10
                    Case "TotRecRetImp" : j = 11
                    Case "retIdTrasmittente" : j = 12
                    Case "retIdTipoTrasmittente" : j = 13
                    Case "retIdCodice" : j = 14
                    Case "retIdAnno" : j = 15
                    Case "retIdProgressivo" : j = 16
                    Case "retPeriodo" : j = 17
                    Case "retDataCreazione" : j = 18
                    Case "retTrsSegnalazione" : j = 19
                    Case "retSegnalazione" : j = 20
                    Case "retDataProtocollo" : j = 21
                    Case "retCodEsito" : j = 22
                    Case "retDescrizione" : j = 23
                    Case "PercoTrasDelega" : j = 24
                End Select
                ' A nonzero j counts as True. The count grows as text, for example "0" becomes
                ' Str(1) = " 1", which is trimmed to "1".
                If j Then CountColumn(j) = Str(Val(CountColumn(j)) + 1).Trim
            Next

            ' The first slot seen twice stops validation. For example, two "retTipoRecord" columns
            ' make slot 1 equal "2", so the message appears and the function returns.
            For j = 1 To UBound(CountColumn)
                If Val(CountColumn(j)) > 1 Then
                    MsgBox(RITRASM_Tracciato & QT & RITRASM_Colonna1 & QT & RITRASM_Colonna2, MsgBoxStyle.Critical, VIEW_Avviso)
                    OK = False
                    ' Exit Function skips Return OK, so the result is the Boolean default, False.
                    Exit Function
                End If
            Next

            ' The ElseIf chain reports only the first problem found. Slots 1 and 2 are mandatory,
            ' and 4 and 5 are interchangeable.
            If CountColumn(1) = "0" Then
                MsgBox(RITRASM_Tracciato & QT & RITRASM_Colonna1, MsgBoxStyle.Critical, VIEW_Avviso)
                OK = False
            ElseIf CountColumn(2) = "0" Then
                MsgBox(RITRASM_Tracciato & QT & RITRASM_Colonna2, MsgBoxStyle.Critical, VIEW_Avviso)
                OK = False
            ElseIf CountColumn(4) = "0" And CountColumn(5) = "0" Then
                If MsgBox(RITRASM_Tracciato & QT & RITRASM_Colonna1 & VIRGOLA & QT & RITRASM_Colonna2 & VIRGOLA & QT & RITRASM_Colonna3 & QT & CRLF & RITRASM_Domanda,
                          MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, VIEW_Avviso) = MsgBoxResult.No Then
                    OK = False
                    Exit Function
                End If
            End If
        End With
        Return OK
    End Function

    ''' <summary>
    ''' Applies the same counting scheme to a second set of header names, with its own mandatory
    ''' columns and questions that depend on _filterByCode.
    ''' </summary>
    Private Function ValidateOptionalHeaders() As Boolean

        Dim OK As Boolean = True

        Dim I As Integer, j As Integer
        Dim MaxCol = flexSourceHeader.Cols - 1
        Dim CountColumn(100) As String
        Dim strHead As String
        With flexSourceHeader
            For j = 0 To 100
                CountColumn(j) = "0"
            Next
            For I = 0 To MaxCol
                j = 0
                ' Unlike ValidateHeaders, the header text is compared exactly as stored, without
                ' trimming.
                strHead = .TextMatrix(0, I)
                Select Case strHead
                    Case "CodMessaggio" : j = 1
                    Case "IdGestFlusso" : j = 2
                    Case "TipoRecord" : j = 3
                    Case "IdGestRecord" : j = 4
                    Case "TipoMessaggio" : j = 5
                    Case "IdMittDest" : j = 6
                    Case "IdAnnoRiferimento" : j = 7
                    Case "NomeFileRichiesta" : j = 8
                    Case "IdFlusso" : j = 9
                    Case "EsitoComplessivo" : j = 10
                    Case "EsitoImpegno" : j = 11
                    Case "EsitoLiquidazione" : j = 12
                    Case "EsitoMandato" : j = 13
                    Case "IdAnagMitt" : j = 14
                    Case "DataEsecuzPagam" : j = 16
                    Case "FlagImputa" : j = 17
                End Select
                If j Then CountColumn(j) = Str(Val(CountColumn(j)) + 1).Trim
            Next

            ' This scan starts at slot 0, which stays "0" because unrecognised headers never
            ' increment it, so it cannot trigger the duplicate message.
            For j = 0 To UBound(CountColumn)
                If Val(CountColumn(j)) > 1 Then
                    MsgBox(RITRASM_Tracciato & QT & RITRASM_Colonna1 & QT & RITRASM_Colonna2, MsgBoxStyle.Critical, VIEW_Avviso)
                    OK = False
                    Exit Function
                End If
            Next

            ' Slots 1, 4 and 5 are mandatory here, and the first missing one ends validation with
            ' an error.
            If CountColumn(1) = "0" Then
                MsgBox(RITRASM_Tracciato & QT & RITRASM_Colonna1 & QT, MsgBoxStyle.Critical, VIEW_Avviso)
                OK = False
            ElseIf CountColumn(4) = "0" Then
                MsgBox(RITRASM_Tracciato & QT & RITRASM_Colonna4 & QT, MsgBoxStyle.Critical, VIEW_Avviso)
                OK = False
            ElseIf CountColumn(5) = "0" Then
                MsgBox(RITRASM_Tracciato & QT & RITRASM_Colonna5 & QT, MsgBoxStyle.Critical, VIEW_Avviso)
                OK = False
            Else
                ' When _filterByCode is set, the checks on slots 6, 7 and 8 are skipped and
                ' validation passes once the mandatory slots are present.
                If Not _filterByCode Then
                    ' Missing either slot 6 or slot 7 triggers the question, and answering No ends
                    ' validation with False.
                    If CountColumn(6) = "0" Or CountColumn(7) = "0" Then
                        If MsgBox(RITRASM_Tracciato & QT & RITRASM_Colonna6 & VIRGOLA & QT & RITRASM_Colonna7 & QT & CRLF & RITRASM_Domanda,
                                  MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, VIEW_Avviso) = MsgBoxResult.No Then
                            OK = False
                            Exit Function
                        End If
                    End If
                    ' This question is asked independently of the previous one, so the user may
                    ' see two prompts in turn, and both must be answered Yes to pass.
                    If CountColumn(8) = "0" Then
                        If MsgBox(RITRASM_Tracciato & QT & RITRASM_Colonna8 & VIRGOLA & QT & RITRASM_Colonna9 & QT & CRLF & RITRASM_Domanda,
                                  MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, VIEW_Avviso) = MsgBoxResult.No Then
                            OK = False
                            Exit Function
                        End If
                    End If
                End If
            End If
        End With
        Return OK
    End Function
#End Region

End Class
End Namespace
