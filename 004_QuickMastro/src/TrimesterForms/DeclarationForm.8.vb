' Provides helper routines and event handlers for a declaration form. IsFlagSet reads one
' character from one of two code-format strings, and FormatText cleans text and optionally
' truncates it. AppendDocumentElement creates the namespaced root element of an XmlDocument and
' returns it by reference, so that AppendChildElement can attach child elements beneath it. The
' button handlers close the form after setting a flag, or start printing. A validation handler
' accepts only codes 1–9, 11–15 or a blank field.
Imports System.Xml

Namespace TrimesterForms

    Partial Class DeclarationForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Mid is 1-based, so a Lenis below 1 throws ArgumentException. If strTC matches neither
        ''' string-table key, the result stays False.
        ''' </summary>
        Public Function IsFlagSet(Lenis As Integer, strTC As String) As Boolean
            'restituisce true se il carattere nella posizione indicata corrisponde al valore predefinito
            Dim blnIsTDCTDA As Boolean

            blnIsTDCTDA = False

            If strTC = Resources2.StringTable.GetString2(88) Then
                If Mid(_codeFormatA, Lenis, 1) = Resources2.StringTable.GetString2(16796) Then
                    blnIsTDCTDA = True
                End If
            End If

            If strTC = Resources2.StringTable.GetString2(112) Then
                If Mid(_codeFormatB, Lenis, 1) = Resources2.StringTable.GetString2(16796) Then
                    blnIsTDCTDA = True
                End If

            End If
            Return blnIsTDCTDA
        End Function

        ''' <summary>
        ''' Replaces every character with a code below 32 using a string-table character. The final
        ''' Trim$ removes any padding added for lenArr, so lenArr only truncates: "  hello world "
        ''' with 5 gives "hello", and "hi" with 5 gives "hi". An empty input returns an empty
        ''' string.
        ''' </summary>
        Public Function FormatText(strDeHTMLene As String, Optional lenArr As Int32 = -1) As String
            Dim strLimpia As String = strDeHTMLene
            Dim x As Int32

            Dim lenEND As Int32 = Len(strDeHTMLene)
            For x = 1 To lenEND
                If Asc(Mid(strDeHTMLene, x, 1)) < 32 Then
                    Mid(strLimpia, x, 1) = Resources2.StringTable.GetString2(480)
                End If

            Next

            If lenArr > 0 Then
                strLimpia = Microsoft.VisualBasic.Mid(Trim$(strLimpia) & Space(lenArr), 1, lenArr)
            Else
                strLimpia = Trim$(strLimpia)
            End If

            FormatText = Trim$(strLimpia)
        End Function

        ''' <summary>
        ''' The new element is returned through Pricipale so that it can serve as the parent for
        ''' AppendChildElement. A blank element name leaves both the document and Pricipale
        ''' untouched.
        ''' </summary>
        Private Sub AppendDocumentElement(ByRef XMLPagam As XmlDocument, ByRef Pricipale As XmlNode, nomeNodoElemento As String, nomeNodoAttributo As String, valNodoAttributo As String)
            If Trim$(nomeNodoElemento) <> "" Then
                'tag principale
                Pricipale = XMLPagam.CreateElement(Resources2.StringTable.GetString2(755206), nomeNodoElemento, Resources2.StringTable.GetString2(752012))
                Dim attributo2, attributo3 As XmlAttribute

                If Trim$(nomeNodoAttributo) <> "" Then
                    Dim attributo1 As XmlAttribute = XMLPagam.CreateAttribute(nomeNodoAttributo)
                    attributo1.Value = valNodoAttributo
                    Pricipale.Attributes.Append(attributo1)
                End If
                attributo2 = XMLPagam.CreateAttribute(Resources2.StringTable.GetString2(757776))
                attributo2.Value = Resources2.StringTable.GetString2(757796)
                Pricipale.Attributes.Append(attributo2)
                attributo3 = XMLPagam.CreateAttribute(Resources2.StringTable.GetString2(757868))
                attributo3.Value = Resources2.StringTable.GetString2(752012)
                Pricipale.Attributes.Append(attributo3)
                ' XmlDocument accepts only one root element, so a second call on the same document
                ' throws InvalidOperationException.
                XMLPagam.AppendChild(Pricipale)
            End If
        End Sub

        ''' <summary>
        ''' Uses the same prefix and namespace as the root element. The new node is returned through
        ''' nodo so that further levels can be nested under it.
        ''' </summary>
        Private Sub AppendChildElement(ByRef XMLPagam As XmlDocument, ByRef Pricipale As XmlNode, ByRef nodo As XmlNode, nomeNodoElemento As String, nomeNodoAttributo As String, valNodoAttributo As String)

            If Trim$(nomeNodoElemento) <> "" Then

                nodo = XMLPagam.CreateElement(Resources2.StringTable.GetString2(755206), nomeNodoElemento, Resources2.StringTable.GetString2(752012))

                If Trim$(nomeNodoAttributo) <> "" Then
                    Dim attributo3 As XmlAttribute = XMLPagam.CreateAttribute(nomeNodoAttributo)
                    attributo3.Value = valNodoAttributo
                    nodo.Attributes.Append(attributo3)
                End If
                Pricipale.AppendChild(nodo)
            End If

        End Sub

        Private Sub PrepareElement(ByRef Principale As XmlNode, ByRef attributo As XmlElement)
        End Sub

        Private Sub OnConfirmClick(sender As Object, e As EventArgs) Handles btnTest.Click
            ' The flag is set before closing so that code reading it after the form closes sees
            ' the confirmation.
            ActiveFlag = True
            Me.Close()

        End Sub

        Private Sub OnLoadClick(sender As Object, e As EventArgs) Handles btnStampaMod.Click
            PrintDeclaration()
        End Sub

        Private Sub txtCodCaricaDic_Validated(sender As Object, e As EventArgs) Handles txtCodCaricaDic.Validated
            ' Values whose magnitude reaches Integer.MaxValue become 0 and are rejected, which
            ' avoids overflow in CInt. CInt rounds, so "1.5" becomes 2 and is accepted.
            Dim codice As Integer = If(Math.Abs(Val(txtCodCaricaDic.Text)) < Integer.MaxValue, CInt(Val(txtCodCaricaDic.Text)), 0)

            ' And binds tighter than Or, so this accepts 1–9, 11–15 or blank text. Input such as
            ' "10" or "abc" (which Val reads as 0) is rejected.
            If codice >= 1 And codice <= 9 Or codice >= 11 And codice <= 15 Or txtCodCaricaDic.Text.Trim() = "" Then
            Else
                RalveTra.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(757888), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(2244))
                txtCodCaricaDic.Text = ""
            End If

        End Sub

    End Class

End Namespace
