' The CU form's 2024 print and its clearing of the worker fields, run through the
' program's own code.
<Collection("AppState")>
Public Class CuPrintAndWorkerClearTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    Private Shared Function Run(f As CertificationForms.CertificationForm, name As String, ParamArray args As Object()) As Object
        Return GetType(CertificationForms.CertificationForm).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, args)
    End Function

    ' The 2024 print (WriteCertification, cover page off) builds the worker's sex, birth date and
    ' signature date and runs to its end.
    <Fact>
    Public Sub CuPrint2024GoesPastAWorker()
        Using f As New CertificationForms.CertificationForm With {.FlagOne = False, .LastSequence = "2024", .FilingType = ""},
              viewer As New PageViewer.PageViewerForm With {._baseFileName = "CU."}
            f.chkFrontespizio.Checked = False
            f.txtData_ANA.Text = "31/12/2024"
            f.flexAnagrafica.ColumnCount = 25
            f.flexAnagrafica.RowCount = 0
            f.flexAnagrafica.AddItem("RSSMRA80A01H501U" & vbTab & "ROSSI" & vbTab & "MARIO" & vbTab & "M" & vbTab & "01/01/1980", -1)
            Assert.True(CBool(Run(f, "WriteCertification", 1, viewer)))
        End Using
    End Sub

    ' Clearing the worker fields (ClearDependentFields, run before a worker is loaded) also clears the
    ' merged-municipality fields and the three flags the worker shown before left set.
    <Fact>
    Public Sub ClearingTheWorkerClearsMergedMunicipalitiesAndFlags()
        Using f As New CertificationForms.CertificationForm With {.FlagOne = False, .LastSequence = "2024", .FilingType = ""}
            f.txtFusioneComFiscalePre_Dipende.Text = "A001"
            f.txtFusioneComFiscalePost_Dipende.Text = "B002"
            f.chkNonResidShumacker.Checked = True
            f.chkFrontaliere.Checked = True
            f.chkLuogoAttinenza.Checked = True
            Run(f, "ClearDependentFields")
            Assert.Equal("", f.txtFusioneComFiscalePre_Dipende.Text & f.txtFusioneComFiscalePost_Dipende.Text)
            Assert.False(f.chkNonResidShumacker.Checked Or f.chkFrontaliere.Checked Or f.chkLuogoAttinenza.Checked)
        End Using
    End Sub
End Class
