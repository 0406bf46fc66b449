' Parses a fixed-width text export into rows of the FlexEC grid, then lets account codes be
' attached to those rows. The import walks the content in 120-character records identified by a
' two-character type at positions 2-3. One record type carries a number, dates, sign, amount and
' cause code; when its date passes the filter it adds a grid row and updates the credit and debit
' totals. Later records of another type that carry the same number add text or customer fields to
' that row. Account codes are filled in by seeking each row's code, by LookupEntry on column 7 and
' the amount, or through the lookup dialog.
Imports Apollo.ApolloAPI
Imports RalveTra
Imports Resources2
Imports Calculations
Imports Formatting
Imports ControlTheming
Imports AccountLookup
Imports SessionState
Imports Data

Namespace AccountingImport2
Partial Friend Class EntryImportForm
  Inherits Form

  ''' <summary>
  ''' Returns True unless an error occurs or a record fails the date check. The row index in contat
  ''' and the number in xxnum carry over between records, so a detail record always writes to the
  ''' most recently added row.
  ''' </summary>
  Private Function ImportRecords(ByVal contenuto As String) As Boolean
    Dim xwdtype, XX, xxnum, xxdata, xxstampa, optype, xxtype, xxprice, descriz1 As String
    Dim causale As String = ""
    Dim xxriga As String = ""
    Dim xxdescriz As String
    Dim stp As String = ""
    ImportRecords = True
    On Error GoTo chiudi
    Dim xxdata0 As Object = txtDataFiltro1.Text
    Dim xxdata1 As String = txtDataFiltro2.Text
    Dim testata As String

    Dim totale As String
    Dim KKKdata, KKKregistro, dataord, datareg As String
    Dim yyyDay, yyyMonth, yyyYear, regGiorno, regMese, regAnno, giorno, mese, anno As Integer
    Dim KKKriga As String
    testata = Mid(contenuto, 1, 120)
    ConfigureGrids(StringTable.GetString2(543760))

    ' passo starts at 1 and is raised by 120 before the first search, so the first 120 characters
    ' (testata) are never parsed as a record.
    Dim passo As Integer = 1
    Dim contat As Integer = 0
    xxnum = ""
    ' The string is removed before any slicing, so every later Mid offset is measured on the
    ' content without it.
    If contenuto.Contains(StringTable.GetString2(13780)) Then
      contenuto = contenuto.Replace(StringTable.GetString2(13780), "")
    End If
    Do
      passo += 120
      ' If no recognised type is found at positions 2-3 of the record, the scan moves forward one
      ' character at a time until one is found. For example, from 121 it tries 122, 123 and so on,
      ' which realigns records that are not exactly 120 long.
      While passo < Len(contenuto)
        xxriga = Mid(contenuto, passo, 120)
        xwdtype = Mid(xxriga, 2, 2)
        If xwdtype = StringTable.GetString2(545346) Or xwdtype = StringTable.GetString2(545354) Or xwdtype = StringTable.GetString2(545362) Or xwdtype = StringTable.GetString2(545370) Or xwdtype = StringTable.GetString2(545378) Or xwdtype = StringTable.GetString2(545386) Or xwdtype = StringTable.GetString2(545022) Then Exit While
        passo += 1
      End While
      ' Reaching the end without finding a recognised record is the only normal way out of the
      ' loop.
      If passo >= Len(contenuto) Then
        stp = StringTable.GetString2(30576)
        Exit Do
      End If

      If xwdtype = StringTable.GetString2(545354) Then
      End If
      ' Field layout: number at 11-13, date at 14-19, print date at 20-25 as DDMMYY, sign at 26,
      ' amount at 27-41, cause at 42-43 and description at 87-120.
      If xwdtype = StringTable.GetString2(545362) Then
        xxnum = Mid(xxriga, 11, 3)
        xxdata = Mid(xxriga, 14, 6)
        xxstampa = Mid(xxriga, 20, 6)
        optype = Mid(xxriga, 26, 1)
        xxprice = Trim(Mid(xxriga, 27, 15))
        causale = Mid(xxriga, 42, 2)
        descriz1 = Mid(xxriga, 44, 2)
        KKKdata = Mid(xxriga, 46, 16)
        KKKregistro = Mid(xxriga, 62, 16)
        xxdescriz = Trim(Mid(xxriga, 87, 34))
        ' Filter dates are read at positions 1-2, 4-5 and 7-10, as in 25/03/2024. Val turns
        ' non-numeric text into 0.
        giorno = Val(Mid(xxdata0, 1, 2)) : mese = Val(Mid(xxdata0, 4, 2)) : anno = Val(Mid(xxdata0, 7, 4))
        yyyDay = Val(Mid(xxdata1, 1, 2)) : yyyMonth = Val(Mid(xxdata1, 4, 2)) : yyyYear = Val(Mid(xxdata1, 7, 4))
        ' xxstampa is 6 characters long, so Mid from 5 returns only the two-digit year, which is
        ' appended to a fixed prefix. For example, "150324" gives day 15, month 3 and the prefix
        ' followed by "24".
        regGiorno = Val(Mid(xxstampa, 1, 2)) : regMese = Val(Mid(xxstampa, 3, 2)) : regAnno = Val(StringTable.GetString2(59736) & Mid(xxstampa, 5, 4))
        Dim risultato As Short = 0
        DateChecks.IsDatePartsInRange(risultato, regAnno, regMese, regGiorno, anno, mese, giorno, yyyYear, yyyMonth, yyyDay)
        ' Only a result of 1 adds the row. Any other result makes the whole import return False
        ' but scanning continues.
        If risultato = 1 Then
          XX = CDbl(AmountFormatter.RemoveDecimalSeparator(xxprice))
          ' Amounts with one sign value go to _creditTotal and all others to _debitTotal. These
          ' fields are not reset here.
          If optype = StringTable.GetString2(58) Then
            _creditTotal += CDbl(XX)
          Else
            _debitTotal += CDbl(XX)
          End If

          totale = AmountFormatter.FormatDecimalPlaces(XX, 2)
          ' Both dates are rebuilt from their DDMMYY parts with separators, keeping the two-digit
          ' year.
          datareg = Mid(xxdata, 1, 2) & StringTable.GetString2(666) & Mid(xxdata, 3, 2) & StringTable.GetString2(190006) & Mid(xxdata, 5, 2)
          dataord = Mid(xxstampa, 1, 2) & StringTable.GetString2(666) & Mid(xxstampa, 3, 2) & StringTable.GetString2(190006) & Mid(xxstampa, 5, 2)
          ' An empty description falls back to column 1 of the flexCausali row whose column 0
          ' matches the cause. FindRow must return more than 0, so row 0 is never used.
          If Trim(xxdescriz) = "" Then
            Dim xx1
            xx1 = flexCausali.FindRow(causale, -1, 0, False, False)
            If xx1 > 0 Then
              xxdescriz = flexCausali.TextMatrix(xx1, 1)
            End If
          End If

          ' AddItem returns the new row index, which detail records use. The trailing empty fields
          ' reserve the columns that detail records fill later.
          contat = FlexEC.AddItem(StringTable.GetString2(392098) & dataord & StringTable.GetString2(11550) & datareg & StringTable.GetString2(11550) & xxdescriz & StringTable.GetString2(11550) & causale & StringTable.GetString2(11550) & totale & StringTable.GetString2(11550) & optype & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & "", -1)
        Else
          ImportRecords = False
          ' xxnum is replaced with a fixed string, so detail records are compared against it
          ' rather than against the rejected record's number.
          xxnum = StringTable.GetString2(189192)
        End If
      End If
      If xwdtype = StringTable.GetString2(545370) Then
        Dim trovata = False
        If xxnum = Mid(xxriga, 11, 3) Then trovata = True
        ' A detail record applies only if its number equals xxnum and a cause has been read. The
        ' three characters at 14-16 choose how it is used.
        If causale <> "" And trovata = True Then
          xxtype = Mid(xxriga, 14, 3)
          Dim gestita As Boolean = False
          ' For these two causes, one subtype puts text into column 7 and another appends the
          ' second half of an address to the description in column 3.
          If causale = StringTable.GetString2(545394) Or causale = StringTable.GetString2(545402) Then
            If xxtype = StringTable.GetString2(545410) Then
              Dim descriz As String
              descriz = Mid(xxriga, 17, 104)
              FlexEC.TextMatrix(contat, 7) = descriz
              gestita = True
            End If
            If xxtype = StringTable.GetString2(545420) Then
              Dim indirizzo1, indirizzo2 As String
              indirizzo1 = Mid(xxriga, 17, 50)
              indirizzo2 = Mid(xxriga, 67, 54)
              FlexEC.TextMatrix(contat, 3) = Trim(FlexEC.TextMatrix(contat, 3) & StringTable.GetString2(480) & indirizzo2)
              gestita = True
            End If
          End If
          ' For this cause, one subtype fills columns 7-9 from offsets 41, 25 and 81, and another
          ' fills columns 10-11.
          If causale = StringTable.GetString2(545430) Then
            If xxtype = StringTable.GetString2(545438) Then
              Dim cf, piva, ncliente As String
              ncliente = Mid(xxriga, 25, 16)
              piva = Mid(xxriga, 41, 40)
              cf = Mid(xxriga, 81, 30)
              FlexEC.TextMatrix(contat, 7) = piva
              FlexEC.TextMatrix(contat, 8) = ncliente
              FlexEC.TextMatrix(contat, 9) = cf
              gestita = True
            End If
            If xxtype = StringTable.GetString2(545448) Then
              Dim indirizzo1, cap1 As String
              indirizzo1 = Mid(xxriga, 17, 50)
              cap1 = Mid(xxriga, 67, 34)
              FlexEC.TextMatrix(contat, 10) = indirizzo1
              FlexEC.TextMatrix(contat, 11) = cap1
              gestita = True
            End If
          End If
          ' Subtypes not handled above, except one skipped value, are appended to column 3. By
          ' default the text starts at 14 and includes the subtype; two subtypes start at 17, and
          ' one of them is cut to 36 characters.
          If gestita = False Then
            If xxtype <> StringTable.GetString2(545458) Then
              KKKriga = StringTable.GetString2(480)
              KKKriga = Mid(xxriga, 14, 106)
              If xxtype = StringTable.GetString2(545468) Then KKKriga = Mid(xxriga, 17, 104)
              If xxtype = StringTable.GetString2(545478) Then KKKriga = Mid(xxriga, 17, 36)
              Dim vecchio As String
              vecchio = Trim(FlexEC.TextMatrix(contat, 3))
              FlexEC.TextMatrix(contat, 3) = vecchio & StringTable.GetString2(480) & KKKriga
            End If
          End If
        End If
      End If
      If xwdtype = StringTable.GetString2(545378) Then
      End If
      If xwdtype = StringTable.GetString2(545386) Then
      End If
      If xwdtype = StringTable.GetString2(545346) Then
        xx = Mid(contenuto, passo, passo + 120)
      End If
    Loop
    Exit Function
' An error shows a message and stops the import, which then returns False.
chiudi:
    MsgBox(Err.Description, MsgBoxStyle.Critical, StringTable.GetString2(1720))
    ImportRecords = False
    Exit Function
  End Function

  Private Sub OnBrowseFileClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPercorsoConti.Click
    On Error Resume Next
    Dim apri As New OpenFileDialog()
    apri.Title = StringTable.GetString2(545488)
    apri.Filter = StringTable.GetString2(545530)
    If cmbTipoFile.SelectedIndex = 0 Then
    End If
    apri.FilterIndex = 1
    apri.Multiselect = False
    apri.DereferenceLinks = True
    ' A cancelled dialog leaves FileName empty, so the import button is disabled.
    apri.ShowDialog(Me)
    txtPercorsoEC.Text = apri.FileName.Trim
    cmdContabilizza.Enabled = False
    ' The import button is enabled only for a non-empty path to an existing file. Status icons are
    ' refreshed only in that case.
    If Trim(txtPercorsoEC.Text) <> "" Then
      If System.IO.File.Exists(txtPercorsoEC.Text) Then
        cmdContabilizza.Enabled = True
        UpdateFileStatus()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Dir returns an empty string when no normal file matches the path, which gives False and shows
  ''' the error icon.
  ''' </summary>
  Private Function UpdateFileStatus() As Boolean
    UpdateFileStatus = True
    If Dir(txtPercorsoEC.Text, FileAttribute.Normal) <> "" And Trim(txtPercorsoEC.Text) <> "" Then
      imageContiOK.Visible = True
      imageContiError.Visible = False
    Else
      UpdateFileStatus = False
      imageContiError.Visible = True
      imageContiOK.Visible = False
    End If
  End Function

  Private Sub FitToScreen()
    ' The form is 60 pixels shorter than the main screen, is at most 1600 wide and is positioned
    ' at 0,0.
    Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
    Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
    If Me.Width > 1600 Then Me.Width = 1600
    Dim r As Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)
  End Sub

  ''' <summary>
  ''' Passes the row's column 12 code, after a string replacement, to AccountLookupForm through
  ''' shared AppState fields. The result comes back through the same fields.
  ''' </summary>
  Private Sub EditRow(ByVal xrow As Short)

    Dim xxconto As String = FlexEC.TextMatrix(xrow, 12)
    Dim descconto As String = FlexEC.TextMatrix(xrow, 6)
    xxconto = Replace(xxconto, StringTable.GetString2(1308), StringTable.GetString2(480))
    Dim mode2 As New AccountLookupForm()
    AppState.CurrentCode = xxconto
    AppState.CurrentDescription = StringTable.GetString2(30560)
    AppState.pubSelez = True
    AppState.pubColor_1 = StringTable.GetString2(16796)
    AppState.pubColor_2 = StringTable.GetString2(16802)
    AppState.pubColor_3 = StringTable.GetString2(46092)
    AppState.pubColor_4 = StringTable.GetString2(44972)
    AppState.pubColor_5 = StringTable.GetString2(45954)
    AppState.pubColor_6 = StringTable.GetString2(46104)
    AppState.pubColor_7 = StringTable.GetString2(46098)
    AppState.pubColor_8 = StringTable.GetString2(45960)
    mode2.ActionCode = ""
    ' The dialog opens only when LookupItemCode returns an empty string and CurrentDescription
    ' still holds the value set above.
    If mode2.LookupItemCode(StringTable.GetString2(1580)) = "" Then
      If AppState.CurrentDescription = StringTable.GetString2(30560) Then
        mode2.ShowDialog(Me)
      End If
    End If
    mode2.Close()
    mode2.Dispose()
    ' Key code 27 (Escape) clears columns 12-13 and marks the code cell with ErrorCellColor.
    ' Otherwise the shared code and description are written back and the cell turns white.
    If AppState.LastKeyCode = 27 Then
      FlexEC.TextMatrix(xrow, 12) = StringTable.GetString2(480)
      FlexEC.TextMatrix(xrow, 13) = StringTable.GetString2(480)
      FlexEC.CellBack(xrow, 12, xrow, 12) = ErrorCellColor
    Else
      FlexEC.TextMatrix(xrow, 12) = AppState.CurrentCode
      FlexEC.TextMatrix(xrow, 13) = AppState.CurrentDescription
      FlexEC.CellBack(xrow, 12, xrow, 12) = Color.White
    End If
  End Sub

  ''' <summary>
  ''' Seeks each row's trimmed column 12 code in the ordered table. Found rows get the trimmed code
  ''' and the description in column 13, and other rows are left unchanged. The table is closed after
  ''' the loop.
  ''' </summary>
  Private Sub LookupRowCodes()
    Dim irow As Integer
    Dim xxconto As String = ""
    Dim descconto As String = ""
    Call BatchRunner.OpenReportTertiaryTable("", True)
    Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
    For irow = 0 To FlexEC.RowCount - 1
      xxconto = Trim(FlexEC.TextMatrix(irow, 12))
      If sx_Seek(xxconto) Then
        descconto = sx_GetString(StringTable.GetString2(44606))
        FlexEC.TextMatrix(irow, 12) = xxconto
        FlexEC.TextMatrix(irow, 13) = descconto
      End If
    Next
    Call sx_Close()
  End Sub

  ''' <summary>
  ''' With soft seek off, only exact keys match. Each row with a non-empty column 7 is passed to
  ''' LookupEntry with its column 5 amount, and the values it returns through xxconto and descconto
  ''' are written to columns 12-13.
  ''' </summary>
  Private Sub FillRowDescriptions()
    Dim irow As Integer
    Dim xxcarrello As String
    Dim xxPrice As Decimal
    Dim xxconto As String = ""
    Dim descconto As String = ""
    Call BatchRunner.OpenReportTertiaryTable("", True)
    Call sx_SetSoftSeek(False)
    Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
    For irow = 0 To FlexEC.RowCount - 1
      xxcarrello = Trim(FlexEC.TextMatrix(irow, 7))
      xxPrice = Val(FlexEC.TextMatrix(irow, 5))
      If xxcarrello <> "" Then
        LookupEntry(xxcarrello, xxPrice, xxconto, descconto)
        FlexEC.TextMatrix(irow, 12) = xxconto
        FlexEC.TextMatrix(irow, 13) = descconto
      End If
    Next
    Call sx_Close()
  End Sub
End Class
End Namespace
