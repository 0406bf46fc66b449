Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>
    ''' True when a VAT code names a rate, so its rows carry tax: the stock report (StockReports)
    ''' takes a row's tax only for such codes, as it adds tax totals only for codes with Val &lt;&gt; 0.
    ''' </summary>
    Public Function IsTaxableCode(ByVal code As String) As Boolean
        Return Val(Trim(code)) <> 0
    End Function

    ''' <summary>
    ''' Seek key of the withholding/ledger tag that joins its key fields (code, group, two more): the
    ''' parts joined in order, as the tag's key expression joins the stored fields (InvoiceEntry3,
    ''' ClinicLedger call it with the last two empty).
    ''' </summary>
    Public Function BuildLookupKey(ByVal code As String, ByVal group As String, ByVal part3 As String, ByVal part4 As String) As String
        Return code & group & part3 & part4
    End Function

    ''' <summary>
    ''' Currency rounding of an amount the invoice forms work out to 3 decimals: 2 decimals, halves
    ''' away from zero (2.715 gives 2.72, -2.715 gives -2.72).
    ''' </summary>
    Public Function RoundAmount(ByVal value As Decimal) As Decimal
        Return Math.Round(value, 2, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' Enables or disables the inputs of a frame (the invoice forms call it as AppHelpers').
    ''' (It was a method of InvoiceEntry5.InvoiceForm, moved here unchanged.)
    ''' Only direct children of PassFrame are changed; controls inside nested containers keep their
    ''' state. Any exception ends the loop silently, so later controls are left unchanged.
    ''' </summary>
    Public Sub SetControlsEnabled(ByRef PassFrame As Control, VisibleState As Boolean)
        Try
            Dim ignoraScrivibile As Boolean = False
            If VisibleState = False Then ignoraScrivibile = True
            For Each aControl As Control In PassFrame.Controls
                Dim aControlType As Type = aControl.GetType

                ' Types are matched on a substring of the upper-cased type name, so "CheckBox"
                ' matches "CHECKBOX". Types that match none of the three are skipped.
                If aControlType.Name.ToUpper.Contains("MRTEXTBOX") Then
                    TryCast(aControl, mrTextbox.mrTextbox).Enabled = VisibleState
                    ' The background is set to this light grey whether the control is being
                    ' enabled or disabled.
                    TryCast(aControl, mrTextbox.mrTextbox).BackColor = Color.FromArgb(250, 250, 250)
                End If

                If aControlType.Name.ToUpper.Contains("CHECKBOX") Then
                    TryCast(aControl, CheckBox).Enabled = VisibleState
                End If

                If aControlType.Name.ToUpper.Contains("COMBOBOX") Then
                    TryCast(aControl, ComboBox).Enabled = VisibleState
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
End Module
End Namespace
