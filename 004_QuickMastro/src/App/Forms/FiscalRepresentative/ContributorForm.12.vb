' Loads one customer's data into the form's shared text fields for a fiscal printout, cleaning,
' truncating and correcting each value on the way. All live and Saved* fields are cleared first.
' The customer is then sought in a primary cursor area and, if flagged, in a second area for
' reference and beneficiary details. The form's checkboxes drive corrections applied after
' reading. In one print mode the results are moved into the Saved* fields and the live fields are
' emptied again, so callers must read the field set that matches the mode they passed.
Imports Apollo.ApolloAPI
Imports Data
Imports AmountTools
Imports QuickMastro
Imports Resources2

Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' layoutCode matters only through its first character, and printMode only through comparison
    ''' with two string table entries; any other mode skips both mode-specific branches.
    ''' </summary>
    Private Sub LoadCustomerRecord(customerCode As String, layoutCode As String, printMode As String)
        Dim sepPos As Integer, referenceText As String, typeCode As String
        Dim noteText As String
        Dim rowIndex As Integer
        Dim firstPart As String, secondPart As String

        ' With Resume Next in the handler, a failing statement shows a message and execution
        ' continues at the next line, so a bad read leaves that field at its cleared value.
        On Error GoTo ErrorHandler

        ' Clearing first means an early exit on a missing customer leaves every field empty
        ' instead of keeping the previous customer's data.
        RegionCode = ""
        FiscalCode = ""
        VatNumber = ""
        FullAddress = ""
        SecondAddressLine = ""
        FirstAddressLine = ""
        ContactName = ""
        CityCode = ""
        PostalCode = ""
        SecondaryContact = ""
        ProvinceAbbreviation = ""
        RegionName = ""

        ReferenceName = ""
        ReferenceCode = ""
        ReferenceNote = ""
        ReferenceAddress = ""
        ReferenceProvince = ""
        ReferenceCountry = ""
        BeneficiaryName = ""
        BeneficiaryCode = ""
        BeneficiaryAddress = ""
        BeneficiaryCity = ""
        BeneficiaryProvince = ""


        ' Saved* fields are cleared too, so they hold values only after a call in the saving print
        ' mode.
        SavedRegionCode = ""
        SavedFiscalCode = ""
        SavedVatNumber = ""
        SavedFullAddress = ""
        SavedSecondAddressLine = ""
        SavedFirstAddressLine = ""
        SavedContactName = ""
        SavedCityCode = ""
        SavedPostalCode = ""
        SavedSecondaryContact = ""
        SavedProvinceAbbreviation = ""
        SavedRegionName = ""
        SavedReferenceName = ""
        SavedReferenceCode = ""
        SavedReferenceNote = ""
        SavedReferenceAddress = ""
        SavedReferenceProvince = ""
        SavedReferenceCountry = ""
        SavedBeneficiaryName = ""
        SavedBeneficiaryCode = ""
        SavedBeneficiaryAddress = ""
        SavedBeneficiaryCity = ""
        SavedBeneficiaryProvince = ""

        Dim pcLOca As Object = ""
        Dim pcPROCa As String = ""
        sx_Select(BatchRunner.ThirdCursor2)
        ' A seek result of 0 is handled as not found: the code is appended to the warning text and
        ' nothing else is loaded.
        If sx_Seek(customerCode) = 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(207642) & customerCode, vbExclamation, StringTable.GetString2(1720))
            Exit Sub
        End If
        ' NormalizeText takes a per-field limit (60, 8, 2, 5); the reference text uses -1 and is
        ' cut to 60 or 80 characters further down.
        referenceText = NormalizeText(sx_GetString(StringTable.GetString2(31548)), -1)
        FiscalCode = UCase(Trim(sx_GetString(StringTable.GetString2(31592))))
        ContactName = NormalizeText(sx_GetString(StringTable.GetString2(31608)), 60)
        CityCode = NormalizeText(sx_GetString(StringTable.GetString2(94020)), 8)
        SecondaryContact = NormalizeText(sx_GetString(StringTable.GetString2(31624)), 60)
        ProvinceAbbreviation = NormalizeText(sx_GetString(StringTable.GetString2(31632)), 2)
        PostalCode = NormalizeText(sx_GetString(StringTable.GetString2(31616)), 5)

        ' typeCode is used only through Val, so a non-numeric value gives 0 and never matches
        ' types 1 or 4.
        typeCode = UCase(Trim(sx_GetString(StringTable.GetString2(94174))))
        VatNumber = NormalizeText(sx_GetString(StringTable.GetString2(31600)), -1)
        RegionCode = NormalizeText(sx_GetString(StringTable.GetString2(31582)), -1)


        noteText = sx_GetString(StringTable.GetString2(386616)).Trim
        ' An empty region code becomes the default entry; RegionName starts as a copy of the code
        ' and may be replaced below.
        If RegionCode = "" Then RegionCode = StringTable.GetString2(8586)

        RegionName = RegionCode


        ' In the saving mode, one note value clears the note; any other note is looked up with
        ' FindRowIndex, and only a row above 0 plus a match on the code or name lets column 4 of
        ' LookupTable, uppercased, become the region name.
        If printMode = StringTable.GetString2(395080) Then

            If noteText = StringTable.GetString2(36966) Then
                noteText = ""
            Else
                rowIndex = FindRowIndex(noteText)
                If rowIndex > 0 Then

                    If RegionCode = StringTable.GetString2(395304) Or RegionName = StringTable.GetString2(395304) Then
                        RegionName = UCase(LookupTable(rowIndex, 4))
                    End If

                End If
            End If
        End If

        ' Province and postal code survive only for the default region or a blank code; any other
        ' region clears both.
        If RegionCode <> StringTable.GetString2(8586) And Trim(RegionCode) <> "" Then
            ProvinceAbbreviation = ""
            PostalCode = ""
        End If
        If Mid(layoutCode, 1, 1) = StringTable.GetString2(330) And (Val(typeCode) = 1 Or Val(typeCode) = 4) Then
            ' The second separator is tried only when the first is absent. If a separator sits at
            ' position 9, characters 1 to 8 form the first line and 10 onward the second; with
            ' none, all text goes to the first line.
            sepPos = InStr(1, referenceText, StringTable.GetString2(17202))
            If sepPos < 1 Then sepPos = InStr(1, referenceText, StringTable.GetString2(480))
            If sepPos > 0 Then
                firstPart = Trim(Mid(referenceText, 1, sepPos - 1))
                secondPart = Trim(Mid(referenceText, sepPos + 1, Len(referenceText)))
            Else
                firstPart = referenceText
            End If
            ' Padding with 60 spaces then cutting to 60 and trimming caps each line at 60
            ' characters while leaving shorter text unchanged.
            FirstAddressLine = Trim(Mid(firstPart & Space(60), 1, 60))
            SecondAddressLine = Trim(Mid(secondPart & Space(60), 1, 60))
        Else
            ' Other layouts and types keep the whole address as one line of at most 80 characters.
            FullAddress = Trim(Mid(referenceText & Space(80), 1, 80))
        End If
        pcLOca = sx_GetString(StringTable.GetString2(386578))
        pcPROCa = sx_GetString(StringTable.GetString2(386596))
        ' The second area is searched with the same customer code only when either flag equals the
        ' marker entry; if that seek fails, reference and beneficiary fields stay empty.
        If pcLOca = StringTable.GetString2(106) Or pcPROCa = StringTable.GetString2(106) Then
            sx_Select(BatchRunner.StatusLockFileArea)
            If sx_Seek(customerCode) <> 0 Then
                If pcLOca = StringTable.GetString2(106) Then
                    ReferenceName = NormalizeText(sx_GetString(StringTable.GetString2(395312)), 60)
                    ReferenceCode = NormalizeText(sx_GetString(StringTable.GetString2(395336)), 8)
                    ' Unlike its neighbours, the reference note is stored without NormalizeText.
                    ReferenceNote = sx_GetString(StringTable.GetString2(395358))
                    ReferenceAddress = NormalizeText(sx_GetString(StringTable.GetString2(395374)), 60)
                    ReferenceProvince = NormalizeText(sx_GetString(StringTable.GetString2(395396)), 2)
                    ReferenceCountry = NormalizeText(sx_GetString(StringTable.GetString2(395414)), 2)

                End If

                ' Beneficiary fields depend only on the second flag, so either group can load
                ' without the other.
                If pcPROCa = StringTable.GetString2(106) Then
                    BeneficiaryName = NormalizeText(sx_GetString(StringTable.GetString2(395434)), -1)
                    BeneficiaryCode = NormalizeText(sx_GetString(StringTable.GetString2(395452)), -1)
                    BeneficiaryAddress = NormalizeText(sx_GetString(StringTable.GetString2(395474)), 80)
                    BeneficiaryCity = NormalizeText(sx_GetString(StringTable.GetString2(395496)), 60)
                    BeneficiaryProvince = NormalizeText(sx_GetString(StringTable.GetString2(395514)), 60)
                End If

            End If

        End If


        ' Blank contact names get a placeholder entry instead of staying empty.
        If chkDatoAssente.CheckState = CheckState.Checked Then
            If Trim(ContactName) = "" Then
                ContactName = StringTable.GetString2(395534)
            End If
            If Trim(SecondaryContact) = "" Then
                SecondaryContact = StringTable.GetString2(395534)
            End If
        End If
        If chkProvErr.CheckState = CheckState.Checked Then
            ' Any province not exactly two characters after trimming is cleared.
            If Len(Trim(ProvinceAbbreviation)) <> 2 Then
                ProvinceAbbreviation = ""
            End If
        End If
        If chkNoCAPErr.CheckState = CheckState.Checked Then
            ' A postal code must pass IsFormattedCode, be numerically nonzero and be exactly five
            ' characters; "00000" fails the nonzero test.
            If Not AppHelpers.IsFormattedCode(PostalCode) Or Val(PostalCode) = 0 Then PostalCode = ""
            If Len(Trim(PostalCode)) <> 5 Then PostalCode = ""
        End If
        If printMode = StringTable.GetString2(394524) Then
            ' In the other print mode, a foreign-region customer with neither identifier receives
            ' a fixed fiscal code entry when DteCheckBox is checked.
            If RegionCode <> StringTable.GetString2(8586) And FiscalCode = "" And VatNumber = "" Then
                If DteCheckBox.CheckState = CheckState.Checked Then
                    FiscalCode = StringTable.GetString2(386552)
                End If
            End If
        End If

        If NoTaxCodeWithVatCheckBox.CheckState = CheckState.Checked Then
            ' When a fiscal code exists, the VAT number is dropped, so only one identifier is
            ' printed.
            If FiscalCode <> "" Then VatNumber = ""
        End If

        ' The saving mode copies every computed value into the Saved* fields and then empties the
        ' live fields.
        If printMode = StringTable.GetString2(395080) Then

            SavedRegionCode = RegionCode
            SavedFiscalCode = FiscalCode
            SavedVatNumber = VatNumber
            SavedFullAddress = FullAddress
            SavedSecondAddressLine = SecondAddressLine
            SavedFirstAddressLine = FirstAddressLine
            SavedContactName = ContactName
            SavedCityCode = CityCode
            SavedPostalCode = PostalCode
            SavedSecondaryContact = SecondaryContact
            SavedProvinceAbbreviation = ProvinceAbbreviation
            SavedRegionName = RegionName
            SavedReferenceName = ReferenceName
            SavedReferenceCode = ReferenceCode
            SavedReferenceNote = ReferenceNote
            SavedReferenceAddress = ReferenceAddress
            SavedReferenceProvince = ReferenceProvince
            SavedReferenceCountry = ReferenceCountry


            SavedBeneficiaryName = BeneficiaryName
            SavedBeneficiaryCode = BeneficiaryCode
            SavedBeneficiaryAddress = BeneficiaryAddress
            SavedBeneficiaryCity = BeneficiaryCity
            SavedBeneficiaryProvince = BeneficiaryProvince

            RegionCode = ""
            FiscalCode = ""
            VatNumber = ""
            FullAddress = ""
            SecondAddressLine = ""
            FirstAddressLine = ""
            ContactName = ""
            CityCode = ""
            PostalCode = ""
            SecondaryContact = ""
            ProvinceAbbreviation = ""
            RegionName = ""

            ReferenceName = ""
            ReferenceCode = ""
            ReferenceNote = ""
            ReferenceAddress = ""
            ReferenceProvince = ""
            ReferenceCountry = ""
            BeneficiaryName = ""
            BeneficiaryCode = ""
            BeneficiaryAddress = ""
            BeneficiaryCity = ""
            BeneficiaryProvince = ""

        End If

        ' Exit Sub keeps the normal path from running into the handler.
        Exit Sub
ErrorHandler:
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, StringTable.GetString2(1720))
        ' Resume Next returns to the line after the failing one rather than retrying it, so
        ' loading continues past the error.
        Resume Next
    End Sub

End Class
End Namespace
