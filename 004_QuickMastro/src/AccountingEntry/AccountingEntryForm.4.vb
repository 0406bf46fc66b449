' Validates the mask code typed into txtMaschera and shows an information message box, returning
' False, on the first rule the code breaks. The text is uppercased and padded or cut to exactly
' five characters. It is then tested against prefixes read from Resources2.StringTable, then
' against two single leading characters, and finally against the seven _txtCodAttivo boxes, at
' least one of which must hold text.
Namespace AccountingEntry
Partial Friend Class AccountingEntryForm
    Inherits System.Windows.Forms.Form

    Private Function IsMaskValid() As Boolean
        Dim sMAsk As String

        ' Padding with five spaces before taking five characters means Mid never runs short, so
        ' every prefix test of two to five characters compares against a full-width slice; an
        ' input of "ab" becomes "AB   ".
        sMAsk = Mid(UCase(txtMaschera.Text) & Space(5), 1, 5)

        ' Select Case True runs only the first case whose condition holds, so the order of these
        ' checks decides which message the user sees. Each Exit Function leaves the Boolean result
        ' at its default, False.
        Select Case True
            Case Trim(sMAsk) = ""
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(332266), vbInformation, Resources2.StringTable.GetString2(1720))
                Exit Function
            ' VB evaluates And before Or, so the month range test pairs only with the prefix from
            ' entry 266118. That prefix is rejected only when characters four and five read 1 to
            ' 12: Val of "07" gives 7 and is rejected, while "13" passes this case.
            Case Trim(sMAsk) = "" Or Mid(sMAsk, 1, 3) = Resources2.StringTable.GetString2(332362) Or Mid(sMAsk, 1, 3) = Resources2.StringTable.GetString2(332372) Or Mid(sMAsk, 1, 3) = Resources2.StringTable.GetString2(332382) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(318346) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(318576) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(318358) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(318588) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(318370) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(318600) Or Mid(sMAsk, 1, 2) = Resources2.StringTable.GetString2(317948) Or Mid(sMAsk, 1, 3) = Resources2.StringTable.GetString2(317982) Or Mid(sMAsk, 1, 3) = Resources2.StringTable.GetString2(317992) Or Mid(sMAsk, 1, 3) = Resources2.StringTable.GetString2(318002) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(282214) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(282200) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(135234) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(279772) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(279466) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(332788) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(282228) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(332392) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(332406) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(332420) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(277868) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(277970) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(278072) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(278174) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(332434) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(277210) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(277304) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(277398) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(332446) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(277586) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(277680) Or Mid(sMAsk, 1, 5) = Resources2.StringTable.GetString2(277774) Or Mid(sMAsk, 1, 3) = Resources2.StringTable.GetString2(266118) And (Val(Mid(sMAsk, 4, 2)) >= 1 And Val(Mid(sMAsk, 4, 2)) <= 12) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(317956) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(279902) Or Mid(sMAsk, 1, 4) = Resources2.StringTable.GetString2(279890)
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(332458), vbInformation, Resources2.StringTable.GetString2(1720))
                Exit Function
            Case Mid(sMAsk, 1, 1) = Resources2.StringTable.GetString2(1474)
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(332802), vbInformation, Resources2.StringTable.GetString2(1720))
                Exit Function
            Case Mid(sMAsk, 1, 1) = Resources2.StringTable.GetString2(313896)
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(332920), vbInformation, Resources2.StringTable.GetString2(1720))
                Exit Function
            ' This case is reached only when the mask passed every earlier check, and it fails
            ' when all seven code boxes are blank or hold only spaces.
            Case Trim(_txtCodAttivo_0.Text) = "" And Trim(_txtCodAttivo_1.Text) = "" And Trim(_txtCodAttivo_2.Text) = "" And Trim(_txtCodAttivo_3.Text) = "" And Trim(_txtCodAttivo_4.Text) = "" And Trim(_txtCodAttivo_5.Text) = "" And Trim(_txtCodAttivo_6.Text) = ""
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(333110), vbInformation, Resources2.StringTable.GetString2(1720))
                Exit Function
        End Select
        Return True
    End Function
End Class
End Namespace
