' Fills a three-page printable form with the declaration data held in MainForm's fields and shows
' it in a viewer. GenerateReport first refreshes that data through CollectDeclarationData and
' compacts two date-like fields to eight characters. It then loads each page image, in colour or
' not depending on chkColori, and draws every field at fixed coordinates through DrawPageText.
' Some fields are drawn one character at a time and others row by row from parallel 1-based
' arrays, and the values in the 650 and 855 columns pass through RemoveMarker first. Once all
' pages are drawn, MainForm hides, the viewer runs modally, and MainForm closes when it returns.
Namespace BankForms
Partial Friend Class MainForm
    Inherits Form


    Private Sub GenerateReport()

        ' Runs first so that every field read below holds current data, and so that the
        ' reformatting on the next lines works on whatever this call leaves in BirthDate.
        CollectDeclarationData()
        ' The ten spaces of padding make sure the three Mid cuts below always find characters, so
        ' the result is always exactly eight characters. For example, "12/03/1980" becomes
        ' "12031980", and an empty value becomes eight spaces. The cuts drop characters 3 and 6.
        BirthDate = BirthDate + Space(10)
        BirthDate = Mid(BirthDate, 1, 2) & Mid(BirthDate, 4, 2) & Mid(BirthDate, 7, 4)
        ' Same eight-character compaction for _textValue50, which is drawn only when chkData is
        ' checked. Both fields are overwritten in place, so they keep the compacted form
        ' afterwards.
        _textValue50 = _textValue50 + Space(10)
        _textValue50 = Mid(_textValue50, 1, 2) & Mid(_textValue50, 4, 2) & Mid(_textValue50, 7, 4)


        ' A single viewer receives all three pages and is shown only after the loop has drawn them
        ' all.
        Dim objFormatoStampa As New PageViewer.PageViewerForm

        Dim numeroCopie As Integer
        Dim conta As Integer
        ' Short counter used by the per-character loops nested inside the row blocks.
        Dim contac As Short

        objFormatoStampa._minPageNumber = 3

        ' Each pass draws the same data onto page numeroCopie. The date compaction above stays
        ' outside this loop because repeating it would cut the already-compacted eight-character
        ' string a second time.
        For numeroCopie = 1 To 3

            ' The second argument selects the colour variant of the page image, driven by
            ' chkColori.
            If chkColori.Checked = False Then
                objFormatoStampa.LoadPageImage(numeroCopie, False)
            Else
                objFormatoStampa.LoadPageImage(numeroCopie, True)
            End If

            ' Follows the page just loaded, so it ends at 3 after the last pass.
            objFormatoStampa._pageCount = numeroCopie

            If chkData.Checked = True Then
                ' Characters are drawn one at a time, and the last argument steps by 34 for each
                ' one. With the compacted value, character 1 lands at 34 and character 8 at 272.
                For conta = 1 To Len(_textValue50)
                    objFormatoStampa.DrawPageText(Mid(_textValue50, conta, 1), True, 22, 12, 1780, 0 + (34 * conta))
                Next
            End If

            ' FiscalCode is spaced the same way from a base of 200, so its first character sits at
            ' 234 and its second at 268. An empty string draws nothing.
            For conta = 1 To Len(FiscalCode)
                objFormatoStampa.DrawPageText(Mid(FiscalCode, conta, 1), True, 22, 12, 205, 200 + (34 * conta))
            Next


            objFormatoStampa.DrawPageText(LastName, True, 22, 12, 260, 230)
            objFormatoStampa.DrawPageText(FirstName, True, 22, 12, 260, 940)

            ' BirthDate is always eight characters after the compaction, so this loop always makes
            ' eight calls, at positions 239 through 477.
            For conta = 1 To Len(BirthDate)
                objFormatoStampa.DrawPageText(Mid(BirthDate, conta, 1), True, 22, 12, 318, 205 + (34 * conta))
            Next
            objFormatoStampa.DrawPageText(AltText, True, 22, 12, 318, 540)
            objFormatoStampa.DrawPageText(BirthPlace, True, 22, 12, 318, 595)

            For conta = 1 To Len(BirthProvince)
                objFormatoStampa.DrawPageText(Mid(BirthProvince, conta, 1), True, 22, 12, 318, 1200 + (34 * conta))
            Next

            objFormatoStampa.DrawPageText(Owner, True, 22, 12, 375, 230)
            For conta = 1 To Len(Category)
                objFormatoStampa.DrawPageText(Mid(Category, conta, 1), True, 22, 12, 375, 710 + (34 * conta))
            Next
            objFormatoStampa.DrawPageText(Location, True, 22, 12, 375, 825)

            For conta = 1 To Len(_textValue43)
                objFormatoStampa.DrawPageText(Mid(_textValue43, conta, 1), True, 22, 12, 435, 375 + (34 * conta))
            Next

            For conta = 1 To Len(_textValue42)
                objFormatoStampa.DrawPageText(Mid(_textValue42, conta, 1), True, 22, 12, 435, 1200 + (34 * conta))
            Next


            'Intestazione
            objFormatoStampa.DrawPageText(_textValue47, True, 22, 12, 50, 760)

            objFormatoStampa.DrawPageText(_textValue46, True, 22, 12, 205, 1265)

            objFormatoStampa.DrawPageText(_textValue48, True, 22, 12, 1780, 520)

            objFormatoStampa.DrawPageText(_textValue45, True, 22, 12, 110, 760)
            objFormatoStampa.DrawPageText(_textValue49, True, 22, 12, 120, 1200)
            objFormatoStampa.DrawPageText(_textValue44, True, 22, 12, 1780, 310)

            'Arrivo , partenza
            For conta = 1 To 6
                ' Rows are 1-based, so each array must hold indices 1 through 6, and index 0 is
                ' never read. Row conta sits 29 units further along the fifth argument, putting
                ' row 1 at 514 and row 6 at 659.
                Dim valore1 As String
                Dim valore2 As String
                valore1 = RemoveMarker(Items11Part04(conta))
                valore2 = RemoveMarker(Items11Part05(conta))

                objFormatoStampa.DrawPageText(Items11Part01(conta), True, 22, 12, 485 + (29 * conta), 350)
                objFormatoStampa.DrawPageText(Items11Part02(conta), True, 22, 12, 485 + (29 * conta), 490)
                objFormatoStampa.DrawPageText(Items11Part03(conta), True, 22, 12, 485 + (29 * conta), 620)
                objFormatoStampa.DrawPageText(valore1, True, 22, 12, 485 + (29 * conta), 650)
                objFormatoStampa.DrawPageText(valore2, True, 22, 12, 485 + (29 * conta), 855)
            Next

            Dim valoreSeconda1 As String
            Dim valoreSeconda2 As String
            Dim valoreSeconda3 As String
            ' These three values pass through RemoveMarker before drawing. _textValue04, skipped
            ' here, is drawn near the end as a single character.
            valoreSeconda1 = RemoveMarker(_textValue02)
            valoreSeconda2 = RemoveMarker(_textValue03)
            valoreSeconda3 = RemoveMarker(_textValue05)

            'Seconda casa
            objFormatoStampa.DrawPageText(valoreSeconda1, True, 22, 12, 687, 650)
            objFormatoStampa.DrawPageText(valoreSeconda2, True, 22, 12, 687, 855)
            objFormatoStampa.DrawPageText(valoreSeconda3, True, 22, 12, 687, 1060)

            For conta = 1 To Len(_textValue38)
                ' A base of -10 puts the first character at 24 and the second at 58.
                objFormatoStampa.DrawPageText(Mid(_textValue38, conta, 1), True, 22, 12, 687, -10 + (34 * conta))
            Next

            For conta = 1 To Len(_textValue40)
                objFormatoStampa.DrawPageText(Mid(_textValue40, conta, 1), True, 22, 12, 687, 116 + (34 * conta))
            Next

            For conta = 1 To 4
                ' Four rows, at 769 through 856. The valore1 and valore2 declared inside the loop
                ' body are scoped to it, so each block can reuse the names.
                Dim valore1 As String
                Dim valore2 As String
                valore1 = RemoveMarker(Items11Part11(conta))
                valore2 = RemoveMarker(Items11Part12(conta))

                objFormatoStampa.DrawPageText(Items11Part06(conta), True, 22, 12, 740 + (29 * conta), 10)
                objFormatoStampa.DrawPageText(Items11Part07(conta), True, 22, 12, 740 + (29 * conta), 100)
                objFormatoStampa.DrawPageText(Items11Part08(conta), True, 22, 12, 740 + (29 * conta), 185)
                objFormatoStampa.DrawPageText(Items11Part09(conta), True, 22, 12, 740 + (29 * conta), 480)
                objFormatoStampa.DrawPageText(Items11Part10(conta), True, 22, 12, 740 + (29 * conta), 600)
                objFormatoStampa.DrawPageText(valore1, True, 22, 12, 740 + (29 * conta), 650)
                objFormatoStampa.DrawPageText(valore2, True, 22, 12, 740 + (29 * conta), 855)

            Next

            'Terza casa
            Dim valoreTerza1 As String
            Dim valoreTerza2 As String
            Dim valoreTerza3 As String
            ' Each house block follows the same pattern with its own run of four _textValue
            ' fields. The first, second and fourth go through RemoveMarker into the columns at
            ' 650, 855 and 1060, and the third is drawn later as its first character only.
            valoreTerza1 = RemoveMarker(_textValue06)
            valoreTerza2 = RemoveMarker(_textValue07)
            valoreTerza3 = RemoveMarker(_textValue09)

            objFormatoStampa.DrawPageText(valoreTerza1, True, 22, 12, 886, 650)
            objFormatoStampa.DrawPageText(valoreTerza2, True, 22, 12, 886, 855)
            objFormatoStampa.DrawPageText(valoreTerza3, True, 22, 12, 886, 1060)

            For conta = 1 To 4
                Dim valore1 As String
                Dim valore2 As String
                valore1 = RemoveMarker(Items11Part17(conta))
                valore2 = RemoveMarker(Items11Part18(conta))

                objFormatoStampa.DrawPageText(Items11Part13(conta), True, 22, 12, 935 + (29 * conta), 10)
                objFormatoStampa.DrawPageText(Items11Part14(conta), True, 22, 12, 935 + (29 * conta), 350)
                objFormatoStampa.DrawPageText(Items11Part15(conta), True, 22, 12, 935 + (29 * conta), 485)
                objFormatoStampa.DrawPageText(Items11Part16(conta), True, 22, 12, 935 + (29 * conta), 620)
                objFormatoStampa.DrawPageText(valore1, True, 22, 12, 935 + (29 * conta), 650)
                objFormatoStampa.DrawPageText(valore2, True, 22, 12, 935 + (29 * conta), 855)
            Next

            'Quarta casa
            Dim valoreQuarta1 As String
            Dim valoreQuarta2 As String
            Dim valoreQuarta3 As String
            valoreQuarta1 = RemoveMarker(_textValue10)
            valoreQuarta2 = RemoveMarker(_textValue11)
            valoreQuarta3 = RemoveMarker(_textValue13)

            objFormatoStampa.DrawPageText(valoreQuarta1, True, 22, 12, 1080, 650)
            objFormatoStampa.DrawPageText(valoreQuarta2, True, 22, 12, 1080, 855)
            objFormatoStampa.DrawPageText(valoreQuarta3, True, 22, 12, 1080, 1060)

            For conta = 1 To 4
                Dim valore1 As String
                Dim valore2 As String
                valore1 = RemoveMarker(Items5Part10(conta))
                valore2 = RemoveMarker(Items5Part11(conta))

                ' Characters of Items5Part01 are spaced by 34 * 0.8 = 27.2, so their positions are
                ' fractional. With the -10 base, the first lands at 17.2 and the second at 44.4.
                For contac = 1 To Len(Items5Part01(conta))
                    objFormatoStampa.DrawPageText(Mid(Items5Part01(conta), contac, 1), True, 22, 12, 1135 + (29 * conta), -10 + (34 * contac) * 0.8)
                Next

                ' The columns 140, 175, 202 and 240 lie close together, so long values here can
                ' run into the next column.
                objFormatoStampa.DrawPageText(Items5Part02(conta), True, 22, 12, 1135 + (29 * conta), 140)
                objFormatoStampa.DrawPageText(Items5Part03(conta), True, 22, 12, 1135 + (29 * conta), 175)
                objFormatoStampa.DrawPageText(Items5Part04(conta), True, 22, 12, 1135 + (29 * conta), 202)
                objFormatoStampa.DrawPageText(Items5Part05(conta), True, 22, 12, 1135 + (29 * conta), 240)
                objFormatoStampa.DrawPageText(Items5Part06(conta), True, 22, 12, 1135 + (29 * conta), 275)
                objFormatoStampa.DrawPageText(Items5Part07(conta), True, 22, 12, 1135 + (29 * conta), 345)
                objFormatoStampa.DrawPageText(Items5Part08(conta), True, 22, 12, 1135 + (29 * conta), 495)
                objFormatoStampa.DrawPageText(Items5Part09(conta), True, 22, 12, 1135 + (29 * conta), 620)
                objFormatoStampa.DrawPageText(valore1, True, 22, 12, 1135 + (29 * conta), 650)
                objFormatoStampa.DrawPageText(valore2, True, 22, 12, 1135 + (29 * conta), 855)
            Next

            ' _textValue51 shares the 1280 row with the fifth block's summary values.
            objFormatoStampa.DrawPageText(_textValue51, True, 22, 12, 1280, 215)


            'Quinta casa
            Dim valoreQuinta1 As String
            Dim valoreQuinta2 As String
            Dim valoreQuinta3 As String
            valoreQuinta1 = RemoveMarker(_textValue14)
            valoreQuinta2 = RemoveMarker(_textValue15)
            valoreQuinta3 = RemoveMarker(_textValue17)

            objFormatoStampa.DrawPageText(valoreQuinta1, True, 22, 12, 1280, 650)
            objFormatoStampa.DrawPageText(valoreQuinta2, True, 22, 12, 1280, 855)
            objFormatoStampa.DrawPageText(valoreQuinta3, True, 22, 12, 1280, 1060)

            For conta = 1 To 3
                Dim valore1 As String
                Dim valore2 As String
                ' Three rows, at 1363 through 1421, read from indices 1 to 3 of the Items4 arrays.
                valore1 = RemoveMarker(Items4Part06(conta))
                valore2 = RemoveMarker(Items4Part07(conta))

                objFormatoStampa.DrawPageText(Items4Part01(conta), True, 22, 12, 1334 + (29 * conta), 202)
                objFormatoStampa.DrawPageText(Items4Part02(conta), True, 22, 12, 1334 + (29 * conta), 300)
                objFormatoStampa.DrawPageText(Items4Part03(conta), True, 22, 12, 1334 + (29 * conta), 455)
                objFormatoStampa.DrawPageText(Items4Part04(conta), True, 22, 12, 1334 + (29 * conta), 520)
                objFormatoStampa.DrawPageText(Items4Part05(conta), True, 22, 12, 1334 + (29 * conta), 633)
                objFormatoStampa.DrawPageText(valore1, True, 22, 12, 1334 + (29 * conta), 650)
                objFormatoStampa.DrawPageText(valore2, True, 22, 12, 1334 + (29 * conta), 855)
            Next

            'Sesta casa
            Dim valoreSesta1 As String
            Dim valoreSesta2 As String
            Dim valoreSesta3 As String
            valoreSesta1 = RemoveMarker(_textValue18)
            valoreSesta2 = RemoveMarker(_textValue19)
            valoreSesta3 = RemoveMarker(_textValue21)

            objFormatoStampa.DrawPageText(valoreSesta1, True, 22, 12, 1448, 650)
            objFormatoStampa.DrawPageText(valoreSesta2, True, 22, 12, 1448, 855)
            objFormatoStampa.DrawPageText(valoreSesta3, True, 22, 12, 1448, 1060)

            For conta = 1 To 2
                Dim valore1 As String
                Dim valore2 As String
                ' Two rows, at 1504 and 1533, read from indices 1 and 2 of the Items3 arrays.
                valore1 = RemoveMarker(Items3Part07(conta))
                valore2 = RemoveMarker(Items3Part08(conta))

                For contac = 1 To Len(Items3Part01(conta))
                    ' Same 27.2 spacing as the Items5 block, but with a base of 0, so the first
                    ' character lands at 27.2 and the second at 54.4.
                    objFormatoStampa.DrawPageText(Mid(Items3Part01(conta), contac, 1), True, 22, 12, 1475 + (29 * conta), 0 + (34 * contac) * 0.8)
                Next
                objFormatoStampa.DrawPageText(Items3Part02(conta), True, 22, 12, 1475 + (29 * conta), 115)
                objFormatoStampa.DrawPageText(Items3Part03(conta), True, 22, 12, 1475 + (29 * conta), 220)
                objFormatoStampa.DrawPageText(Items3Part04(conta), True, 22, 12, 1475 + (29 * conta), 300)
                objFormatoStampa.DrawPageText(Items3Part05(conta), True, 22, 12, 1475 + (29 * conta), 485)
                objFormatoStampa.DrawPageText(Items3Part06(conta), True, 22, 12, 1475 + (29 * conta), 605)
                objFormatoStampa.DrawPageText(valore1, True, 22, 12, 1475 + (29 * conta), 650)
                objFormatoStampa.DrawPageText(valore2, True, 22, 12, 1475 + (29 * conta), 855)

            Next

            'Settima casa
            Dim valoreSettima1 As String
            Dim valoreSettima2 As String
            Dim valoreSettima3 As String
            valoreSettima1 = RemoveMarker(_textValue22)
            valoreSettima2 = RemoveMarker(_textValue23)
            valoreSettima3 = RemoveMarker(_textValue25)

            objFormatoStampa.DrawPageText(valoreSettima1, True, 22, 12, 1560, 650)
            objFormatoStampa.DrawPageText(valoreSettima2, True, 22, 12, 1560, 855)
            objFormatoStampa.DrawPageText(valoreSettima3, True, 22, 12, 1560, 1060)

            Dim valoreRiferimento As String
            ' Sits in the 1060 column on its own row at 1615, just past the seventh block's
            ' summary row.
            valoreRiferimento = RemoveMarker(_textValue41)
            objFormatoStampa.DrawPageText(valoreRiferimento, True, 22, 12, 1615, 1060)

            'Note aggiunto il
            objFormatoStampa.DrawPageText(Mid(_textValue04, 1, 1), True, 22, 12, 687, 1110)
            objFormatoStampa.DrawPageText(Mid(_textValue08, 1, 1), True, 22, 12, 886, 1110)
            objFormatoStampa.DrawPageText(Mid(_textValue12, 1, 1), True, 22, 12, 1080, 1110)
            objFormatoStampa.DrawPageText(Mid(_textValue16, 1, 1), True, 22, 12, 1280, 1110)
            objFormatoStampa.DrawPageText(Mid(_textValue20, 1, 1), True, 22, 12, 1448, 1110)
            objFormatoStampa.DrawPageText(Mid(_textValue24, 1, 1), True, 22, 12, 1560, 1110)
        Next

        ' MainForm is hidden first so that only the viewer stays on screen while ShowDialog
        ' blocks.
        Me.Visible = False

        objFormatoStampa.ShowDialog()

        ' Runs only after the viewer is dismissed, closing MainForm.
        Close()

    End Sub

End Class
End Namespace
