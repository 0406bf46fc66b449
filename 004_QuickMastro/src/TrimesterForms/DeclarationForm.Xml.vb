Imports System.Xml

Namespace TrimesterForms
Partial Friend Class DeclarationForm
    ''' <summary>
    ''' Writes the declaration as typed in the form to fileName (UTF-8 XML): one element per input,
    ''' named after its control, in the order of the form's controls — text boxes with their text,
    ''' check boxes and option buttons with 1 or 0, grids with one Riga element per row holding its
    ''' cells (C, attribute n = column). An existing file is replaced.
    ''' </summary>
    Private Sub WriteXmlFile(ByVal fileName As String)
        Dim doc As New XmlDocument()
        doc.AppendChild(doc.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
        Dim root As XmlElement = doc.CreateElement("Dichiarazione")
        doc.AppendChild(root)
        AppendControlValues(doc, root, Me)
        doc.Save(fileName)
    End Sub

    Private Sub AppendControlValues(ByVal doc As XmlDocument, ByVal parent As XmlElement, ByVal container As Control)
        For Each c As Control In container.Controls
            Dim el As XmlElement = Nothing
            If TypeOf c Is UC_FLEXGRID.UC_DataGridView Then
                Dim g As UC_FLEXGRID.UC_DataGridView = CType(c, UC_FLEXGRID.UC_DataGridView)
                el = doc.CreateElement(XmlConvert.EncodeLocalName(c.Name))
                For r As Integer = 0 To g.RowCount - 1
                    Dim row As XmlElement = doc.CreateElement("Riga")
                    For k As Integer = 0 To g.ColumnCount - 1
                        Dim cell As XmlElement = doc.CreateElement("C")
                        cell.SetAttribute("n", CStr(k))
                        cell.InnerText = g.TextMatrix(r, k)
                        row.AppendChild(cell)
                    Next
                    el.AppendChild(row)
                Next
            ElseIf TypeOf c Is TextBoxBase Then
                el = doc.CreateElement(XmlConvert.EncodeLocalName(c.Name))
                el.InnerText = Trim(c.Text)
            ElseIf TypeOf c Is CheckBox OrElse TypeOf c Is RadioButton Then
                el = doc.CreateElement(XmlConvert.EncodeLocalName(c.Name))
                el.InnerText = If(If(TypeOf c Is CheckBox, CType(c, CheckBox).Checked, CType(c, RadioButton).Checked), "1", "0")
            ElseIf c.HasChildren Then
                AppendControlValues(doc, parent, c)
            End If
            If el IsNot Nothing AndAlso c.Name <> "" Then parent.AppendChild(el)
        Next
    End Sub
End Class
End Namespace
