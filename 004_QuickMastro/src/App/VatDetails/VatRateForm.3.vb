' Handles the buttons, grid keys and load of a VAT rate list whose grid FlexConti holds one rate
' per row. The rate code is in column 0, the descriptions are in columns 1 and 10, and flag
' columns are compared against one resource string. Add and Edit lock the list frame and its five
' buttons and show the details frame, and Cancel undoes that. Exit, Select, Enter and Escape each
' copy the current row into the Selected* fields through CaptureSelectedRow before closing. On
' load the grid moves to the row matching SelectedCode, and the form closes at once when that
' row's code equals a non-empty SelectedCode.
Imports Resources2

Namespace App.VatDetails
Partial Friend Class VatRateForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets _flagNine and _flagEight True where OnEditClick sets both False, and clears the fields.
    ''' Every list button is disabled, so only the details frame can leave this state.
    ''' </summary>
    Private Sub OnAddClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        _flagNine = True
        Dim PrimoCarattere As String
        Dim MyOnlyZeros As String = ""
        VatCommunicationCheck.Checked = True
        chkRitenuta.Checked = True
        chkContributi.Checked = True
        chkRivalsa.Checked = True
        frmIva.Enabled = False
        frmDetails.Visible = True
        txtaliquota.Enabled = True
        cmdAdd.Enabled = False
        cmdModify.Enabled = False
        cmdExit.Enabled = False
        cmdSel.Enabled = False
        cmdDelete.Enabled = False
        txtaliquota.Text = ""
        txtDescrizione.Text = ""
        txtFullDescrizione.Text = ""
        _flagEight = True
        _codeNumber = 0
        ' Appending a space before Mid guarantees one character even when the trimmed text is
        ' empty, so PrimoCarattere is never an empty string.
        PrimoCarattere = Mid(Trim(MyOnlyZeros) & Space(1), 1, 1)
        txtaliquota.Focus()

        PrimoCarattere = Mid(Trim(MyOnlyZeros) & Space(1), 1, 1)
        ' A first character that is a nonzero digit or equals resource 1580 clears and locks the
        ' nature combo; any other character unlocks it.
        If Val(PrimoCarattere) > 0 Or PrimoCarattere = StringTable.GetString2(1580) Then
            cmb_NaturaCodIVA.Text = ""
            cmb_NaturaCodIVA.Enabled = False
        Else
            cmb_NaturaCodIVA.Enabled = True
        End If
        ' No nature is preselected in either branch.
        cmb_NaturaCodIVA.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Reverses the locking done by OnAddClick and OnEditClick; the details fields keep whatever
    ''' they hold.
    ''' </summary>
    Private Sub OnCancelClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        frmIva.Enabled = True
        frmDetails.Visible = False
        cmdAdd.Enabled = True
        cmdModify.Enabled = True
        cmdExit.Enabled = True
        cmdSel.Enabled = True
        cmdDelete.Enabled = True
    End Sub

    Private Sub OnExitClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ' ExitRequested separates leaving through Exit or Escape from choosing through Select or
        ' Enter, though all of them capture the row.
        ExitRequested = True
        CaptureSelectedRow()
        Me.Close()

    End Sub

    Private Sub OnEditClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdModify.Click
        _flagNine = False
        Dim i As Integer = FlexConti.CurrentCell.RowIndex
        Dim MyOnlyZeros As String = FlexConti.TextMatrix(i, 0)
        ' A code starting with resource 46 triggers a lookup through GoSubFindConto; more than one
        ' found record shows a critical message and abandons the edit before anything is locked.
        If Mid(Trim(MyOnlyZeros) & Space(1), 1, 1) = StringTable.GetString2(46) Then
            Data.BatchRunner.GoSubFindConto("", True)
            Dim Recset As Long = Apollo.ApolloAPI.sx_RecCount() : Apollo.ApolloAPI.sx_Close()
            If Recset > 1 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1114034), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Sub
            End If
        End If
        frmIva.Enabled = False
        frmDetails.Visible = True
        cmdExit.Enabled = False
        cmdSel.Enabled = False
        cmdAdd.Enabled = False
        cmdModify.Enabled = False
        cmdDelete.Enabled = False
        txtaliquota.Enabled = False
        Dim TestoNatura As String = ""
        Dim TestoART74 As String
        _flagEight = False
        With FlexConti
            Dim i1 As Integer = FlexConti.CurrentCell.RowIndex
            SelectedCode = .TextMatrix(i1, 0)
            txtaliquota.Text = .TextMatrix(i1, 0)
            SelectedDescription = .TextMatrix(i1, 1)
            txtDescrizione.Text = .TextMatrix(i1, 1)
            ' Each flag checkbox is ticked only when the trimmed cell equals resource 8578, so any
            ' other value, blank included, leaves it unticked.
            VatCommunicationCheck.Checked = IIf(Trim(.TextMatrix(i1, 2)) = StringTable.GetString2(8578), True, False)
            ' Val yields 0 for non-numeric text, so a bad column 3 gives record number 0 rather
            ' than an exception.
            _currentRecNo = CInt(Val(.TextMatrix(i1, 3)))

            chkRitenuta.Checked = IIf(Trim(.TextMatrix(i1, 4)) = StringTable.GetString2(8578), True, False)
            chkContributi.Checked = IIf(Trim(.TextMatrix(i1, 5)) = StringTable.GetString2(8578), True, False)


            chkRivalsa.Checked = IIf(Trim(.TextMatrix(i1, 7)) = StringTable.GetString2(8578), True, False)
            chkRegAgViaggio.Checked = IIf(Trim(.TextMatrix(i1, 11)) = StringTable.GetString2(8578), True, False)
            chkPlafond.Checked = IIf(Trim(.TextMatrix(i1, 13)) = StringTable.GetString2(8578), True, False)

            txtAliqCompensazione.Text = .TextMatrix(i1, 8)
            txtAliqAgricOrdinaria.Text = .TextMatrix(i1, 9)

            txtFullDescrizione.Text = .TextMatrix(i1, 10).Trim
            TestoART74 = .TextMatrix(i1, 12).Trim  'Tipo di art 74
            TestoNatura = .TextMatrix(i1, 16).Trim

        End With
        ' Cleared first so that a nature text matching no item leaves nothing selected from an
        ' earlier edit.
        cmb_NaturaCodIVA.SelectedIndex = -1
        If TestoNatura <> "" Then
            Dim nr As Integer = 0
            For nr = 0 To cmb_NaturaCodIVA.Items.Count - 1
                Dim testo As String = cmb_NaturaCodIVA.Items.Item(nr).ToString
                ' This is a prefix match where the first item wins: a stored "N2" selects the
                ' first item whose text begins "N2".
                If testo.StartsWith(TestoNatura) Then
                    cmb_NaturaCodIVA.SelectedIndex = nr
                    Exit For
                End If

            Next
        End If

        'Analizzo per vedere se ci sono delle proprietà dettagliate
        'Per l'ART74
        If chkRegAgViaggio.Checked Then
            ' Column 12 is compared with three resource strings; if none matches, no option is
            ' changed here.
            FrameArt74.Visible = True
            If TestoART74 = StringTable.GetString2(1114218) Then Me.OptionArt74_UE.Checked = True  'UE
            If TestoART74 = StringTable.GetString2(1114226) Then Me.OptionArt74_FUE.Checked = True  'FUE
            If TestoART74 = StringTable.GetString2(1114240) Then Me.OptionArt74_Misti.Checked = True  'Misti
        Else
            ' With the flag off, all three options are cleared and the frame is hidden.
            OptionArt74_UE.Checked = False
            OptionArt74_FUE.Checked = False
            OptionArt74_Misti.Checked = False
            FrameArt74.Visible = False
        End If

        Dim r As Integer = FlexConti.Row
        MyOnlyZeros = Trim(FlexConti.TextMatrix(r, 0))
        chkCESSINTRA.Checked = IIf(Trim(FlexConti.TextMatrix(r, 17)) = StringTable.GetString2(8578), True, False)
        VatCommunicationCd1Check.Checked = IIf(Trim(FlexConti.TextMatrix(r, 14)) = StringTable.GetString2(8578), True, False)
        chkNOESPOSTA.Checked = IIf(Trim(FlexConti.TextMatrix(r, 15)) = StringTable.GetString2(8578), True, False)

        chkRevCharge.Checked = IIf(Trim(FlexConti.TextMatrix(r, 6)) = StringTable.GetString2(8578), True, False)

        ' VatCommunicationCd1Check appears only for codes starting with resource 330;
        ' VatCommunicationCheck ends up enabled in both branches.
        If Mid(Trim(MyOnlyZeros) & Space(1), 1, 1) = StringTable.GetString2(330) Then
            VatCommunicationCheck.Enabled = True
            VatCommunicationCd1Check.Visible = True
        Else
            VatCommunicationCheck.Enabled = True
            VatCommunicationCd1Check.Visible = False
        End If

        ' chkNOESPOSTA is shown for codes starting with resource 330 or 360.
        If Mid(Trim(MyOnlyZeros) & Space(1), 1, 1) = StringTable.GetString2(330) Or Mid(Trim(MyOnlyZeros) & Space(1), 1, 1) = StringTable.GetString2(360) Then
            chkNOESPOSTA.Visible = True
        Else
            chkNOESPOSTA.Visible = False
        End If

        txtDescrizione.Focus()

    End Sub

    Private Sub OnCloseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSel.Click
        CaptureSelectedRow()
        Me.Close()

    End Sub

    Private Sub OnPrintClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStampa.Click
        Dim NumCol As Integer = 0
        Dim MyPrint As New QuickMastro.ClassPrintGriglia(FlexConti, False, Nothing, NumCol, "")
        MyPrint.PrintDocument1.Print()

    End Sub

    ''' <summary>
    ''' Copies the code, the description, column 9 and the trimmed column 16 of the current row into
    ''' the fields callers read after Close.
    ''' </summary>
    Private Sub CaptureSelectedRow()

        With FlexConti
            ' A negative Row is forced to 0, so the reads below always use a valid index.
            If .Row < 1 Then .Row = 0
            SelectedCode = .TextMatrix(.Row, 0)  'aliquote
            SelectedDescription = .TextMatrix(.Row, 1)   'descrizione
            SelectedOrdinaryAgriRate = .TextMatrix(.Row, 9)
            SelectedNatureCode = .TextMatrix(.Row, 16).Trim()  'natura cod IVA

        End With

    End Sub

    Private Sub OnGridKeyDown(ByVal EventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles FlexConti.KeyDown
        Dim KC As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Select Case KC
            Case System.Windows.Forms.Keys.Return
                ' Enter selects only while the list frame is enabled, which excludes adding or
                ' editing, and not while IsClosing is set; otherwise it falls through to the
                ' search below.
                If Not IsClosing And frmIva.Enabled = True Then
                    KC = 0
                    ' CaptureSelectedRow reads .Row, so it is synced to the highlighted cell
                    ' first.
                    FlexConti.Row = FlexConti.CurrentCell.RowIndex
                    CaptureSelectedRow()
                    Me.Close()
                    Exit Sub
                End If
            Case System.Windows.Forms.Keys.Escape
                KC = 0
                ExitRequested = True
                FlexConti.Row = FlexConti.CurrentCell.RowIndex
                CaptureSelectedRow()
                Me.Close()
                Exit Sub
        End Select

        ' Any other key starts a search on its character. A character Val reads as 0, such as a
        ' letter or "0", searches column 1, and a nonzero digit searches column 0.
        Dim ListaAlfabetica
        Dim CSAE As Object = Chr(KC)
        If Val(CSAE) = 0 Then
            ListaAlfabetica = FlexConti.FindRow(CStr(CSAE), -1, 1, False, False)
        Else
            ListaAlfabetica = FlexConti.FindRow(CStr(CSAE), -1, 0, False, False)
        End If

    End Sub

    Private Sub OnFormLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' chkRegAgViaggio can be changed only in secure mode.
        If Not SessionState.AppState.IsSecureMode Then chkRegAgViaggio.Enabled = False
        ' The two agricultural rate fields and their label are shown when any one of the four
        ' session flags is set.
        If SessionState.AppState.IsMultiSelect Or SessionState.AppState.IsSearchEnabled Or SessionState.AppState.AllowDelete Or SessionState.AppState.AllowCreate Then
            txtAliqCompensazione.Visible = True
            txtAliqAgricOrdinaria.Visible = True
            lblOrdinAgric.Visible = True
        Else
            txtAliqAgricOrdinaria.Visible = False
            txtAliqCompensazione.Visible = False
            lblOrdinAgric.Visible = False
        End If
        Dim MyCell As Integer
        Dim Cerca As String = Trim(SelectedCode)
        With FlexConti
            .ColSel = 0 : .Col = 0
            .RowSel = 0 : .Row = 0
            ' Searches column 0 for the trimmed SelectedCode; a negative result falls back to row
            ' 0 below.
            MyCell = .FindRow(Cerca, 0, 0, False, False)
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        If MyCell >= 0 Then
            FlexConti.Row = MyCell
            FlexConti.RowSel = MyCell
            FlexConti.ShowCell(MyCell, 0)
        Else
            FlexConti.Row = 0
            FlexConti.RowSel = 0
            FlexConti.ShowCell(0, 0)
        End If
        FlexConti.Focus()

        ' With Col at 0, Text is the found row's code; an exact match with a non-empty
        ' SelectedCode closes the form during load without recapturing the Selected* fields.
        If Trim(FlexConti.Text) = Trim(SelectedCode) And Len(Trim(SelectedCode)) > 0 Then Me.Close()

    End Sub

End Class
End Namespace
