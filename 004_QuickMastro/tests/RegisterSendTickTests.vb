' The VAT register's send tick and the article save, run through the program's own code.
<Collection("AppState")>
Public Class RegisterSendTickTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' In the invoice-statement register (PROSPETF) a click that ticks the send column (".", then "X")
    ' stores "1" in the invoice's PRINVMAK, whose sigla field is padded as the table keeps it.
    <Fact>
    Public Sub RegisterSendTickIsStored()
        Dim dir = DueDatesAgentsAndAttachmentsTests.NewCompany()
        AccountLookupAndStockTests.Fill(SessionState.AppState.ReportExtraColumnAD, Resources2.StringTable.GetString2(30350), "NUM",
                                 {"NUM", "00012", "PRSIGLA", "AB   ", "PRCONTO", "1000001", "PRINVMAK", "0"})
        Dim t = GetType(App.VatRegister.InvoiceExportForm), flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Try
            Using f As New App.VatRegister.InvoiceExportForm
                t.GetField("ActionMode", flags).SetValue(f, "PROSPETF")
                t.GetField("ValueColumnIndex", flags).SetValue(f, CShort(5))
                With f.gridRegIVA
                    .RowCount = 0 : .ColumnCount = 6
                    .AddItem("", -1) : .AddItem("", -1)
                    .TextMatrix(0, 1) = "AB" : .TextMatrix(0, 2) = "1000001" : .TextMatrix(0, 4) = "00012" : .TextMatrix(0, 5) = "."
                End With
                t.GetMethod("GridCellClick", flags).Invoke(f, {f.gridRegIVA, New Windows.Forms.DataGridViewCellEventArgs(5, 0)})
                Assert.Equal("X", f.gridRegIVA.TextMatrix(0, 5))
            End Using
            Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportExtraColumnAD, "T37", 0, 3)
            Assert.Equal("1", Apollo.ApolloAPI.sx_GetString("PRINVMAK"))
        Finally
            Apollo.ApolloAPI.sx_CloseAll()
            IO.Directory.Delete(dir, True)
        End Try
    End Sub
End Class
