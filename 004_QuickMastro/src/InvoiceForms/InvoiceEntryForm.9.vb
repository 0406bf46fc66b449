' Drives the installment grid, the cash-VAT option and the locking of the invoice input frames.
' UpdateRateGrid copies the first three FlexConti columns of each row into FlexRatei. For rows
' whose code starts with a table-defined character, it calls
' RecordProcessor.ComputeInstallmentShares and writes the results into columns 5 to 7 and into
' _gridRowLabels. OnVatOptionChanged picks a VAT code from the checkbox and looks it up in a table
' opened through BatchRunner. DisableFormFields and EnableFormFields toggle the same frames, so
' they must be kept in step.
Imports ReportProcessing
Imports Data
Imports AmountTools
Imports CodeUtils
Imports Formatting
Imports SessionState
Imports Resources2

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
  Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"

#End Region

#Region "Rateizzazione"
  ''' <summary>
  ''' When chkRatei is unchecked, frameRatei is hidden only while the form is visible. Each
  ''' FlexConti row index is written into FlexRatei at the same index.
  ''' </summary>
  Private Sub UpdateRateGrid()
    If chkRatei.Checked = True Then
      frameRatei.Visible = True

      For iRiga As Integer = 0 To FlexConti.RowCount - 1
        With FlexRatei
          Dim lRiga As String
          For iII As Integer = 0 To 2
            Dim lTMP As String = FlexConti.TextMatrix(iRiga, iII)
            .TextMatrix(iRiga, iII) = lTMP
          Next
          lRiga = .TextMatrix(iRiga, 0).Trim()
          Dim strImp As String = .TextMatrix(iRiga, 2)
          ' Val turns text that is not numeric into 0, so a bad amount gives a zero share rather
          ' than an error.
          Dim nImp As Decimal = Val(AmountFormatter.NormalizeDecimalText(strImp))
          Dim nInt As Decimal = 0

          ' Appending a space means an empty code still gives one character to compare.
          If Mid(lRiga & Space(1), 1, 1) = StringTable.GetString2(&HB40C) Then
            Dim strData As String = .TextMatrix(iRiga, 3).Trim()
            ' Both dates start from AppState.CurrencyCode and keep it when the cell text is not a
            ' valid date.
            Dim dData As Date = AppState.CurrencyCode
            Dim dDataS As Date = AppState.CurrencyCode
            If IsDate(strData) Then
              dData = CType(strData, Date)
            End If

            strData = .TextMatrix(iRiga, 4).Trim()
            If IsDate(strData) Then
              dDataS = CType(strData, Date)
            End If
            Dim StrDS As String = dDataS.Day.ToString(StringTable.GetString2(&H1F2)) & StringTable.GetString2(&H29A) & dDataS.Month.ToString(StringTable.GetString2(&H1F2)) & StringTable.GetString2(&H29A) & dDataS.Year.ToString(StringTable.GetString2(&H1E6))

            Dim strDatadoc As String = mskDataDoc.Text
            Dim strMod As String = AppState.CurrencySymbol
            ' A negative difference moves dData and column 3 up to AppState.CurrencyCode, so the
            ' computed date is never earlier than it.
            Dim lGioni As Integer = DateDiff(StringTable.GetString2(&H17F12), CDate(AppState.CurrencyCode), dData)
            If lGioni < 0 Then
              .TextMatrix(iRiga, 3) = AppState.CurrencyCode
              dData = AppState.CurrencyCode
            End If
            Dim StrD As String = dData.Day.ToString(StringTable.GetString2(&H1F2)) & StringTable.GetString2(&H29A) & dData.Month.ToString(StringTable.GetString2(&H1F2)) & StringTable.GetString2(&H29A) & dData.Year.ToString(StringTable.GetString2(&H1E6))

            Dim dImp As Decimal = nImp
            Dim TotI As Decimal = 0
            Dim OldI As Decimal = 0
            Dim nGioni As Integer = 0
            nInt = 0
            ' TotI, OldI, nGioni and nInt start at zero and are read back after the call. OldI
            ' fills column 6, nGioni column 7, nInt column 5 and TotI the row label.
            Call RecordProcessor.ComputeInstallmentShares(StrD, StrDS, strDatadoc, strMod, dImp, TotI, OldI, nGioni, nInt)

            .TextMatrix(iRiga, 6) = AmountFormatter.FormatDecimal(OldI, 2)
            .TextMatrix(iRiga, 7) = Str(nGioni)

            ' Labels are offset by one from grid rows, so row 0 writes label 1.
            _gridRowLabels(iRiga + 1) = AmountFormatter.FormatDecimal(TotI, 2)
          Else
            .TextMatrix(iRiga, 3) = mskDataReg.Text
            .TextMatrix(iRiga, 4) = AppState.CurrencySymbol
            .TextMatrix(iRiga, 6) = StringTable.GetString2(&H1E0)
            .TextMatrix(iRiga, 7) = StringTable.GetString2(&H1E0)
            _gridRowLabels(iRiga + 1) = StringTable.GetString2(&H62C)
            nInt = 0
          End If
          .TextMatrix(iRiga, 5) = AmountFormatter.FormatDecimal(nInt, 2)
          ' Columns 3 and 4 get the panel colour on both branches.
          .CellBack(iRiga, 3, iRiga, 3) = AppState.PanelBackColor
          .CellBack(iRiga, 4, iRiga, 4) = AppState.PanelBackColor
        End With
      Next
    Else
      If Visible = True Then
        frameRatei.Visible = False
      End If
    End If
  End Sub
#End Region

#Region "Cambio di lato"
  Private Sub OnVatOptionChanged(sender As Object, e As EventArgs) Handles chkIVADiCassa.CheckedChanged
    'io qui fisico non so quale sia la voce di iva giusta
    'quindi mi basta cambiare in variabile di comodo la descrizione
    If chkIVADiCassa.Checked = True Then
      SelectedVatCode = CashVatCode
    Else
      SelectedVatCode = StandardVatCode
    End If

    'cerco il codice
    If BatchRunner.OpenReportTertiaryTable("", True) = True Then
      With Me
        Dim strDES As String = SelectedVatCode
        Dim strCOD As String = strDES
        Call RecordLookup.FindRecord(strDES, strCOD, strDES, True)
        .txtCodiceIVA.Text = strCOD
        .txtDescrizioneIVA.Text = strDES
        Apollo.ApolloAPI.sx_Close()
      End With
    End If

    If AppState.ReportOwnerText = StringTable.GetString2(&H6A) And chkIVADiCassa.Checked = False Then
      Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(&H77AE0), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, StringTable.GetString2(&H6B8))
    End If

  End Sub

  ''' <summary>
  ''' frameTotFattura goes through SetControlsEnabled rather than its own Enabled property.
  ''' </summary>
  Private Sub DisableFormFields()
    SSTabExtra.Enabled = False
    frameClifornitore.Enabled = False
    FrameDataIVA.Enabled = False
    FrameData.Enabled = False
    frameAllegati.Enabled = False
    FrameLato.Enabled = False
    frameContoIVA.Enabled = False
    Call AppHelpers.SetControlsEnabled(frameTotFattura, False)
  End Sub

  Private Sub EnableFormFields()
    FrameData.Enabled = True
    SSTabExtra.Enabled = True
    frameClifornitore.Enabled = True
    FrameDataIVA.Enabled = True
    frameAllegati.Enabled = True
    FrameLato.Enabled = True
    frameContoIVA.Enabled = True
    Call AppHelpers.SetControlsEnabled(frameTotFattura, True)
  End Sub
#End Region
End Class
End Namespace
