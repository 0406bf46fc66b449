' Fills the print preview form's label, header, address and column fields with text looked up by
' numeric key in Resources2.StringTable, then adds three fixed rows to the FlexStampa grid.
' InitPrintSettings does all of this in one pass and keeps no state of its own beyond the form
' fields it sets. Several fields are assigned twice in the method, and only the later value
' remains after it returns. Each grid row is first staged in _printRows, with a matching factor in
' _rowFactors at the same index (1 to 3), and is then joined into one separated string for
' AddItem.
Imports Newtonsoft.Json
Imports Apollo.Provider
Imports VBForm.Module1
Imports System.Data.SqlClient
Imports VBForm.FColors

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-row factor, indexed like _printRows; InitPrintSettings writes slots 1 to 3, so the array
    ''' must already hold at least four elements or the first write fails.
    ''' </summary>
    Dim _rowFactors() As Double
    ''' <summary>
    ''' Shadows hides the inherited Form.Owner, so inside this class Owner is this string and not
    ''' the owning form.
    ''' </summary>
    Private Shadows Owner As String
    ''' <summary>
    ''' Likewise hides Form.Region: here Region is text, not the form's clipping region.
    ''' </summary>
    Private Shadows Region As String
    ''' <summary>
    ''' Set from the same key as PostalCode, so both start with equal text.
    ''' </summary>
    Dim _secondPostalCode As String
    Dim _otherText As String
    Dim _groupCaption As String

    ''' <summary>
    ''' Takes no input: every value comes from the string table by key, except Department, which
    ''' copies _sourceCode. The indexed members written here (_printRows, _rowFactors, Aliases,
    ''' Lines, Columns, Rows, _columnTitles2) must already have room for the indices used.
    ''' </summary>
    Private Sub InitPrintSettings()
        ' These first values for _memoText and _auxText are replaced at the end of the method, so
        ' they never survive the call.
        _memoText = Resources2.StringTable.GetString2(669860)
        _auxText = Resources2.StringTable.GetString2(669860)
        _reference = Resources2.StringTable.GetString2(927166)
        _footnoteTop = Resources2.StringTable.GetString2(189834)
        RecordKey = Resources2.StringTable.GetString2(557318)

        ' Address shares key 669860 with _memoText, _auxText, _sortField and Columns(0), so all of
        ' them receive the same text.
        Address = Resources2.StringTable.GetString2(669860)
        City = Resources2.StringTable.GetString2(927190)
        Owner = Resources2.StringTable.GetString2(927224)
        Region = Resources2.StringTable.GetString2(927240)
        HeaderText = Resources2.StringTable.GetString2(927256)
        LeadingText = Resources2.StringTable.GetString2(927292)

        _noteTextTop = Resources2.StringTable.GetString2(894)
        Phone = Resources2.StringTable.GetString2(108170)
        Fax = Resources2.StringTable.GetString2(177696)
        PostalCode = Resources2.StringTable.GetString2(927318)
        Email = Resources2.StringTable.GetString2(927334)
        ' Country, _itemTotal, VatNumber, _deliveryAddress, _shipAddress, _shipCity and _shipZip
        ' all use key 59736 and so hold identical text.
        Country = Resources2.StringTable.GetString2(59736)
        _itemTotal = Resources2.StringTable.GetString2(59736)
        ' Same key as PostalCode (927318); the two differ only if one is reassigned later.
        _secondPostalCode = Resources2.StringTable.GetString2(927318)
        VatNumber = Resources2.StringTable.GetString2(59736)
        _itemLabel = Resources2.StringTable.GetString2(44972)
        _printSession = Resources2.StringTable.GetString2(927350)
        _exportFormat = Resources2.StringTable.GetString2(363956)
        _otherText = Resources2.StringTable.GetString2(927360)
        _itemVatRate = Resources2.StringTable.GetString2(16802)
        _deliveryCountry = Resources2.StringTable.GetString2(16802)
        _deliveryAddress = Resources2.StringTable.GetString2(59736)
        _deliveryCity = Resources2.StringTable.GetString2(44972)
        Website = Resources2.StringTable.GetString2(927374)

        ' FirstSource, BankName and PathForCodeThree all read key 396.
        FirstSource = Resources2.StringTable.GetString2(396)
        BankName = Resources2.StringTable.GetString2(396)
        PathForCodeThree = Resources2.StringTable.GetString2(396)
        _shipAddress = Resources2.StringTable.GetString2(59736)
        _shipCity = Resources2.StringTable.GetString2(59736)
        _shipZip = Resources2.StringTable.GetString2(59736)

        ' Only slot 0 of Aliases and of Lines is filled here.
        Aliases(0) = Resources2.StringTable.GetString2(927390)
        Lines(0) = Resources2.StringTable.GetString2(927418)
        Footer = Resources2.StringTable.GetString2(233176)
        _searchField = Resources2.StringTable.GetString2(927458)
        _sortField = Resources2.StringTable.GetString2(669860)
        Columns(0) = Resources2.StringTable.GetString2(669860)


        ' Columns(i) and Rows(i) are set as pairs for i = 0 to 3. Rows(0) and Rows(1) share key
        ' 927480, and Rows(2) and Rows(3) share key 927542.
        Rows(0) = Resources2.StringTable.GetString2(927480)

        Columns(1) = Resources2.StringTable.GetString2(927494)
        Rows(1) = Resources2.StringTable.GetString2(927480)

        Columns(2) = Resources2.StringTable.GetString2(927518)
        Rows(2) = Resources2.StringTable.GetString2(927542)

        Columns(3) = Resources2.StringTable.GetString2(927556)
        Rows(3) = Resources2.StringTable.GetString2(927542)

        _groupField = Resources2.StringTable.GetString2(927580)
        _groupCaption = Resources2.StringTable.GetString2(927618)
        _totalLabel = Resources2.StringTable.GetString2(927646)
        _subtotalLabel = Resources2.StringTable.GetString2(927672)
        _taxLabel = Resources2.StringTable.GetString2(927694)
        _signatureName = Resources2.StringTable.GetString2(927706)
        _signatureRole = Resources2.StringTable.GetString2(58)
        _roundingText = Resources2.StringTable.GetString2(9280)
        _stampText = Resources2.StringTable.GetString2(9270)
        _grandTotalLabel = Resources2.StringTable.GetString2(927736)
        _sealText = Resources2.StringTable.GetString2(927760)
        _dueDate = Resources2.StringTable.GetString2(927796)
        ' _orderDate through _trackingCode get first values here that are overwritten near the end
        ' of the method with different keys.
        _orderDate = Resources2.StringTable.GetString2(927822)
        _orderNumber = Resources2.StringTable.GetString2(927860)
        _deliveryDate = Resources2.StringTable.GetString2(927888)
        _issueDate = Resources2.StringTable.GetString2(927928)
        _shippingMethod = Resources2.StringTable.GetString2(927952)
        _carrierName = Resources2.StringTable.GetString2(927976)
        _trackingCode = Resources2.StringTable.GetString2(630396)
        _locationCode = Resources2.StringTable.GetString2(928016)
        _locationName = Resources2.StringTable.GetString2(928038)
        _warehouseName = Resources2.StringTable.GetString2(928072)
        _departmentCode = Resources2.StringTable.GetString2(928098)
        _warehouseCode = Resources2.StringTable.GetString2(928142)
        _departmentName = Resources2.StringTable.GetString2(928154)
        _projectCode = Resources2.StringTable.GetString2(928162)
        _accountCode = Resources2.StringTable.GetString2(928176)
        _accountName = Resources2.StringTable.GetString2(928200)
        _costCenter = Resources2.StringTable.GetString2(928230)
        _ledgerCode = Resources2.StringTable.GetString2(928264)
        _projectName = Resources2.StringTable.GetString2(928302)
        _ledgerName = Resources2.StringTable.GetString2(928332)
        _batchNumber = Resources2.StringTable.GetString2(928358)
        _defaultPrinterName = Resources2.StringTable.GetString2(928394)
        Code = Resources2.StringTable.GetString2(928406)
        ' Only slots 0 and 1 of _columnTitles2 are set.
        _columnTitles2(0) = Resources2.StringTable.GetString2(928450)
        _columnTitles2(1) = Resources2.StringTable.GetString2(928512)
        ' Neither variable is assigned in this method. VB's + treats a Nothing String as empty, so
        ' every join still yields a string.
        Dim MyStri, extraText As String
        ' z indexes both _printRows and _rowFactors, starting at 1, so slot 0 of each is left
        ' untouched here.
        Dim z As Integer = 1
        ' Only Field1, 2, 3, 4, 6, 8, 10 and 12 are filled because these are the only fields
        ' joined into the grid row. Field1 uses key 30530 and Field6 uses key 903746 in all three
        ' rows. In this row, Field3 and Field8 share key 690.
        _printRows(z).Field1 = Resources2.StringTable.GetString2(30530)
        _printRows(z).Field2 = Resources2.StringTable.GetString2(928536)
        _printRows(z).Field3 = Resources2.StringTable.GetString2(690)
        _printRows(z).Field4 = Resources2.StringTable.GetString2(173948)
        _printRows(z).Field12 = Resources2.StringTable.GetString2(16796)
        _printRows(z).Field6 = Resources2.StringTable.GetString2(903746)
        _printRows(z).Field8 = Resources2.StringTable.GetString2(690)
        _printRows(z).Field10 = Resources2.StringTable.GetString2(928590)
        ' Row factors go 2, 5 and 10 for rows 1, 2 and 3, each kept at the same index as that
        ' row's fields.
        _rowFactors(z) = 2
        ' Cells are joined with the same separator entry, in the fixed order Field1, Field2,
        ' Field12, Field8, Field6, Field3, Field4, Field10, then the two blank cells. This is
        ' not numeric field order. Changing the order moves text into different grid columns, and
        ' so does changing the separator.
        FlexStampa.AddItem(_printRows(z).Field1 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field2 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field12 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field8 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field6 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field3 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field4 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field10 +
                           Resources2.StringTable.GetString2(11550) +
                           extraText +
                           Resources2.StringTable.GetString2(11550) +
                           MyStri, -1)
        ' Row 2 reuses the same join expression as row 1. If the cell order is changed in one
        ' AddItem call but not in the others, the rows no longer share a column layout.
        z = 2
        _printRows(z).Field1 = Resources2.StringTable.GetString2(30530)
        _printRows(z).Field2 = Resources2.StringTable.GetString2(928604)
        _printRows(z).Field3 = Resources2.StringTable.GetString2(928684)
        ' Key 177696 is the same key used for Fax above.
        _printRows(z).Field4 = Resources2.StringTable.GetString2(177696)
        _printRows(z).Field12 = Resources2.StringTable.GetString2(46092)
        _printRows(z).Field6 = Resources2.StringTable.GetString2(903746)
        _printRows(z).Field8 = Resources2.StringTable.GetString2(928694)
        _printRows(z).Field10 = Resources2.StringTable.GetString2(928710)
        _rowFactors(z) = 5
        FlexStampa.AddItem(_printRows(z).Field1 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field2 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field12 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field8 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field6 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field3 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field4 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field10 +
                           Resources2.StringTable.GetString2(11550) +
                           extraText +
                           Resources2.StringTable.GetString2(11550) +
                           MyStri, -1)
        ' Row 3 assigns Field10 before Field12. Assignment order has no effect because AddItem
        ' reads every field only after all of them are set.
        z = 3
        _printRows(z).Field1 = Resources2.StringTable.GetString2(30530)
        _printRows(z).Field2 = Resources2.StringTable.GetString2(928724)
        _printRows(z).Field3 = Resources2.StringTable.GetString2(928800)
        _printRows(z).Field4 = Resources2.StringTable.GetString2(772358)
        _printRows(z).Field10 = Resources2.StringTable.GetString2(928810)
        _printRows(z).Field12 = Resources2.StringTable.GetString2(46092)
        _printRows(z).Field6 = Resources2.StringTable.GetString2(903746)
        ' Uses key 928684, the key that row 2 used for Field3.
        _printRows(z).Field8 = Resources2.StringTable.GetString2(928684)
        _rowFactors(z) = 10
        FlexStampa.AddItem(_printRows(z).Field1 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field2 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field12 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field8 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field6 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field3 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field4 +
                           Resources2.StringTable.GetString2(11550) +
                           _printRows(z).Field10 +
                           Resources2.StringTable.GetString2(11550) +
                           extraText +
                           Resources2.StringTable.GetString2(11550) +
                           MyStri, -1)
        ' Takes whatever _sourceCode holds at this moment; reassigning _sourceCode later does not
        ' change Department.
        Department = _sourceCode
        ' These assignments replace the values set earlier in the method, and they are what the
        ' fields hold after it returns.
        _orderDate = Resources2.StringTable.GetString2(928836)
        _orderNumber = Resources2.StringTable.GetString2(928856)
        _deliveryDate = Resources2.StringTable.GetString2(928870)
        _issueDate = Resources2.StringTable.GetString2(928900)
        _shippingMethod = Resources2.StringTable.GetString2(928914)
        _carrierName = Resources2.StringTable.GetString2(928928)
        _trackingCode = Resources2.StringTable.GetString2(928954)
        ' Final values for _memoText and _auxText; the key-669860 text assigned at the start is
        ' discarded.
        _memoText = Resources2.StringTable.GetString2(557204)
        _auxText = Resources2.StringTable.GetString2(928968)
    End Sub
End Class
End Namespace
