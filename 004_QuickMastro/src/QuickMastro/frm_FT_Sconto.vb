Namespace QuickMastro
''' <summary>
''' Discount-line dialog (missing from the first commit), written from its callers (InvoiceEntry4's
''' EditDiscountLine, Invoicing10's OpenDiscountDialog): description, amount and VAT code of the
''' discount row they add. OK returns the description in pubReturn; Cancel, Esc or closing the
''' window leaves "null" there, and the callers then add nothing.
''' </summary>
Public Class frm_FT_Sconto
    Inherits Form

    Public pubIsFromMenu As Boolean
    ''' <summary>VAT of the row the discount applies to, shown for reference.</summary>
    Public pubImposta As String = ""
    Public pubReturn As String = "null"
    Public WithEvents txtDescrizione As New TextBox With {.Location = New Point(100, 12), .Width = 380}
    Public WithEvents txtImporto As New TextBox With {.Location = New Point(100, 40), .Width = 120}
    Public WithEvents txtCodIVA As New TextBox With {.Location = New Point(100, 68), .Width = 60}
    Private ReadOnly lblImposta As New Label With {.Location = New Point(230, 43), .AutoSize = True}
    Private WithEvents cmdOK As New Button With {.Text = "OK", .Location = New Point(324, 100)}
    Private WithEvents cmdCancel As New Button With {.Text = "Annulla", .Location = New Point(405, 100)}

    Public Sub New()
        Text = "Sconto"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(492, 134)
        Controls.AddRange(New Control() {New Label With {.Text = "Descrizione", .Location = New Point(12, 15), .AutoSize = True},
            New Label With {.Text = "Importo", .Location = New Point(12, 43), .AutoSize = True},
            New Label With {.Text = "Codice IVA", .Location = New Point(12, 71), .AutoSize = True},
            txtDescrizione, txtImporto, txtCodIVA, lblImposta, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Private Sub FormLoaded(sender As Object, e As EventArgs) Handles Me.Load
        pubReturn = "null"
        lblImposta.Text = If(Trim(pubImposta) = "", "", "IVA " & Trim(pubImposta))
    End Sub

    ''' <summary>The amount must be a positive number (read with Val, as the callers read it) and a
    ''' VAT code is required.</summary>
    Private Sub OnOkClick(sender As Object, e As EventArgs) Handles cmdOK.Click
        If Val(txtImporto.Text.Trim) <= 0 Then
            MsgBoxOverrides.MsgBox("Importo dello sconto non valido", MsgBoxStyle.Exclamation, Text)
            txtImporto.Focus()
            Exit Sub
        End If
        If txtCodIVA.Text.Trim = "" Then
            MsgBoxOverrides.MsgBox("Indicare il codice IVA dello sconto", MsgBoxStyle.Exclamation, Text)
            txtCodIVA.Focus()
            Exit Sub
        End If
        pubReturn = txtDescrizione.Text.TrimEnd
        Close()
    End Sub

    Private Sub OnCancelClick(sender As Object, e As EventArgs) Handles cmdCancel.Click
        pubReturn = "null"
        Close()
    End Sub
End Class
End Namespace
