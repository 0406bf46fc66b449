' A form that shows a four-column grid and lets the user print it, export it to a text file,
' continue, or leave. ConfigureGrid sizes the columns from the grid's width and picks a font size;
' it runs once at construction and again on Load, after the rows are cleared. The public
' _closeReason is "A" from Load onward and becomes "N" only when Continue writes a hash file from
' flexHash, so whoever shows the form can read it after closing. Printing and exporting each
' return silently when their license check fails.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports QuickMastro

Namespace ErrorReporting
Partial Friend Class GridPrintForm
    Inherits System.Windows.Forms.Form
    Public _closeReason As String

    Sub ConfigureGrid()
        Dim numColFiss As Int32
        With Me.FlexPrint
            .FixedRows = 0
            .FixedCols = 0
            numColFiss = 4
            .Cols = numColFiss

            ' Column 0 takes half the width plus 80 twips, and the other three split the rest. The
            ' three narrower columns lose 130 twips in total, so all columns sum to the width
            ' minus 50. For a width of 6000 twips this gives 3080, 970, 970 and 930, which totals
            ' 5950.
            .ColWidth(0) = CInt(VB6.PixelsToTwipsX(Me.FlexPrint.Width) / 2 + 80)
            .ColWidth(1) = CInt(VB6.PixelsToTwipsX(Me.FlexPrint.Width) / 2 / 3 - 30)
            .ColWidth(2) = CInt(VB6.PixelsToTwipsX(Me.FlexPrint.Width) / 2 / 3 - 30)
            .ColWidth(3) = CInt(VB6.PixelsToTwipsX(Me.FlexPrint.Width) / 2 / 3 - 70)
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight

            ' Wider grids get a 12-point font and narrower ones 10-point. FontChangeSize returns a
            ' new font, which is assigned back to the grid.
            If VB6.PixelsToTwipsX(Me.FlexPrint.Width) > 1100 Then
                Me.FlexPrint.Font = VB6.FontChangeSize(Me.FlexPrint.Font, 12)
            Else
                Me.FlexPrint.Font = VB6.FontChangeSize(Me.FlexPrint.Font, 10)
            End If
        End With
    End Sub

    Private Sub cmdContinua_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContinua.Click
        ' The hash file is written before the close reason is set, so "N" is only recorded once
        ' the write call has returned.
        Call GridUtilities.HashUtilities.WriteHashFile(Me.flexHash)
        _closeReason = "N"
        Me.Close()
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        _closeReason = "A"
        Me.Close()
    End Sub

    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click

        ' A failed license check leaves without any message and without hiding the grid.
        If Activation.LicenseChecks.IsFieldEditable("STAMPA START", False) = False Then Exit Sub
        ' The grid stays hidden while the batch runs and the page is printed, and it is shown
        ' again after Print.
        Me.FlexPrint.Visible = False
        Data.BatchRunner.RunUnorderedBatch("", True)

        ' The company fields are read between sx_Go(1) and sx_Close, and each is trimmed.
        Apollo.ApolloAPI.sx_Go(1)
        Dim SocietaBlue As String = Apollo.ApolloAPI.sx_GetString("Descrizione_Blue").Trim()
        Dim Filtro As String = Apollo.ApolloAPI.sx_GetString("Filtro_Blue").Trim()

        Dim Via As String = Apollo.ApolloAPI.sx_GetString("Via").Trim()
        Dim Cap As String = Apollo.ApolloAPI.sx_GetString("CAP").Trim()
        Dim Localita As String = Apollo.ApolloAPI.sx_GetString("Localita").Trim()
        Dim Provincia As String = Apollo.ApolloAPI.sx_GetString("Provincia").Trim()


        Dim PIva As String = Apollo.ApolloAPI.sx_GetString("PartitaIVA").Trim()
        Dim CodFisc As String = Apollo.ApolloAPI.sx_GetString("CodiceFiscale").Trim()
        Dim logo As String = Apollo.ApolloAPI.sx_GetString("Logo").Trim()
        Apollo.ApolloAPI.sx_Close()


        Dim IntestazioneDitta As String
        IntestazioneDitta = "DITTA: " + Via + Chr(13) + Chr(10) + Filtro + ", " + Cap + " " + Localita + " " + Provincia

        Dim rRigaPage As String
        ' The image path is built only for a non-empty fiscal code, otherwise it stays empty.
        If CodFisc <> "" Then
            rRigaPage = "Immagini\" + CodFisc
        Else
            rRigaPage = ""
        End If

        Dim lPrintDescriFLX As Boolean = True
        Dim lColRepeatTitle As Int32 = 0
        Dim rHeaderLeft As String = ""
        Dim rHeaderMiddle As String = ""
        Dim rFooterMiddle As String = ""
        Dim rFooterLeft As String = ""
        Dim rFooterRight As String = ""
        rFooterLeft = Trim(SocietaBlue) + Chr(13) + Chr(10) + Filtro + " - " + Via + ", " + Trim(Cap) + " " + Localita
        rHeaderMiddle = ""
        ' The left footer that reaches the printer is rRigaPage, which is either the image path or
        ' empty.
        rFooterLeft = rRigaPage

        Dim clcFlexPrint As ClassPrintGriglia
        clcFlexPrint = New ClassPrintGriglia(Me.FlexPrint, lPrintDescriFLX, Nothing, lColRepeatTitle, "")

        clcFlexPrint.pubHeaderLeft = rHeaderLeft
        clcFlexPrint.pubHeaderMiddle = rHeaderMiddle
        clcFlexPrint.pubFooterMiddle = rFooterMiddle
        clcFlexPrint.pubFooterLeft = rFooterLeft
        clcFlexPrint.pubFooterRight = rFooterRight
        clcFlexPrint.pubNumPageStartAt = 1

        With Me.FlexPrint
            clcFlexPrint.Print(True)
            ' Printing may change the fixed rows, so they are reset to 0 to match ConfigureGrid.
            .FixedRows = 0
            .Visible = True
        End With

    End Sub

    Private Sub cmdXLS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXLS.Click

        If Activation.LicenseChecks.IsFieldEditable("ESPORTA GRIGLIA", False) = False Then Exit Sub

        Dim clcSaveFile As New SaveFileDialog

        ' The name joins characters 1–2, 4–5 and 7–10 of the current date-time text, which skips
        ' positions 3 and 6.
        clcSaveFile.FileName = SessionState.AppState.DefaultFileName + "Griglia" + Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) + Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) + Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        clcSaveFile.Filter = "(*.txt)|*.txt"
        clcSaveFile.Title = "Salva Griglia"
        ' For the rest of this handler, any runtime error is skipped and execution goes on at the
        ' next statement.
        On Error Resume Next
        Dim result As DialogResult = clcSaveFile.ShowDialog

        ' Export runs only when the dialog returns OK and the chosen name is not blank.
        If (result = System.Windows.Forms.DialogResult.OK) And clcSaveFile.FileName.Trim <> "" Then
            If CsvSupport.ExcelExport.ExportGridToFile(clcSaveFile.FileName, Me.FlexPrint, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then
                ' The prompt defaults to No, so pressing Enter does not open the file.
                If MsgBoxOverrides.MsgBox("Dati memorizzati - Li Apro", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Attenzione") = MsgBoxResult.Yes Then
                    Call AmountTools.AppHelpers.OpenFileExternally(clcSaveFile.FileName, "")
                End If
            End If
        End If

    End Sub

    Private Sub frmSceltaStampa_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            _closeReason = "A"
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A key code of zero is marked handled so that the form swallows it.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub frmSceltaStampa_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' Closing by any route other than Continue leaves the reason as "A".
        _closeReason = "A"
        ' Clearing the rows before ConfigureGrid means the grid opens empty.
        Me.FlexPrint.RowCount = 0
        ConfigureGrid()
    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ConfigureGrid()
    End Sub
End Class
End Namespace
