' Holds shared licensing and edition state in public module fields, and uses the current
' DocumentType to set runtime limits and decide which fields the user may edit. ApplyEditionLimits
' matches DocumentType against edition strings from StringTable, sets DetailText and
' AppState.sRicorsivo, then always hands off to ApplyAmountLimits, which picks wide or narrow
' amount bounds from AppState.HideWindow. IsFieldEditable maps a field name plus DocumentType to a
' yes/no answer; some fields also require IsLicensed. When the answer is no, it may show an
' information box. DocumentType, and IsLicensed where it matters, must be set before these methods
' are called, because nothing here assigns them.
Imports Resources2
Imports SessionState

Namespace Activation
Module LicenseChecks
    Public LastNotice As String = ""
    ''' <summary>
    ''' Current edition or document type string, compared by every method here against StringTable
    ''' values; it is never assigned in this module, so callers must set it first.
    ''' </summary>
    Public DocumentType As String
    ''' <summary>
    ''' Text naming the current edition, written by ApplyEditionLimits and overwritten again at the
    ''' start of IsFieldEditable for some types; it is spliced into the refusal messages, so its
    ''' value at the time of the check decides what the user reads.
    ''' </summary>
    Public DetailText As String = ""
    Public SecondaryCode As String
    Public ContactAddress As String
    ''' <summary>
    ''' Defaults to False, so every licence-gated case in IsFieldEditable answers False until other
    ''' code sets this to True.
    ''' </summary>
    Public IsLicensed As Boolean
    ''' <summary>
    ''' Module field initializers run once, in declaration order, when the module is first touched;
    ''' each StringTable lookup below therefore happens once, not per call.
    ''' </summary>
    Public AppName As String = StringTable.GetString2(1341724)
    Public VersionNumber As String = StringTable.GetString2(1341738)
    Public GraceDays As Integer = 5
    Public SupportUrl As String = StringTable.GetString2(1341750)
    Public ActivationUrl As String = StringTable.GetString2(1341858)
    ''' <summary>
    ''' VB array bounds are inclusive, so this declares eleven flags, indices 0 through 10.
    ''' </summary>
    Public FeatureFlags(10) As Boolean
    Public BasicEdition As String = StringTable.GetString2(1106360)
    Public TrialMessage As String = StringTable.GetString2(1341940)
    Public ExpiryMessage As String = StringTable.GetString2(1342022)
    Public PurchaseUrl As String = StringTable.GetString2(1342118)
    Public RenewUrl As String = StringTable.GetString2(1342166)
    ''' <summary>
    ''' Relies on declaration order: VersionNumber is initialized above, so it already holds its
    ''' table value here. Mid takes two characters starting at the third (1-based); if VersionNumber
    ''' is shorter than three characters, Mid yields an empty string and the tag is just the two
    ''' table strings joined.
    ''' </summary>
    Public BuildTag As String = StringTable.GetString2(1342298) & Mid(VersionNumber, 3, 2) & StringTable.GetString2(98330)
    Public HelpUrl As String = StringTable.GetString2(1342388)
    Public RegistrationKey As String = ""
    Public CustomerName As String = ""
    Public CompanyName As String = ""

    ''' <summary>
    ''' Not assigned in this module, so it stays Nothing until other code sets it.
    ''' </summary>
    Public LicenseInfo As SoftActivate.Licensing.LicenseTemplate
    ''' <summary>
    ''' Worked values: 137*1 = 137, 19*2 = 38 (next line), 400*2 = 800 (line after).
    ''' </summary>
    Public StandardLimit As Integer = 137 * 1
    Public ProLimit As Integer = 19 * 2
    Public EnterpriseLimit As Integer = 400 * 2
    Public RetryCount As Integer = 5
    Public WarningDays As Integer = 7
    Public LastActivationCode As String = ""
    Public ActivationCode As String = ""
    Public FailureCount As Integer = 0

    ''' <summary>
    ''' Sets DetailText and the AppState.sRicorsivo level from DocumentType, then refreshes the
    ''' amount bounds. Cases are tested top to bottom and the first equal string wins. Because the
    ''' case values come from StringTable at run time, if two entries ever resolved to the same
    ''' text, only the earlier case would apply.
    ''' </summary>
    Public Sub ApplyEditionLimits()

        ' Reset before matching, so a DocumentType that matches no case leaves sRicorsivo at 1 and
        ' leaves DetailText as it was.
        AppState.sRicorsivo = 1
        Select Case DocumentType
            ' BasicEdition is the module field, fixed at module initialization, rather than a
            ' fresh table lookup like the other cases.
            Case BasicEdition
                ' Builds the display text as edition name, a separator string from the table, then
                ' VersionNumber.
                DetailText = BasicEdition & StringTable.GetString2(1308) & VersionNumber
                ' Levels used below: 500 for this edition and the one at the 246952 entry, 100 for
                ' the 232906 and 690 entries, and 1 for the rest.
                AppState.sRicorsivo = 500
            Case StringTable.GetString2(349654)
                DetailText = StringTable.GetString2(1342558) & VersionNumber
                AppState.sRicorsivo = 1
            Case StringTable.GetString2(90530)
                DetailText = StringTable.GetString2(1342574) & VersionNumber
                AppState.sRicorsivo = 1
            Case StringTable.GetString2(624816)
                DetailText = StringTable.GetString2(1342588) & VersionNumber
                AppState.sRicorsivo = 1
            Case StringTable.GetString2(108170)
                DetailText = StringTable.GetString2(1342600) & VersionNumber
                AppState.sRicorsivo = 1

            ' Same pattern as above, but with a level of 100 instead of 1.
            Case StringTable.GetString2(232906)
                DetailText = StringTable.GetString2(1342620) & VersionNumber
                AppState.sRicorsivo = 100
            Case StringTable.GetString2(246952)
                DetailText = StringTable.GetString2(1342632) & VersionNumber
                AppState.sRicorsivo = 500
            Case StringTable.GetString2(690)
                DetailText = StringTable.GetString2(1342650) & VersionNumber
                AppState.sRicorsivo = 100
        End Select
        ' Runs whether or not a case matched, so the amount bounds always reflect the current
        ' AppState.HideWindow after an edition change.
        ApplyAmountLimits()
    End Sub
    ''' <summary>
    ''' Chooses AppState amount bounds from one input, AppState.HideWindow. ValidateAmounts is
    ''' cleared first so it never keeps a True from an earlier call.
    ''' </summary>
    Public Sub ApplyAmountLimits()
        AppState.ValidateAmounts = False
        If AppState.HideWindow = True Then
            AppState.ValidateAmounts = True
        End If
        If AppState.ValidateAmounts = True Then
            ' The D suffix makes this a Decimal literal; 9,999,999,999 is beyond Integer's
            ' 2,147,483,647. The wide set is 9,999,999,999 / -999,999,999 / 900,000,000.
            AppState.Increment = 9999999999D
            AppState.MinimumAmount = -999999999
            AppState.RoundingStep = 900000000
        Else
            ' The narrow set is 999,999 / -99,999 / 900,000, about a thousandth of the wide
            ' bounds.
            AppState.Increment = 999999
            AppState.MinimumAmount = -99999
            AppState.RoundingStep = 900000
        End If

    End Sub

    ''' <summary>
    ''' Answers whether fieldName may be edited under the current DocumentType, and for some fields
    ''' under IsLicensed too. Results follow two patterns. Chains of "&lt;&gt;" joined by And allow
    ''' only the listed types. Chains of "=" joined by Or block only the listed types. If the answer
    ''' is False and a message is armed, it shows an information box. Pass quiet = True to suppress
    ''' the generic refusal, but see the 1137832 case below.
    ''' </summary>
    Public Function IsFieldEditable(fieldName As String, Optional quiet As Boolean = False) As Boolean

        ' Overwrites the DetailText set by ApplyEditionLimits, and the new value stays after this
        ' function returns. For types not listed here, including BasicEdition and the 108170
        ' entry, DetailText keeps its previous value.
        If DocumentType = StringTable.GetString2(90530) Then DetailText = StringTable.GetString2(1102626)
        If DocumentType = StringTable.GetString2(624816) Then DetailText = StringTable.GetString2(1102508)
        If DocumentType = StringTable.GetString2(232906) Then DetailText = StringTable.GetString2(1102598)
        If DocumentType = StringTable.GetString2(246952) Then DetailText = StringTable.GetString2(1102566)
        If DocumentType = StringTable.GetString2(690) Then DetailText = StringTable.GetString2(1102534)
        If DocumentType = StringTable.GetString2(349654) Then DetailText = StringTable.GetString2(1123622)


        ' Holds the refusal text. Cases may replace it, but it is only shown if BOverrideMessage
        ' is True at the end.
        Dim mess As String = ""

        ' Any run-time error below jumps to my_error, which returns False and shows a critical box
        ' even when quiet is True.
        On Error GoTo my_error

        ' Default result. Field names matching no case, and conditional cases whose If does not
        ' match, fall through as False.
        IsFieldEditable = False
        Dim BOverrideMessage As Boolean = False

        ' Only the non-quiet path arms the generic refusal. In quiet mode mess may still be filled
        ' in below, but it stays hidden unless a case sets BOverrideMessage itself.
        If quiet = False Then
            mess = StringTable.GetString2(236458) & DetailText & StringTable.GetString2(236510)
            BOverrideMessage = True
        End If

        ' VB And and Or do not short-circuit, so every StringTable lookup in a condition runs even
        ' after the result is known.
        Select Case fieldName
            Case StringTable.GetString2(1061040)
                ' Example of the "<>" pattern: editable only when DocumentType equals the 246952
                ' entry. Any other type gives False.
                If DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(1088214)
                ' Trace with DocumentType equal to the 232906 entry: the first "<>" is True, the
                ' second is False, so the And chain is False and the Else branch makes the field
                ' editable. The same holds for the 246952 and 624816 entries.
                If DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(624816) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(1066960)
                If DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(236280)
                If DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(232906) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(782326)
                If DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(801192)
                ' Example of the inverse "=" pattern: editable for every type except the 90530
                ' entry.
                If DocumentType = StringTable.GetString2(90530) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Listing two field names in one Case gives both the same rule.
            Case StringTable.GetString2(802590), StringTable.GetString2(1342662)
                If DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(624816) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(1342684)
                If DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(232906) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(1342712)
                If DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(349654) And DocumentType <> StringTable.GetString2(690) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(1065142)
                If DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(349654) And DocumentType <> StringTable.GetString2(690) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(779592)
                If DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(246834)
                If DocumentType <> StringTable.GetString2(90530) And DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(1099768)
                ' The 624816 entry is compared twice. The repeat does not change the result.
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(624816) And DocumentType <> StringTable.GetString2(90530) And DocumentType <> StringTable.GetString2(624816) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(1056202)
                If DocumentType = StringTable.GetString2(690) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(1342738), StringTable.GetString2(387446)
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(787170)
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(544256)
                If DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(246806)
                If DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(920282)
                If DocumentType <> StringTable.GetString2(624816) And DocumentType <> StringTable.GetString2(90530) And DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(920260)
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(568324)
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(1342778)
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(690) And DocumentType <> StringTable.GetString2(90530) And DocumentType <> StringTable.GetString2(624816) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Licence-gated pattern. For the listed types, the result equals IsLicensed, and a
            ' refusal switches mess to the licence text built around DetailText. For other types
            ' the result stays False and mess keeps the generic text.
            Case StringTable.GetString2(347442)
                If DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Then
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(474518)
                If DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Then
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(1342806)
                If DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Then
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' Same licence gate, widened to four document types.
            Case StringTable.GetString2(1342834)
                If DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(624816) Then
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' Same licence gate, widened to six types; only BasicEdition and the 349654 entry fall
            ' outside it.
            Case StringTable.GetString2(907238)
                If DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Or DocumentType = StringTable.GetString2(690) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(624816) Or DocumentType = StringTable.GetString2(108170) Then
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(739998)
                If DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Then
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' Not licence-gated: True for the four listed types, otherwise left False from the
            ' default.
            Case StringTable.GetString2(585498)
                If DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(624816) Or DocumentType = StringTable.GetString2(246952) Or DocumentType = StringTable.GetString2(690) Then
                    IsFieldEditable = True
                End If
            Case StringTable.GetString2(1342858)
                If DocumentType = StringTable.GetString2(690) Then IsFieldEditable = False Else IsFieldEditable = True
            ' The 690 entry is always refused. For any other type the True below is replaced at
            ' once, so the result is simply IsLicensed.
            Case StringTable.GetString2(16882)
                If DocumentType = StringTable.GetString2(690) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' Allows only three types, then applies the licence gate the same way as the case
            ' above.
            Case StringTable.GetString2(310430)
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(690) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' Only the 246952 entry qualifies, and then only when licensed.
            Case StringTable.GetString2(1342886)
                If DocumentType <> StringTable.GetString2(246952) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(733432)
                If DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(690) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' Unlike the other cases, this one forces BOverrideMessage on. For the two allowed
            ' types, an unlicensed call shows its own message even when quiet is True. For other
            ' types the refusal follows the quiet flag as usual.
            Case StringTable.GetString2(1137832)
                If DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(690) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = IsLicensed
                    mess = StringTable.GetString2(1343396)
                    BOverrideMessage = True
                End If
            Case StringTable.GetString2(696192)
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(690) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(297566)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Or DocumentType = StringTable.GetString2(90530) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(285874)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Or DocumentType = StringTable.GetString2(90530) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(1068612)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Clearing BOverrideMessage means a refusal of this field is never shown, even in
            ' non-quiet calls.
            Case StringTable.GetString2(37684)
                BOverrideMessage = False
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(624816) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Also silent on refusal, and blocks only the 349654 entry.
            Case StringTable.GetString2(1342910)
                BOverrideMessage = False
                If DocumentType = StringTable.GetString2(349654) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Blocks the 349654 and 690 entries for both field names.
            Case StringTable.GetString2(1342928), StringTable.GetString2(1342950)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(690) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Blocked for two types. For the rest, the result is IsLicensed with the licence
            ' message on refusal.
            Case StringTable.GetString2(787466)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' Allowed only for the 232906 and 246952 entries, and only when licensed.
            Case StringTable.GetString2(1342978)
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then
                        mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                    Else
                        If DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(624816) Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1343490), MsgBoxStyle.Information, StringTable.GetString2(1720))

                        End If
                    End If
                End If
            Case StringTable.GetString2(1093536)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Blocks three types outright. The others depend on IsLicensed.
            Case StringTable.GetString2(1343030)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(690) Or DocumentType = StringTable.GetString2(108170) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(1343082)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(624816) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(387252)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' For the five listed types the result is IsLicensed. The 349654 and 108170 entries,
            ' and BasicEdition, stay False with the generic message.
            Case StringTable.GetString2(254086)
                If DocumentType = StringTable.GetString2(624816) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Or DocumentType = StringTable.GetString2(690) Then
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(737952)
                If DocumentType = StringTable.GetString2(624816) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Then
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(1343122)
                If DocumentType = StringTable.GetString2(624816) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Or DocumentType = StringTable.GetString2(690) Then
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(305050)
                If DocumentType = StringTable.GetString2(624816) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Or DocumentType = StringTable.GetString2(690) Then
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(252476)
                If DocumentType = StringTable.GetString2(624816) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Or DocumentType = StringTable.GetString2(690) Then
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' Plain allow-list with no licence gate: True for five types, False otherwise.
            Case StringTable.GetString2(104054)
                If DocumentType = StringTable.GetString2(624816) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Or DocumentType = StringTable.GetString2(690) Then
                    IsFieldEditable = True
                End If
            ' Licence gate over five types, with no separate True assignment first.
            Case StringTable.GetString2(1093732)
                If DocumentType = StringTable.GetString2(624816) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Or DocumentType = StringTable.GetString2(690) Then
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(294330)
                If DocumentType = StringTable.GetString2(624816) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(232906) Or DocumentType = StringTable.GetString2(246952) Or DocumentType = StringTable.GetString2(690) Then
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(308450)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(520654)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(523036)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Blocks only the 108170 entry.
            Case StringTable.GetString2(671436)
                If DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(514536)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(189406)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Only the 349654 entry is blocked outright. All other types, including BasicEdition,
            ' depend on IsLicensed.
            Case StringTable.GetString2(1058354)
                If DocumentType = StringTable.GetString2(349654) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(1059320)
                If DocumentType = StringTable.GetString2(349654) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' Always editable, whatever DocumentType or IsLicensed hold.
            Case StringTable.GetString2(1058184)
                IsFieldEditable = True
            Case StringTable.GetString2(362164)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            ' Blocks four types with no licence check.
            Case StringTable.GetString2(371582)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Or DocumentType = StringTable.GetString2(90530) Or DocumentType = StringTable.GetString2(624816) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(356818)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then
                    IsFieldEditable = False
                Else
                    IsFieldEditable = True
                    IsFieldEditable = IsLicensed
                    If IsFieldEditable = False Then mess = StringTable.GetString2(1343250) & DetailText & StringTable.GetString2(1343364)
                End If
            Case StringTable.GetString2(672964), StringTable.GetString2(189472)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            ' A refusal for the 349654 entry is made silent by clearing BOverrideMessage.
            Case StringTable.GetString2(423158)
                If DocumentType = StringTable.GetString2(349654) Then
                    IsFieldEditable = False
                    BOverrideMessage = False
                Else
                    IsFieldEditable = True
                End If
            Case StringTable.GetString2(694852)
                If DocumentType = StringTable.GetString2(349654) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(561048)
                If DocumentType = StringTable.GetString2(349654) Then IsFieldEditable = False Else IsFieldEditable = True
            ' For the three listed types, editability depends on AppState.ClientNote instead of
            ' the licence. Other types are always allowed.
            Case StringTable.GetString2(1343144)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Or DocumentType = StringTable.GetString2(690) Then
                    ' Val reads only the leading number. "7" or "7x" gives 7, which is editable.
                    ' An empty or non-numeric value gives 0, also editable. "11" or "15" gives a
                    ' refusal.
                    If Val(AppState.ClientNote) < 11 Then IsFieldEditable = True Else IsFieldEditable = False
                Else
                    IsFieldEditable = True
                End If
            ' Allow-list of three types, the same rule as the next case.
            Case StringTable.GetString2(1343180)
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(690) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(416890)
                If DocumentType <> StringTable.GetString2(232906) And DocumentType <> StringTable.GetString2(246952) And DocumentType <> StringTable.GetString2(690) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(474496)
                If DocumentType = StringTable.GetString2(349654) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Replaces the generic text with a case-specific message. It is shown only when quiet
            ' is False, since this case does not touch BOverrideMessage.
            Case StringTable.GetString2(1069666)
                If DocumentType = StringTable.GetString2(349654) Then
                    IsFieldEditable = False
                    mess = StringTable.GetString2(1343620)
                Else
                    IsFieldEditable = True
                End If
            Case StringTable.GetString2(1343218)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            Case StringTable.GetString2(702966)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(108170) Then IsFieldEditable = False Else IsFieldEditable = True
            ' Last case: blocks the 349654 and 690 entries.
            Case StringTable.GetString2(119050)
                If DocumentType = StringTable.GetString2(349654) Or DocumentType = StringTable.GetString2(690) Then IsFieldEditable = False Else IsFieldEditable = True
        End Select

        ' A box appears only when the answer is False and a message is armed. With quiet = True
        ' that happens only through the 1137832 case.
        If IsFieldEditable = False And BOverrideMessage = True Then QuickMastro.MsgBoxOverrides.MsgBox(mess, MsgBoxStyle.Information, StringTable.GetString2(1720))
        ' Leaves before the label, so a normal call never runs the error handler.
        Exit Function
' Reached only through On Error; it overrides whatever result a case had already set.
my_error:
        IsFieldEditable = False
        ' The title joins a table string with Str(Err.Number). Str puts a leading space before
        ' non-negative numbers, so the number is separated from the preceding text.
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, StringTable.GetString2(1343766) & Str(Err.Number))
    End Function


End Module
End Namespace
