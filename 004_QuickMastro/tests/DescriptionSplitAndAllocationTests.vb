Imports System.Reflection

' The order import's description splitter and the payment allocation's
' recalculation, run through the forms' own code.
<Collection("AppState")>
Public Class DescriptionSplitAndAllocationTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' A 71-character description with no space (SplitIntoLines, which the product export writes
    ' line by line) comes back as 70 characters and a second line with the 71st, none lost.
    <Fact>
    Public Sub SplitKeepsTheLastCharacterOfA71CharacterText()
        Using f As New OrderImport.ImportForm
            Dim lines(100) As String
            Dim args As Object() = {lines, New String("X"c, 70) & "Y"}
            Dim n = CInt(GetType(OrderImport.ImportForm).GetMethod("SplitIntoLines", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args))
            lines = CType(args(0), String())
            Assert.Equal(2, n)
            Assert.Equal(New String("X"c, 70) & "Y", lines(1) & Trim(lines(2)))
        End Using
    End Sub

    ' Three rows: document A selected, document B not selected, document C selected with a row
    ' keyed C plus the suffix (its amount 40,00 joins what is spread). Recalculating gives C its
    ' 40,00: the type that opens C's group is read from C's row, not from the row the scan of A
    ' stopped on (B, unselected).
    <Fact>
    Public Sub RecalculationCountsTheGroupOfALaterDocument()
        Dim sel = Resources2.StringTable.GetString2(8578)
        Using f As New PaymentAllocation.FlexGridForm
            f.lblTotDaPagInc.Text = "0" : f.lblTotNoteDiCredito.Text = "0"
            With f.FlexConti
                .Cols = 18 : .RowCount = 0
                For Each r In {({sel, "A", "0", "A"}), ({"", "B", "0", "B"}), ({sel, "C", "40", "C" & Resources2.StringTable.GetString2(46)})}
                    .AddItem("", -1)
                    Dim i = .RowCount - 1
                    .TextMatrix(i, 0) = r(0) : .TextMatrix(i, 2) = r(1) : .TextMatrix(i, 10) = r(2) : .TextMatrix(i, 11) = "0" : .TextMatrix(i, 16) = r(3)
                Next
            End With
            GetType(PaymentAllocation.FlexGridForm).GetMethod("RecalculateAllocations", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
            Assert.Equal(QuickMastro.DateFormatter.Format(40.0, Resources2.StringTable.GetString2(60400)), f.FlexConti.TextMatrix(2, 12))
        End Using
    End Sub
End Class
