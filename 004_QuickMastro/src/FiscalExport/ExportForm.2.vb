' A form works over the rows of the flexRegistro grid, where column 0 holds the marker that picks
' a row for export. A checkbox sets or clears that marker on the rows, and a button copies the
' chosen VAT rate into column 21 of the picked rows. When the XML button is pressed,
' ValidateInputs checks the header fields and then the grid rows. Only if those checks pass does
' the form ask for a save path and create any missing folders. It then calls myDocLoadInitialize
' and SaveXmlDocumentAs, and if the save succeeds it runs the RunExternalImport handler.
Imports VB = Microsoft.VisualBasic
Imports System.Globalization.CultureInfo
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace FiscalExport
Partial Class ExportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdPDF As Button
    Public WithEvents cmdXLS As Button
    Public WithEvents btnHideFuoriPeriodo As Button
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents Label4 As Label
    Public WithEvents Label7 As Label

    ''' <summary>
    ''' When the box is checked, column 0 gets the selected marker (string 8578), but only on rows
    ''' whose column 9 is not blank. When it is unchecked, every row gets the other marker (string
    ''' 1580). So on checking, a row with a blank column 9 keeps whatever value it had before.
    ''' </summary>
    Private Sub ToggleRowSelection(sender As Object, e As EventArgs) Handles chkSelezionaTutti.CheckStateChanged
        Dim l As Integer
        Dim aValue As Integer = StringTable.GetString2(1580)
        If chkSelezionaTutti.CheckState = CheckState.Checked Then
            aValue = StringTable.GetString2(8578)
        End If

        For l = 0 To Me.flexRegistro.RowCount - 1
            ' Example: with the box checked, a row whose column 9 is "  " fails the first test,
            ' and since aValue is not the 1580 marker, column 0 is left as it was.
            If (aValue = StringTable.GetString2(8578) And Trim(Me.flexRegistro.TextMatrix(l, 9)) <> "") Or
               aValue = StringTable.GetString2(1580) Then
                Me.flexRegistro.TextMatrix(l, 0) = aValue
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only rows with a non-blank column 1 and the selected marker in column 0 receive
    ''' cmbAliqIVA.Text in column 21. All other rows keep their rate.
    ''' </summary>
    Private Sub ApplyVatRateToRows(sender As Object, e As EventArgs) Handles cmdApplicaAliqIVA.Click
        Dim l As Integer

        With flexRegistro
            If .RowCount > 0 Then
                For l = 0 To .RowCount - 1
                    If Trim(.TextMatrix(l, 1)) <> "" And
                        Trim(.TextMatrix(l, 0)) = StringTable.GetString2(8578) Then
                        .TextMatrix(l, 21) = cmbAliqIVA.Text
                    End If
                Next
            End If
        End With
    End Sub

    Private Sub OnExitClick(sender As Object, e As EventArgs) Handles cmdChiude2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The header checks run first and the per-row checks after them. The first failure shows a
    ''' message and jumps to esci, which returns False. If no check fails, the function leaves
    ''' through Exit Function with the True set at the start.
    ''' </summary>
    Private Function ValidateInputs() As Boolean
        Dim sTipoRegistro As String
        Dim sAliquota As String
        Dim sImportoParziale_3 As String
        Dim sImportoParziale_2 As String
        Dim sImportoParziale_1 As String
        Dim sImponibile_Parziale As String
        Dim sAutofatt As String

        Dim l As Integer
        Dim sCodFisc As String
        Dim sCodice As String
        Dim sTmp As String


        ValidateInputs = True

        If Me.txtCodFiscProp.Text = "" Then
            MsgBox(StringTable.GetString2(244908), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            ValidateInputs = False
            GoTo esci
        End If
        ' Only a minimum length of 11 is enforced. For example, "1234567890" (10 characters) is
        ' rejected, while a longer value passes.
        If Trim(txtPIVAProp.Text) = "" Or Len(Trim(txtPIVAProp.Text)) < 11 Then
            MsgBox(StringTable.GetString2(244988), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            ValidateInputs = False
            GoTo esci
        End If

        ' Padding with spaces makes Mid always return three characters, and Trim then shows the
        ' real length. For example, "AB" becomes "AB " and trims back to length 2, so the check
        ' fails when optFarmacia is chosen.
        sTmp = (Trim(txtCodiceProprietario.Text) + Space(14))
        sCodice = Mid(sTmp, 1, 3)
        If optFarmacia.Checked = True Then
            If Len(Trim(sCodice)) <> 3 Then
                MsgBox(StringTable.GetString2(245084), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                ValidateInputs = False
                GoTo esci
            End If
        End If


        ' The telematic office and the PIN are needed only when an intermediary fiscal code has
        ' been entered.
        If Trim(txtCodFiscale_Interm.Text) <> "" And Trim(txtSedeTelematica.Text) = "" Then
            MsgBox(StringTable.GetString2(245168), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            ValidateInputs = False
            GoTo esci
        End If

        If Trim(txtCodFiscale_Interm.Text) <> "" And Trim(txtPinCodeIntermediario.Text) = "" Then
            MsgBox(StringTable.GetString2(245314), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            ValidateInputs = False
            GoTo esci
        End If


        With flexRegistro
            ' Each row is read from fixed columns: the first two characters of column 10, the
            ' first character of column 8, the self-invoice flag in column 4, and the amounts in
            ' columns 13, 15 and 16.
            For l = 0 To .RowCount - 1
                sTmp = CStr(Mid(.TextMatrix(l, 10), 1, 2))

                sCodFisc = Mid(.TextMatrix(l, 8), 1, 1)
                sAutofatt = Trim(.TextMatrix(l, 4))

                sImportoParziale_2 = Trim(.TextMatrix(l, 13))
                sImportoParziale_1 = Trim(.TextMatrix(l, 15))
                sImportoParziale_3 = Trim(.TextMatrix(l, 16))

                sAliquota = Trim(.TextMatrix(l, 14))

                ' This rate-length check applies to every row, picked or not. Str adds a leading
                ' space to the zero-based row index, so row 0 shows as " 0".
                If Len(sAliquota) > 3 Then
                    MsgBox(StringTable.GetString2(245454) & Str(l), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    ValidateInputs = False
                    GoTo esci
                End If

                sTipoRegistro = Trim(.TextMatrix(l, 0))
                ' The checks below run only on rows marked for export.
                If sTipoRegistro = StringTable.GetString2(8578) Then

                    If Trim(sTmp) = "" Then
                        MsgBox(StringTable.GetString2(245616) & Str(l), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        ValidateInputs = False
                        GoTo esci
                    End If

                    If sCodFisc = StringTable.GetString2(342) And
                       sImportoParziale_2 = StringTable.GetString2(110500) Then
                        MsgBox(StringTable.GetString2(245720) & Str(l) & StringTable.GetString2(245756), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        ValidateInputs = False
                        GoTo esci
                    End If

                    ' When column 13 holds the 110500 value, both column 15 and column 16 must be
                    ' filled in.
                    If sImportoParziale_2 = StringTable.GetString2(110500) And (sImportoParziale_1 = "" Or sImportoParziale_3 = "") Then
                        MsgBox(StringTable.GetString2(245720) & Str(l) & StringTable.GetString2(245886), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        ValidateInputs = False
                        GoTo esci
                    End If

                    If Trim(sCodFisc) = "" Then
                        MsgBox(StringTable.GetString2(245720) & Str(l) & StringTable.GetString2(246030), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        ValidateInputs = False
                        GoTo esci
                    End If

                    ' This check and the next one look at the same code taken from column 10. They
                    ' reject a row when the partial-taxable comparison and the self-invoice flag
                    ' in column 4 point in opposite directions.
                    If sTmp = StringTable.GetString2(161724) And
                        sImponibile_Parziale = StringTable.GetString2(16802) And
                        sAutofatt <> StringTable.GetString2(8578) Then

                        MsgBox(StringTable.GetString2(245720) & Str(l) & StringTable.GetString2(246116), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        ValidateInputs = False
                        GoTo esci
                    End If

                    If sTmp = StringTable.GetString2(161724) And
                        sImponibile_Parziale <> StringTable.GetString2(16802) And
                        sAutofatt = StringTable.GetString2(8578) Then

                        MsgBox(StringTable.GetString2(245720) & Str(l) & StringTable.GetString2(246116), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        ValidateInputs = False
                        GoTo esci
                    End If

                    If sTmp = StringTable.GetString2(161676) And
                        sImponibile_Parziale <> StringTable.GetString2(16796) Then

                        MsgBox(StringTable.GetString2(245720) & Str(l) & StringTable.GetString2(246264), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        ValidateInputs = False
                        GoTo esci

                    End If
                End If

            Next
        End With
        Exit Function

' Every failed check ends up here, so the function returns False no matter what was set before.
esci:
        ValidateInputs = False
    End Function

    Private Sub OnSaveFileClick(sender As Object, e As EventArgs) Handles cmdCreaXML.Click
        ' If an error has number 2, the handler leaves without a message. For any other error it
        ' shows the description and then Resume Next carries on from the next statement, so later
        ' steps can still run after a failure.
        On Error GoTo gestErr

        Dim sDirectory As String
        Dim sNomeFileDaSalvare As String
        Dim sNomeFileProposto As String
        Dim sANNO_DA_ELABORARE As String
        Dim sProg As String
        Dim sDirectorySelected As String

        Dim FileDialog As New SaveFileDialog
        Dim sCodiceFiscale_Proprietario As String
        Dim myClss As New DateFormatter

        Dim sA As DialogResult

        If ValidateInputs() Then

            sCodiceFiscale_Proprietario = Trim(txtCodFiscProp.Text)

            ' The file name suffix is month, day, "_", hour and minute, each formatted with the
            ' same format string.
            sProg = Now.Month.ToString(StringTable.GetString2(498)) + Now.Day.ToString(StringTable.GetString2(498)) + "_" + Now.Hour.ToString(StringTable.GetString2(498)) + Now.Minute.ToString(StringTable.GetString2(498))

            ' The proposed name is "IT", then CurrentStep, the owner fiscal code and sProg joined
            ' by "_", then "_IV_DATI".
            sNomeFileProposto = "IT" & CurrentStep.ToString(StringTable.GetString2(1580)) & "_" & sCodiceFiscale_Proprietario & "_" & sProg & "_" & "IV_DATI"

            sANNO_DA_ELABORARE = "\" & CurrentStep.ToString(StringTable.GetString2(1580))

            ' The base and middle folders are created only when the year folder under
            ' ShipToAddress does not exist yet. After that, the year folder itself is created.
            If Not Directory.Exists(AppState.ShipToAddress + sANNO_DA_ELABORARE) Then
                sDirectory = AppState.ClientCode + AppState.ClientRegion + Trim(AppState.SpacerTwenty & "\ComunicazioneLiquidazioneIva_v1.0")
                If Not Directory.Exists(sDirectory) Then
                    MkDir(sDirectory)
                End If

                sNomeFileDaSalvare = AppState.ClientCode + AppState.ClientRegion + Trim(AppState.SpacerTwenty & "\ComunicazioneLiquidazioneIva_v1.0") + AppState.ClientNote + StringTable.GetString2(37208)

                If Not Directory.Exists(sNomeFileDaSalvare) Then
                    MkDir(sNomeFileDaSalvare)
                End If

                MkDir(AppState.ShipToAddress + sANNO_DA_ELABORARE)

            End If

            With FileDialog
                .DefaultExt = "xml"
                .Title = " SALVA IL FILE XML GENERATO "
                .InitialDirectory = AppState.ShipToAddress + sANNO_DA_ELABORARE
                .FileName = sNomeFileProposto
                .Filter = " XML | *.xml"
                ' If the dialog is cancelled, the sub returns before any document is built or
                ' saved.
                sA = .ShowDialog
                If sA = DialogResult.OK Then
                    sDirectorySelected = Trim(.FileName)
                Else
                    Exit Sub
                End If
            End With

            ' This is called only after the user has confirmed a path, and just before
            ' SaveXmlDocumentAs.
            Call myDocLoadInitialize()

            Dim sDirectory_Store As String
            ' SaveXmlDocumentAs receives the parent folder of the chosen file as its second
            ' argument.
            sDirectory_Store = Directory.GetParent(sDirectorySelected).FullName

            If SaveXmlDocumentAs(sDirectorySelected, sDirectory_Store) Then
                ' The RunExternalImport handler is called directly, with cmdInvio_e_Ricevuta as
                ' the sender, and only after a successful save.
                MsgBox(StringTable.GetString2(246584) & _currentPath, MsgBoxStyle.Information, StringTable.GetString2(1720))
                Call RunExternalImport(cmdInvio_e_Ricevuta, New EventArgs())
            End If

        End If

        Exit Sub

gestErr:
        If (Err.Number = 2) Then
            Exit Sub
        End If
        MsgBox(StringTable.GetString2(246622) & Err.Description, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        Resume Next

    End Sub

End Class
End Namespace
