' When the XML button is clicked, opens a modal viewer on the file at pubFullFileXMLURL and shows
' any exception's message in a critical message box.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml
Imports MigraDoc.DocumentObjectModel
Imports Newtonsoft.Json
Imports QuickMastro.frm_FTE_Import_FTELE_XML

Namespace QuickMastro
Partial Public Class frm_FTE_DettaglioFV
    Inherits System.Windows.Forms.Form

    Private Sub OnGridCellClicked(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Async Sub OnShowXmlClicked(sender As Object, e As EventArgs) Handles btnShowXML.Click

        Try
            Using newForm = New frm_ShowXML()
            newForm.pub_xml_filename = pubFullFileXMLURL

            ' The viewer is shown only if the awaited load returns True, and Using disposes it
            ' once the modal dialog closes.
            If Await newForm.LoadXml("") Then newForm.ShowDialog(Me)
            End Using

        Catch ex As Exception
            ' Exceptions thrown inside the awaited load also end up here.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore Visualizzazione Documento XML")

        End Try

    End Sub
End Class
End Namespace
