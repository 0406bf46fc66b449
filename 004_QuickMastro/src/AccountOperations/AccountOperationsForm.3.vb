' Handles two events of the form: Escape closes it, and the PDF button exports the grid to a file.
' The export runs a batch first. It then reads company details between sx_Go(1) and sx_Close. It
' builds header and footer text from those details and string-table labels, and suggests a file
' name made from the location name and the current date. Everything goes to the grid export
' routine, and after a successful export the user is asked whether to open the file.
Imports System.IO.Packaging
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.OleDb
Imports System.Net.Mime.MediaTypeNames
Imports UC_FLEXGRID
Imports Apollo.ApolloAPI

Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering


Namespace AccountOperations
Partial Friend Class AccountOperationsForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleKeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyAscii As Short
        keyAscii = Asc(e.KeyChar)
        ' Character code 27 is Escape, so pressing it closes the form.
        If keyAscii = 27 Then
            Me.Close()
        End If
        ' Writes the character back unchanged. A null character is marked handled so the form does
        ' not process it further.
        e.KeyChar = Chr(keyAscii)
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub ExportClick(sender As Object, e As EventArgs) Handles cmdPDF.Click

        Global.Data.BatchRunner.RunUnorderedBatch("", True)

        ' Each company value is read and trimmed while this session is open, and the session is
        ' closed before any text is assembled.
        sx_Go(1)
        Dim sDenomDitta As String = sx_GetString(Resources2.StringTable.GetString2(79050)).Trim
        Dim sDittaCell As String = sx_GetString(Resources2.StringTable.GetString2(104080)).Trim
        Dim sDittaFax As String = sx_GetString(Resources2.StringTable.GetString2(104088)).Trim

        Dim sDittaCitta As String = sx_GetString(Resources2.StringTable.GetString2(104096)).Trim
        Dim sDittaProv As String = sx_GetString(Resources2.StringTable.GetString2(104104)).Trim
        Dim sDittaCap As String = sx_GetString(Resources2.StringTable.GetString2(104112)).Trim

        Dim sDittaInd As String = sx_GetString(Resources2.StringTable.GetString2(104120)).Trim
        Dim sDittaPI As String = sx_GetString(Resources2.StringTable.GetString2(104130)).Trim
        Dim sDittaCF As String = sx_GetString(Resources2.StringTable.GetString2(104140)).Trim
        sx_Close()


        Dim sIntestazione As String = Resources2.StringTable.GetString2(104150) & sDittaFax & Resources2.StringTable.GetString2(104164) & sDittaCell & Resources2.StringTable.GetString2(59918) & sDittaCitta & Resources2.StringTable.GetString2(480) & sDittaProv & Resources2.StringTable.GetString2(480) & sDittaCap


        Dim sIban As String = ""
        ' The label prefix is added only when the value is non-blank, so an empty value never
        ' leaves a bare label behind.
        If sDittaPI = "" Then
            sIban = ""
        Else
            sIban = Resources2.StringTable.GetString2(254102) & sDittaPI
        End If


        Dim iRig As Integer = 1
        Dim sCampoSup As String = ""
        Dim sCSV2 As String = ""
        Dim sRicevuta As String = ""
        Dim sCampoInf As String = ""
        Dim scprc As String = ""


        sCampoInf = Resources2.StringTable.GetString2(104234) & sDittaCell & Resources2.StringTable.GetString2(104250) & sDittaFax & Resources2.StringTable.GetString2(59918) & Trim(sDittaCitta) & Resources2.StringTable.GetString2(480) & sDittaProv


        sCampoSup = "QP"

        Dim sNomeFile As String = ""
        ' Opening from the detail view changes the upper-field text and leaves sNomeFile empty.
        ' Otherwise sNomeFile takes characters 7 to 10 of CurrencyCode plus "0101". For example,
        ' "ABCD" at those positions gives "ABCD0101". Mid returns fewer characters if the string
        ' is shorter.
        If OpenedFromDetail = True Then

            sCampoSup = Resources2.StringTable.GetString2(594650)
        Else

            sNomeFile = Mid(SessionState.AppState.CurrencyCode, 7, 4) & "0101"

        End If


        '______________________________________________________ inizio righe testo inizio
        sCampoInf = sIban


        Dim sRiga5 As String = ""
        Dim sRiga4 As String = ""


        ' Each contact line is included only when its value is non-blank, so an empty fax or
        ' mobile adds nothing to sTesto.
        If sDittaFax.Trim <> "" Then sRiga5 = Resources2.StringTable.GetString2(104250) & sDittaFax
        If sDittaCell.Trim <> "" Then sRiga4 = Resources2.StringTable.GetString2(252540) & sDittaCell


        Dim sTesto As String = sDenomDitta & Environment.NewLine & sRiga4 & sRiga5 & Resources2.StringTable.GetString2(59918) & Trim(sDittaCitta) & Resources2.StringTable.GetString2(480) & sDittaProv
        Dim sRet As String = ""


        Dim wb As New Windows.Forms.SaveFileDialog
        If OpenedFromDetail = True Then

            ' The date part takes characters 1–2, 4–5 and 7–10 of CurrentDateTimeText. Text shaped
            ' like "05/03/2024" yields "05032024" after the location name and label.
            wb.FileName = SessionState.AppState.LocationName & Resources2.StringTable.GetString2(595112) & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)


        Else


            wb.FileName = SessionState.AppState.LocationName & Resources2.StringTable.GetString2(595142) & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)

        End If

        wb.Filter = "GLI ALLEGATI (*.pdf)|*.pdf"

        wb.Title = "CREA PDF GLI ALLEGATI"


        ' From here on, any runtime error is skipped and execution continues with the next
        ' statement.
        On Error Resume Next
        Dim rep As Windows.Forms.DialogResult
        rep = wb.ShowDialog()

        ' The export runs only when the user confirms and the chosen name is not blank.
        If rep = Windows.Forms.DialogResult.OK And wb.FileName.Trim <> "" Then

            Dim bEsportato As Boolean = False
            ' The grid, the assembled texts and ColumnCount - 1 are passed through. The Boolean
            ' result decides whether the open prompt is shown.
            bEsportato = CsvSupport.ExcelExport.ExportGridToFile(wb.FileName, GridLibGio, True, sTesto, sCampoSup, sRet, sCampoInf, sRicevuta, scprc, True, ColumnCount - 1, sNomeFile, True, -1, 0)
            If bEsportato = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not open the
                ' file.
                If QuickMastro.MsgBoxOverrides.MsgBox("VUOI APRIRE IL FILE ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AmountTools.AppHelpers.OpenFileExternally(wb.FileName, "")
                End If
            End If

        End If

    End Sub

End Class
End Namespace
