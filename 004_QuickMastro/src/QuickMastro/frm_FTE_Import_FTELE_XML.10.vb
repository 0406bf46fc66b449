' Lets the user pick a code for one of the many code text boxes on this import form, by way of a
' shared lookup form. PickAccountCode takes a numeric selector, resets a group of fields on
' SessionState.AppState to defaults, then reads the selected text box's current text and
' overwrites the table-name fields for that selector. The code goes into AppState.CurrentCode and
' a lookup is first tried without showing anything. The lookup dialog opens modally only when that
' attempt returns empty and the description is unchanged. Afterwards the same selector picks which
' code and description boxes receive AppState.CurrentCode and the trimmed
' AppState.CurrentDescription, so the two Select Case blocks must map selectors to boxes
' identically.
Imports System.Xml.Serialization
Imports System.Data.OleDb
Imports System.IO.Compression
Imports System.Net.Mail


Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form


    ''' <summary>
    ''' The selector picks a pair of boxes: 1–6, 8–17, 31–34, 41–44, 51–54, 61–64, 71–74 and 90 each
    ''' name one code box and one description box. Cases 7, 18 and 65 have no statements. For those
    ''' cases and for any unlisted value, the code sent stays empty, the table names keep their
    ''' defaults and nothing is written back afterwards.
    ''' </summary>
    Private Sub PickAccountCode(ByVal indice As Short)
        ' Starts empty so that a selector with no matching branch passes an empty string as
        ' CurrentCode rather than a value from an earlier call.
        Dim wCod As String = ""
        ' A new lookup form is created on every call and disposed at the end. Settings made on it,
        ' such as FilterByStatus for case 90, therefore never carry over to the next call.
        Dim frmT As New AccountLookup.AccountLookupForm

#Region "SETTINGS"
        ' Puts a known marker into the shared description field. The check before ShowDialog
        ' compares against this same string to tell whether the silent lookup replaced it.
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        ' Reset on every call because AppState is shared, so a value left by an earlier use would
        ' otherwise still be in effect for this lookup.
        SessionState.AppState.bForceLookup = False

        'setta default ogni processata dell'input box del codice
        SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(1580)
        ' All eight table-name fields get the same resource string here. Any field a case below
        ' does not overwrite (TRIT, COMM, CDC, Causali, Extra and the others) then holds a known
        ' value instead of one left from a previous lookup.
        SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.NomeTabella_TRIT = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.NomeTabella_COMM = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.NomeTabella_TAB_LISTINI_COMM = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.NomeTabella_CDC = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.NomeTabella_Causali = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.NomeTabella_Extra = Resources2.StringTable.GetString2(1580)
        '_________________________
        SessionState.AppState.StrCodiceSql = ""
        ' Both SQL fields are emptied so the lookup cannot pick up query text set by a previous
        ' caller of the shared state.
        SessionState.AppState.strSqlToExecute = ""
#End Region
        ' Select Case matches by value, so the order of the branches does not matter; 71–74 sit
        ' after 7 but are separate values. Each branch reads the current code from one box and
        ' sets the header and row table names.
        Select Case indice
            Case 1
                ' TrimEnd removes only trailing spaces; leading spaces stay in the code passed to
                ' the lookup. CType raises InvalidCastException if the control is not a TextBox.
                wCod = CType(Me.txtCodCostoPred, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(46092)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(46092)

            Case 2
                wCod = CType(Me.txtCodIVAACQ, TextBox).Text.TrimEnd
                ' Most selectors use resource 16796 for the header table and 16802 for the rows.
                ' Cases 5, 6 and 17 use 16796 for both, and 1, 4, 11, 13, 71–74 and 90 use one
                ' other id for both.
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 3
                wCod = CType(Me.txtCodIVADIFF_ACQ, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 4
                wCod = CType(Me.txtCodIVA_INDETRAIB, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(46092)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(46092)
            Case 5
                ' Cases 5 and 6 clear strSqlToExecute again, but it already holds an empty string
                ' from the settings block, so the value seen by the lookup is the same either way.
                wCod = CType(Me.txtCodPagamento, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.strSqlToExecute = ""
            Case 6
                wCod = CType(Me.txtCodIncassi, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.strSqlToExecute = ""

            Case 7


            ' These four branches serve four numbered boxes that differ only by suffix and use
            ' identical table names. Any change to one of them usually belongs in all four, here
            ' and in the write-back block.
            Case 71
                wCod = CType(Me.txtCodRicavoPred1, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(44972)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)

            Case 72
                wCod = CType(Me.txtCodRicavoPred2, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(44972)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)

            Case 73
                wCod = CType(Me.txtCodRicavoPred3, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(44972)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)

            Case 74
                wCod = CType(Me.txtCodRicavoPred4, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(44972)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)

            Case 8
                wCod = CType(Me.txtCodIVAVEN, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 9
                wCod = CType(Me.txtCodIVADIFF_VEN, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 10
                wCod = CType(Me.txtCodClienteCEE, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 11
                wCod = CType(Me.txtCodTransCEE, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(46098)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(46098)

            Case 12
                wCod = CType(Me.txtCodClienteFARC, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 13
                wCod = CType(Me.txtCodTransFARC, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(46104)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(46104)

            Case 14
                wCod = CType(Me.txtCodRitenute, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)
                ' Case 14 is the only branch that also overrides NomeTabella_TRIT. Every other
                ' selector leaves it at the default set in the settings block.
                SessionState.AppState.NomeTabella_TRIT = Resources2.StringTable.GetString2(44972)

            Case 15
                wCod = CType(Me.txtCodRicContributi, TextBox).Text.TrimEnd
                ' Cases 15, 16 and 41–44 pair 16802 for the header with 44972 for the rows, a
                ' pairing different from the 16796/16802 pair used by most other cases.
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16802)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)

            Case 16
                wCod = CType(Me.txtCodBolli, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16802)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)

            Case 17
                wCod = CType(Me.txtCodCASSA, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16796)
            Case 18


            Case 31
                wCod = CType(Me.txtCodIncasso1, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 32
                wCod = CType(Me.txtCodIncasso2, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 33
                wCod = CType(Me.txtCodIncasso3, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 34
                wCod = CType(Me.txtCodIncasso4, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)


            Case 41
                wCod = CType(Me.txtCodRicavoPred_CO1, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16802)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)

            Case 42
                wCod = CType(Me.txtCodRicavoPred_CO2, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16802)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)

            Case 43
                wCod = CType(Me.txtCodRicavoPred_CO3, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16802)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)

            Case 44
                wCod = CType(Me.txtCodRicavoPred_CO4, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16802)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)


            Case 51
                wCod = CType(Me.txtCodIncaElettr1, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 52
                wCod = CType(Me.txtCodIncaElettr2, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 53
                wCod = CType(Me.txtCodIncaElettr3, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 54
                wCod = CType(Me.txtCodIncaElettr4, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 61
                wCod = CType(Me.txtCodIncaTicket1, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 62
                wCod = CType(Me.txtCodIncaTicket2, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 63
                wCod = CType(Me.txtCodIncaTicket3, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)

            Case 64
                wCod = CType(Me.txtCodIncaTicket4, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(16802)
            Case 65



            Case 90
                wCod = CType(Me.txtCodRicavoNonRit, TextBox).Text.TrimEnd
                SessionState.AppState.NomeTabella_TESTATE = Resources2.StringTable.GetString2(44972)
                SessionState.AppState.NomeTabella_RIGHE = Resources2.StringTable.GetString2(44972)
                ' Set only for selector 90. Because frmT is new on each call, no other selector
                ' sees this flag and it does not need resetting.
                frmT.FilterByStatus = True


        End Select



        'Nuova ricerca tramite griglia
        SessionState.AppState.CurrentCode = wCod

        ' First tries the lookup without showing the form, passing the same resource string used
        ' for the default table names. If this returns something non-empty, no dialog opens and
        ' whatever AppState holds afterwards is written back.
        If frmT.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            ' The dialog opens only if the description still equals the marker set at the start.
            ' For example, if the silent lookup returns empty but has already changed
            ' CurrentDescription, the user is not prompted.
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                ' Modal with this form as owner, so execution resumes here only after the dialog
                ' closes. The write-back below then reads the AppState values current at that
                ' moment.
                frmT.ShowDialog(Me)
            End If

        End If

        ' Close and Dispose run whether or not the dialog was shown, so the form created at the
        ' top is released on every normal path.
        frmT.Close()
        frmT.Dispose()

        ' Only the description is trimmed; CurrentCode is copied into the code box exactly as
        ' AppState holds it.
        SessionState.AppState.CurrentDescription = SessionState.AppState.CurrentDescription.TrimEnd
        ' Must stay in step with the first Select Case. A new selector needs a branch in both
        ' blocks, or its pick is looked up but never shown.
        Select Case indice
            Case 1
                ' Runs even when no dialog was shown. If nothing changed CurrentCode, the box gets
                ' back its own text minus trailing spaces, e.g. "ABC  " becomes "ABC".
                CType(Me.txtCodCostoPred, TextBox).Text = SessionState.AppState.CurrentCode
                ' Receives the trimmed description. When nothing replaced it, that is the marker
                ' string assigned before the lookup.
                Me.txtDeskCostoPred.Text = SessionState.AppState.CurrentDescription
            Case 2
                CType(Me.txtCodIVAACQ, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIVA_ACQ.Text = SessionState.AppState.CurrentDescription
            Case 3
                CType(Me.txtCodIVADIFF_ACQ, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIVADIFF_ACQ.Text = SessionState.AppState.CurrentDescription

            Case 4
                CType(Me.txtCodIVA_INDETRAIB, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIVA_INDETRAIB.Text = SessionState.AppState.CurrentDescription

            Case 5
                CType(Me.txtCodPagamento, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskPagamento.Text = SessionState.AppState.CurrentDescription

            Case 6
                CType(Me.txtCodIncassi, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncassi.Text = SessionState.AppState.CurrentDescription
            Case 7


            Case 71
                CType(Me.txtCodRicavoPred1, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskRicavoPred1.Text = SessionState.AppState.CurrentDescription

            Case 72
                CType(Me.txtCodRicavoPred2, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskRicavoPred2.Text = SessionState.AppState.CurrentDescription

            Case 73
                CType(Me.txtCodRicavoPred3, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskRicavoPred3.Text = SessionState.AppState.CurrentDescription

            Case 74
                CType(Me.txtCodRicavoPred4, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskRicavoPred4.Text = SessionState.AppState.CurrentDescription

            Case 8
                CType(Me.txtCodIVAVEN, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIVAVEN.Text = SessionState.AppState.CurrentDescription

            Case 9
                CType(Me.txtCodIVADIFF_VEN, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIVADIFF_VEN.Text = SessionState.AppState.CurrentDescription
            Case 10
                CType(Me.txtCodClienteCEE, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskClienteCEE.Text = SessionState.AppState.CurrentDescription
            Case 11
                ' The code box is txtCodTransCEE and the description box is txtDeskTransCEE; the
                ' pair must match the box read for selector 11 above.
                CType(Me.txtCodTransCEE, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskTransCEE.Text = SessionState.AppState.CurrentDescription
            Case 12
                CType(Me.txtCodClienteFARC, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskClienteFARC.Text = SessionState.AppState.CurrentDescription
            Case 13
                CType(Me.txtCodTransFARC, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskTransFARC.Text = SessionState.AppState.CurrentDescription
            Case 14
                CType(Me.txtCodRitenute, TextBox).Text = SessionState.AppState.CurrentCode
                ' Description box names mix cases (txtDESKRitenute, txtDESKRicContributi,
                ' txtDESKCASSA). VB names are case-insensitive, but these are the declared
                ' spellings.
                Me.txtDESKRitenute.Text = SessionState.AppState.CurrentDescription

            Case 15
                CType(Me.txtCodRicContributi, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDESKRicContributi.Text = SessionState.AppState.CurrentDescription
            Case 16
                CType(Me.txtCodBolli, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskBolli.Text = SessionState.AppState.CurrentDescription
            Case 17
                CType(Me.txtCodCASSA, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDESKCASSA.Text = SessionState.AppState.CurrentDescription
            Case 18


            Case 31
                ' Selectors 31–34 each fill one of four numbered code and description pairs. Every
                ' one used the same header and row table names during the lookup.
                CType(Me.txtCodIncasso1, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncasso1.Text = SessionState.AppState.CurrentDescription

            Case 32
                CType(Me.txtCodIncasso2, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncasso2.Text = SessionState.AppState.CurrentDescription

            Case 33
                CType(Me.txtCodIncasso3, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncasso3.Text = SessionState.AppState.CurrentDescription

            Case 34
                CType(Me.txtCodIncasso4, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncasso4.Text = SessionState.AppState.CurrentDescription

            Case 41
                ' Boxes for 41–44 carry the _CO suffix. The lookup for these selectors used the
                ' 16802/44972 table pairing set above.
                CType(Me.txtCodRicavoPred_CO1, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskRicavoPred_CO1.Text = SessionState.AppState.CurrentDescription

            Case 42
                CType(Me.txtCodRicavoPred_CO2, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskRicavoPred_CO2.Text = SessionState.AppState.CurrentDescription

            Case 43
                CType(Me.txtCodRicavoPred_CO3, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskRicavoPred_CO3.Text = SessionState.AppState.CurrentDescription

            Case 44
                CType(Me.txtCodRicavoPred_CO4, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskRicavoPred_CO4.Text = SessionState.AppState.CurrentDescription


            Case 51
                CType(Me.txtCodIncaElettr1, TextBox).Text = SessionState.AppState.CurrentCode
                ' Description boxes for 51–54 are spelled txtDeskIncasElettr while the code boxes
                ' are txtCodIncaElettr. The names differ by one letter and must be used exactly as
                ' written.
                Me.txtDeskIncasElettr1.Text = SessionState.AppState.CurrentDescription

            Case 52
                CType(Me.txtCodIncaElettr2, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncasElettr2.Text = SessionState.AppState.CurrentDescription

            Case 53
                CType(Me.txtCodIncaElettr3, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncasElettr3.Text = SessionState.AppState.CurrentDescription

            Case 54
                CType(Me.txtCodIncaElettr4, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncasElettr4.Text = SessionState.AppState.CurrentDescription

            Case 61
                CType(Me.txtCodIncaTicket1, TextBox).Text = SessionState.AppState.CurrentCode
                ' The same spelling split applies to 61–64: code boxes are txtCodIncaTicket,
                ' description boxes are txtDeskIncasTicket.
                Me.txtDeskIncasTicket1.Text = SessionState.AppState.CurrentDescription

            Case 62
                CType(Me.txtCodIncaTicket2, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncasTicket2.Text = SessionState.AppState.CurrentDescription

            Case 63
                CType(Me.txtCodIncaTicket3, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncasTicket3.Text = SessionState.AppState.CurrentDescription

            Case 64
                CType(Me.txtCodIncaTicket4, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskIncasTicket4.Text = SessionState.AppState.CurrentDescription
            Case 65


            Case 90
                ' Selector 90 is the only one whose lookup ran with FilterByStatus set. The result
                ' is written back the same way as for every other selector.
                CType(Me.txtCodRicavoNonRit, TextBox).Text = SessionState.AppState.CurrentCode
                Me.txtDeskRicavoNonRit.Text = SessionState.AppState.CurrentDescription

        End Select
    End Sub


End Class
End Namespace
