Imports System.Windows.Forms

' Event handlers of the first commit that nothing joined, now joined.
<Collection("AppState")>
Public Class FiscalRepresentativeTests

    ' Focus enters the box and leaves it for the next one, so its Validating runs.
    Private Shared Sub TypeAndLeave(box As Control, text As String, [next] As Control)
        box.Focus() : box.Text = text : [next].Focus()
        Application.DoEvents()
    End Sub

    ' Fiscal representative dialog, made as the e-invoice form makes it (New, ShowDialog): leaving a
    ' name box upper-cases it; a company name empties first and last name, a surname empties the
    ' company name.
    <Fact>
    Public Sub FiscalRepresentativeBoxesUpperCaseAndKeepCompanyOrPersonName()
        Dim seen As New Collections.Generic.List(Of String)
        CoreTests.RunEntry(Sub()
                               Dim frm As New ExtracessModels.FiscalRepresentativeForm
                               frm.ShowDialog()
                           End Sub,
            Function(f)
                Dim r = CType(f, ExtracessModels.FiscalRepresentativeForm)
                TypeAndLeave(r.txt_RappFisc_Nome, "mario", r.txt_RappFisc_Cognome)
                TypeAndLeave(r.txt_RappFisc_Cognome, "rossi", r.txt_RappFisc_Denominaz)
                seen.Add(r.txt_RappFisc_Nome.Text & "|" & r.txt_RappFisc_Cognome.Text)
                TypeAndLeave(r.txt_RappFisc_Denominaz, "acme srl", r.txt_StabOrg_Prov)
                seen.Add(r.txt_RappFisc_Denominaz.Text & "|" & r.txt_RappFisc_Nome.Text & "|" & r.txt_RappFisc_Cognome.Text)
                TypeAndLeave(r.txt_RappFisc_Cognome, "bianchi", r.txt_StabOrg_Prov)
                seen.Add(r.txt_RappFisc_Cognome.Text & "|" & r.txt_RappFisc_Denominaz.Text)
                Return CoreTests.CloseForm(f)
            End Function)
        Assert.Equal({"MARIO|ROSSI", "ACME SRL||", "BIANCHI|"}, seen.ToArray())
    End Sub
End Class
