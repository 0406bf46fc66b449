' Opens the entry form that matches a coded document reference, choosing among several invoice,
' receipt and account forms by comparing a derived type string against fixed string-table entries.
' All three public routines follow the same pattern: get a key from RecordLookup.QueryEntries or
' from the user through DocumentTypeForm, build a type string, then run the first matching branch.
' OpenDocumentLoop calls SoloVisualizza on each form and repeats the lookup whenever a closed form
' leaves a value in SessionState.AppState.ExportPath. OpenFileWithOptions can instead configure a
' form without showing it, and OpenFile is its wrapper with the navigation frame hidden.
Imports QuickMastro
Imports Resources2.StringTable

Namespace DocumentLauncher
''' <summary>
''' Holds no fields; apart from its arguments, dispatch depends only on external state read through
''' ReadStoredValue and SessionState.AppState.ExportPath.
''' </summary>
Module DocumentDispatcher
''' <summary>
''' Apre la videata specifica in base alla designazione codificata
''' </summary>
''' <param name="CodeDoc">Stringa codificata</param>
Public Sub OpenDocumentLoop(ByVal CodeDoc As String)
' Descr, Tipo and values are read as outputs of QueryEntries on each pass, and NumArg is its
' result, where 0 means no match.
Dim Descr As String
Dim NumArg As Integer
Dim Tipo As Short

Again:

' Descr is cleared and values reallocated before every lookup, so no output from the previous pass
' carries into this one.
Descr = ""
' Upper bound 3 gives four slots, indices 0 to 3.
Dim values(3) As String

' CodeDoc is the input key; on a repeated pass it holds the ExportPath value left by the previous
' form.
NumArg = CodeUtils.RecordLookup.QueryEntries(CodeDoc, Descr, Tipo, values)

' No matching entry: the user is told and the sub ends without opening any form.
If NumArg = 0 Then
    MsgBox(GetString2(1260464), MsgBoxStyle.Information, GetString2(1720))

    Exit Sub
End If

' The trimmed description plus the GetString2(480) suffix forms the type key that every branch
' below tests, mostly by exact equality.
Dim StrDoc As String = Trim(Descr) & GetString2(480)

    ' More than one entry with Tipo 0 goes to AccountForm, which gets the code as CurrentNumber
    ' and the key as DocumentType.
    If NumArg > 1 And Tipo = 0 Then
        Dim Frm As New Accounting4.AccountForm

        With Frm
            .CurrentNumber = CodeDoc
            .DocumentType = StrDoc

            .SetModCancella()

            .SoloVisualizza()

            .ShowDialog()

        End With

        ' This is the redirect step repeated after every form. An empty ExportPath ends the sub.
        ' Otherwise its value becomes the next lookup code, and StrDoc is set to the
        ' GetString2(684) marker.
        If SessionState.AppState.ExportPath = "" Then
            '12/10/12
            Exit Sub
        End If

        CodeDoc = SessionState.AppState.ExportPath

        ' The marker is what the check before Goto compares against, and it also stops the Tipo 0
        ' fallback at the end from running on this pass.
        StrDoc = GetString2(684)
    End If


    ' This is the gate for the five forms that receive the values array through
    ' SetModCancella(values). It requires a key starting with one of two prefixes and non-null
    ' slots 0 and 1. For the array declared above, Length is 4, so the first test passes unless
    ' QueryEntries replaced the array.
    If values.Length > 3 And
        (StrDoc.StartsWith(GetString2(59224)) Or StrDoc.StartsWith(GetString2(132828))) AndAlso
        values(0) IsNot Nothing AndAlso
        values(1) IsNot Nothing Then

        ' Each branch in this group follows the same steps. It sets the code and the type, sets
        ' the mode to GetString2(97196), and calls SetModCancella(values) and SoloVisualizza. It
        ' then shows the dialog only if the form's status flag is still False.
        If StrDoc = GetString2(633266) Then
            With New Invoicing12.InvoiceForm(StrDoc)
                .ExitStatus = CodeDoc
                .ContextCode = StrDoc
                .ActionCode = GetString2(97196)
                .SetModCancella(values)
                .SoloVisualizza()

                ' Aborted is read after SetModCancella and SoloVisualizza, so what they leave in
                ' it decides whether the dialog appears; the ExportPath check below runs in both
                ' cases.
                If Not .Aborted Then _
                    .ShowDialog()
            End With

            If SessionState.AppState.ExportPath = "" Then
                '12/10/12
                Exit Sub
            End If

            CodeDoc = SessionState.AppState.ExportPath
            StrDoc = GetString2(684)
        End If

        If StrDoc = GetString2(282228) Or
            StrDoc = GetString2(278380) Or
            StrDoc = GetString2(278484) Or
            StrDoc = GetString2(278588) Then

            ' Same steps, but this form takes the type in CurrentUser and HasFailed gates the
            ' dialog.
            With New Invoicing5.InvoiceEntryForm(StrDoc)
                .CurrentNumber = CodeDoc
                .CurrentUser = StrDoc
                .OperationMode = GetString2(97196)
                .SetModCancella(values)
                .SoloVisualizza()

                If Not .HasFailed Then _
                    .ShowDialog()
            End With

            If SessionState.AppState.ExportPath = "" Then
                '12/10/12
                Exit Sub
            End If

            CodeDoc = SessionState.AppState.ExportPath
            StrDoc = GetString2(684)

        End If


        If StrDoc = GetString2(277868) Or
            StrDoc = GetString2(633282) Or
            StrDoc = GetString2(633298) Or
            StrDoc = GetString2(633314) Then

            ' Here the type goes into DefaultDocType and HasErrors gates the dialog.
            With New InvoiceEntry.InvoiceEntryForm(StrDoc)
                .CurrentNumber = CodeDoc
                .DefaultDocType = StrDoc
                .OperationMode = GetString2(97196)
                .SetModCancella(values)
                .SoloVisualizza()

                If Not .HasErrors Then _
                    .ShowDialog()
            End With

            If SessionState.AppState.ExportPath = "" Then
                '12/10/12
                Exit Sub
            End If

            CodeDoc = SessionState.AppState.ExportPath
            StrDoc = GetString2(684)

        End If

        If StrDoc = GetString2(332446) Or
            StrDoc = GetString2(277586) Or
            StrDoc = GetString2(277680) Or
            StrDoc = GetString2(277774) Then

            ' Invoicing6 takes the type in DocumentType, and HasFailed gates the dialog.
            With New Invoicing6.InvoiceEntryForm(StrDoc)
                .CurrentNumber = CodeDoc
                .DocumentType = StrDoc
                .OperationMode = GetString2(97196)
                .SetModCancella(values)
                .SoloVisualizza()

                If Not .HasFailed Then _
                    .ShowDialog()
            End With

            If SessionState.AppState.ExportPath = "" Then
                '12/10/12
                Exit Sub
            End If

            CodeDoc = SessionState.AppState.ExportPath
            StrDoc = GetString2(684)

        End If

        If StrDoc = GetString2(332434) Or
            StrDoc = GetString2(277210) Or
            StrDoc = GetString2(277304) Or
            StrDoc = GetString2(277398) Then

            ' InvoiceEntry7 receives the type through ContoText and is shown only if
            ' HasDeferredRates is False.
            With New InvoiceEntry7.InvoiceEntryForm(StrDoc)
                .CurrentNumber = CodeDoc
                .ContoText = StrDoc
                .OperationMode = GetString2(97196)
                .SetModCancella(values)
                .SoloVisualizza()

                If Not .HasDeferredRates Then _
                    .ShowDialog()
            End With

            If SessionState.AppState.ExportPath = "" Then
                '12/10/12
                Exit Sub
            End If

            CodeDoc = SessionState.AppState.ExportPath
            StrDoc = GetString2(684)

        End If

    End If

    ' And binds tighter than Or, so this reads as (Tipo > 0 And StrDoc starts with the
    ' GetString2(59224) prefix) Or StrDoc equals one of four keys. For example, Tipo 0 with StrDoc
    ' equal to GetString2(332372) still enters.
    If Tipo > 0 And StrDoc.StartsWith(GetString2(59224)) _
      Or StrDoc = GetString2(332372) _
      Or StrDoc = GetString2(318576) _
      Or StrDoc = GetString2(318588) _
      Or StrDoc = GetString2(318600) Then

        ' This form and the two that follow take no values array: SetModCancella is called without
        ' arguments, so values(0) and values(1) need not be filled.
        With New InvoiceForms.InvoiceEntryForm(StrDoc)
            .ProgressText = CodeDoc
            .DocTypeCode = StrDoc
            .ActionCode = GetString2(97196)
            .SetModCancella()
            .SoloVisualizza()
            If Not .HasChanges Then _
                .ShowDialog()
        End With

        If SessionState.AppState.ExportPath = "" Then
            '12/10/12
            Exit Sub
        End If

        CodeDoc = SessionState.AppState.ExportPath
        StrDoc = GetString2(684)

    End If

    If StrDoc = GetString2(332362) _
        Or StrDoc = GetString2(318346) _
        Or StrDoc = GetString2(318358) _
        Or StrDoc = GetString2(318370) Then

        ' InvoiceEntry3 gets the code in AccountCode, the type in DocumentType2 and the mode in
        ' DocumentType, and TBCANCELLA gates the dialog.
        With New InvoiceEntry3.InvoiceEntryForm(StrDoc)
            .AccountCode = CodeDoc
            .DocumentType2 = StrDoc
            .DocumentType = GetString2(97196)
            .SetModCancella()
            .SoloVisualizza()
            If Not .TBCANCELLA Then _
                .ShowDialog()
        End With

        If SessionState.AppState.ExportPath = "" Then
            '12/10/12
            Exit Sub
        End If

        CodeDoc = SessionState.AppState.ExportPath
        StrDoc = GetString2(684)

    End If


    ' Daily receipts accept four keys here, while OpenFileWithOptions accepts only the first of
    ' them.
    If StrDoc = GetString2(332382) _
      Or StrDoc = GetString2(506666) _
      Or StrDoc = GetString2(506678) _
      Or StrDoc = GetString2(506690) Then
        With New DailyReceiptsEntry.InvoiceEntryForm(StrDoc)
            .ProgressText = CodeDoc
            .DocumentType = StrDoc
            .ActionCode = GetString2(97196)
            .SetModCancella()
            .SoloVisualizza()
            If Not .HasChanges Then

                .ShowDialog()
            End If
        End With

        If SessionState.AppState.ExportPath = "" Then
            '12/10/12
            Exit Sub
        End If

        CodeDoc = SessionState.AppState.ExportPath
        StrDoc = GetString2(684)

    End If

    ' This fallback runs for Tipo 0 only when no earlier form redirected on this pass. It is
    ' skipped whenever StrDoc already holds the GetString2(684) marker.
    If Tipo = 0 And StrDoc <> GetString2(684) Then
        With New AccountEntry.DeferredVatForm
            ' IsClosing and PrepareNewRecord come before the field values are assigned. The
            ' OpenFileWithOptions fallback uses the same order, with IsAccepted in place of
            ' IsClosing.
            .IsClosing = True

            .PrepareNewRecord()
            .AccountCodePrefix = StrDoc
            .CustomerCode = GetString2(97196)
            ' The same code is given as both CompanyCode and DocumentSeries.
            .CompanyCode = CodeDoc
            .DocumentSeries = CodeDoc
            .SetModCancella()
            .SoloVisualizza()
            ' Unlike the other branches, this dialog is shown with no flag test, and the
            ' ExportPath check sits inside the With block.
            .ShowDialog()
            If SessionState.AppState.ExportPath = "" Then
                '12/10/12
                Exit Sub
            End If

            CodeDoc = SessionState.AppState.ExportPath
            StrDoc = GetString2(684)

        End With

    End If
' A key other than the marker means no form redirected, so the sub ends. The marker sends control
' back to Again: if a form set ExportPath to X, the next pass calls QueryEntries with X.
If StrDoc <> GetString2(684) Then
    Exit Sub
End If
Goto again

End Sub
''' <summary>
''' Same as OpenFileWithOptions with nTab False, so any form it shows has frameAvantiDietro hidden;
''' Segnala and BloccaTxt pass through unchanged.
''' </summary>
Public Function OpenFile(ByVal StrCmd As String,
                        Optional ByVal Segnala As Boolean = False,
                        Optional BloccaTxt As Boolean = False) As Integer
    Return OpenFileWithOptions(StrCmd, Segnala, BloccaTxt, False)
End Function
''' <summary>
''' Returns -1 when validation fails, the stored value equals GetString2(106), or the lookup finds
''' nothing. Otherwise it returns 0, even when no branch matches, because a Function that ends
''' without Return yields the Integer default 0. With Segnala True the matched form is configured
''' but no dialog is shown. It handles at most one form and never reads ExportPath.
''' </summary>
Public Function OpenFileWithOptions(ByVal StrCmd As String,
                        Optional ByVal Segnala As Boolean = False,
                        Optional BloccaTxt As Boolean = False,
                        Optional nTab As Boolean = True) As Integer
Dim CodeDoc As String
Dim NumArg As Integer
Dim Tipo As Short

    ' Runs before any lookup; on failure the caller gets -1 and this method itself shows nothing.
    If Not ApolloChecks.ApolloValidator.ValidateItemCode(GetString2(450780)) Then
        Return -1
    End If
Dim StrDoc As String = GetString2(480)

        ' The initial StrDoc value is overwritten here, and the variable is reused later as the
        ' type key.
        StrDoc = DataMaintenance.DatabaseMaintenance. _
                                ReadStoredValue()
    ' A stored value equal to GetString2(106) blocks opening whatever Segnala is: the message is
    ' shown and -1 returned.
    If StrDoc = GetString2(106) Then
        MsgBox(GetString2(611158), MsgBoxStyle.Information, GetString2(1720))
        Return -1
    End If


    CodeDoc = ""
    Dim values(3) As String

    ' Here StrCmd is the input key and CodeDoc receives the description, the reverse of the roles
    ' these names have in OpenDocumentLoop.
    NumArg = CodeUtils.RecordLookup.QueryEntries(StrCmd, CodeDoc, Tipo, values)

    ' Segnala suppresses only this message; -1 is returned either way.
    If NumArg = 0 Then
        If Not Segnala Then
            MsgBox(GetString2(633190) & StrCmd, MsgBoxStyle.Information, GetString2(1720))

        End If

        Return -1

    End If

    StrDoc = Trim(CodeDoc) & GetString2(480)

    ' Precedence gives (NumArg > 1 And Tipo = 0) Or trimmed description equals GetString2(279466).
    ' That description alone therefore routes to AccountForm, even with a single entry or a
    ' nonzero Tipo.
    If NumArg > 1 And Tipo = 0 Or CodeDoc.Trim = GetString2(279466) Then

        Dim Frm As New Accounting4.AccountForm

        With Frm
            .CurrentNumber = StrCmd
            .DocumentType = StrDoc
            ' Silent path: the form gets mode GetString2(97136) and SetModCancella, then the
            ' method returns 0 without ShowDialog. SoloVisualizza is not called anywhere in this
            ' method.
            If Segnala Then
                .SkipReload = BloccaTxt
                .ShouldSubmit = True
                .RequestMode = GetString2(97136)

                .SetModCancella()

                Return 0
            End If

            .SetModCancella()
            ' nTab False hides the frameAvantiDietro control, and OpenFile always passes False.
            If Not nTab Then _
                .frameAvantiDietro.Visible = False
            .ShowDialog()

            Return 0
        End With
    End If

    ' Same gate as in OpenDocumentLoop; every branch inside returns 0, so at most one of these
    ' forms is handled.
    If values.Length > 3 And
        (StrDoc.StartsWith(GetString2(59224)) Or StrDoc.StartsWith(GetString2(132828))) AndAlso
        values(0) IsNot Nothing AndAlso
        values(1) IsNot Nothing Then

        If StrDoc = GetString2(633266) Then
            With New Invoicing12.InvoiceForm(StrDoc)

                .ExitStatus = StrCmd
                .ContextCode = StrDoc
                ' Each silent branch sets one form-specific property from BloccaTxt and another to
                ' True before SetModCancella(values). The property names differ per form, so a new
                ' form type needs its own pair.
                If Segnala Then
                    .SuppressSave = BloccaTxt
                    .IsSilent = True
                    .ActionCode = GetString2(97136)

                    .SetModCancella(values)

                    Return 0
                End If

                .SetModCancella(values)
                If Not nTab Then _
                    .frameAvantiDietro.Visible = False
                If Not .Aborted Then _
                    .ShowDialog()

            End With

            Return 0

        End If

        If StrDoc = GetString2(282228) Or
            StrDoc = GetString2(278380) Or
            StrDoc = GetString2(278484) Or
            StrDoc = GetString2(278588) Then

            With New Invoicing5.InvoiceEntryForm(StrDoc)

                .CurrentNumber = StrCmd
                .CurrentUser = StrDoc
                If Segnala Then
                    .IsProcessing = BloccaTxt
                    .AllowAttachments = True
                    .OperationMode = GetString2(97136)
                    .OperationMode = .OperationMode

                    .SetModCancella(values)

                    Return 0
                End If

                .SetModCancella(values)
                If Not nTab Then _
                    .frameAvantiDietro.Visible = False
                If Not .HasFailed Then _
                    .ShowDialog()

            End With

            Return 0

        End If

        If StrDoc = GetString2(277868) Or
            StrDoc = GetString2(633282) Or
            StrDoc = GetString2(633298) Or
            StrDoc = GetString2(633314) Then

            With New InvoiceEntry.InvoiceEntryForm(StrDoc)

                .CurrentNumber = StrCmd
                .DefaultDocType = StrDoc
                If Segnala Then
                    .IsLocked = BloccaTxt
                    .IsVatIncluded = True
                    .OperationMode = GetString2(97136)

                    .SetModCancella(values)

                    Return 0
                End If

                .SetModCancella(values)
                If Not nTab Then _
                    .frameAvantiDietro.Visible = False

                If Not .HasErrors Then _
                    .ShowDialog()

            End With

            Return 0

        End If

        If StrDoc = GetString2(332446) Or
            StrDoc = GetString2(277586) Or
            StrDoc = GetString2(277680) Or
            StrDoc = GetString2(277774) Then

            With New Invoicing6.InvoiceEntryForm(StrDoc)

                .CurrentNumber = StrCmd
                .DocumentType = StrDoc
                If Segnala Then
                    .SkipLedgerPrint = BloccaTxt
                    .IsSaveEnabled = True
                    .OperationMode = GetString2(97136)

                    .SetModCancella(values)

                    Return 0
                End If

                .SetModCancella(values)
                If Not nTab Then _
                    .frameAvantiDietro.Visible = False
                If Not .HasFailed Then _
                    .ShowDialog()

            End With

            Return 0

        End If

        If StrDoc = GetString2(332434) Or
            StrDoc = GetString2(277210) Or
            StrDoc = GetString2(277304) Or
            StrDoc = GetString2(277398) Then

            With New InvoiceEntry7.InvoiceEntryForm(StrDoc)

                .CurrentNumber = StrCmd
                .ContoText = StrDoc
                If Segnala Then
                    .IsEditMode = BloccaTxt
                    .IsCreditNote = True
                    .OperationMode = GetString2(97136)

                    .SetModCancella(values)

                    Return 0
                End If

                .SetModCancella(values)
                If Not nTab Then _
                    .frameAvantiDietro.Visible = False
                If Not .HasDeferredRates Then _
                    .ShowDialog()
            End With

            Return 0

        End If
    End If

    ' There is no Tipo test here, unlike the loop, so the GetString2(59224) prefix with Tipo > 0
    ' does not route to this form on this path.
    If StrDoc = GetString2(332372) _
      Or StrDoc = GetString2(318576) _
      Or StrDoc = GetString2(318588) _
      Or StrDoc = GetString2(318600) Then

        With New InvoiceForms.InvoiceEntryForm(StrDoc)

            .ProgressText = StrCmd
            .DocTypeCode = StrDoc
            If Segnala Then
                .IsEditable = BloccaTxt
                .ExcludeCompetence = True
                .ActionCode = GetString2(97136)

                .SetModCancella()

                Return 0
            End If

            .SetModCancella()
            If Not nTab Then _
                .frameAvantiDietro.Visible = False

            If Not .HasChanges Then _
                .ShowDialog()

        End With

        Return 0

    End If

    If StrDoc = GetString2(332362) Or
        StrDoc = GetString2(318346) Or
        StrDoc = GetString2(318358) Or
        StrDoc = GetString2(318370) Then

        With New InvoiceEntry3.InvoiceEntryForm(StrDoc)

            .AccountCode = StrCmd
            .DocumentType2 = StrDoc
            If Segnala Then
                .IsNewDocument = BloccaTxt
                .AutoCloseAfterImport = True
                .DocumentType = GetString2(97136)

                .SetModCancella()

                Return 0
            End If

            .SetModCancella()
            If Not nTab Then _
                .frameAvantiDietro.Visible = False

            If Not .TBCANCELLA Then _
                .ShowDialog()

        End With
        Return 0

    End If

    ' Only GetString2(332382) is accepted here.
    If StrDoc = GetString2(332382) Then

        With New DailyReceiptsEntry.InvoiceEntryForm(StrDoc)

            .ProgressText = StrCmd
            .DocumentType = StrDoc
            If Segnala Then
                .SkipPosting = BloccaTxt
                .SaveOnExit = True
                .ActionCode = GetString2(97136)

                .SetModCancella()

                Return 0
            End If

            .SetModCancella()
            If Not nTab Then _
                .frameAvantiDietro.Visible = False

            If Not .HasChanges Then _
                .ShowDialog()

        End With

        Return 0

    End If


    ' Reached only when no branch above returned. For Tipo other than 0 the function falls through
    ' and returns 0 without opening anything.
    If Tipo = 0 Then

        With New AccountEntry.DeferredVatForm
            .IsAccepted = True
            .PrepareNewRecord()

            ' The command is passed as both CompanyCode and DocumentSeries, as in the loop.
            .CompanyCode = StrCmd
            .DocumentSeries = StrCmd
            .AccountCodePrefix = StrDoc
            If Segnala Then
                .IsModified = BloccaTxt
                .AutoPostAndClose = True
                .CustomerCode = GetString2(97136)
                .SetModCancella()

                Return 0
            End If

            .SetModCancella()
            If Not nTab Then _
                .frameAvantiDietro.Visible = False

            .ShowDialog()
        End With

    End If
End Function


''' <summary>
''' Lets the user pick a document type in DocumentTypeForm and opens the matching entry form with
''' mode GetString2(135300). It uses the same type groups as the other routines but no code lookup
''' and no values array.
''' </summary>
Public Sub ShowSelectedDocument()

    Dim StrDoc As String = GetString2(480)

        ' Same stored-value guard as in OpenFileWithOptions.
        StrDoc = DataMaintenance.DatabaseMaintenance. _
                                ReadStoredValue()
        If StrDoc = GetString2(106) Then
            MsgBox(GetString2(611158), MsgBoxStyle.Information, GetString2(1720))
            Exit Sub
        End If


        Dim CodeDoc As String
        Dim NumDoc As Integer

        CodeDoc = ""

        ' NumDoc is never changed after this, so the NumDoc = 0 test in the last branch is always
        ' True.
        NumDoc = 0
        With New DocumentTypes.DocumentTypeForm
            ' Preselects the type box before the picker opens.
            .cTipoDoc.Text = GetString2(1099718)

            .ShowDialog()

            ' SelectedDocType is read even when the picker was dismissed, but it is used only in
            ' the Else branch.
            CodeDoc = .SelectedDocType
            ' A _resultCode of 27 hides the picker and opens nothing.
            If ._resultCode = 27 Then
                .Visible = False
            Else

                ' Reduces the pick to its trimmed text plus one space so it can equal the table
                ' keys; for example, a selection padded with three trailing spaces ends up with
                ' exactly one.
                CodeDoc = Trim(CodeDoc) & Space(1)

                If CodeDoc = GetString2(332372) Or
                    CodeDoc = GetString2(318576) Or
                    CodeDoc = GetString2(318588) Or
                    CodeDoc = GetString2(318600) Then

                    ' This form gets RefreshDisplay before ShowDialog, as does InvoiceEntry3
                    ' below; the Invoicing forms are shown without it.
                    With New InvoiceForms.InvoiceEntryForm(CodeDoc)
                        .DocTypeCode = CodeDoc
                        .ActionCode = GetString2(135300)
                        .RefreshDisplay()
                        .ShowDialog()

                    End With
                Else

                    If CodeDoc = GetString2(282228) Or
                        CodeDoc = GetString2(278380) Or
                        CodeDoc = GetString2(278484) Or
                        CodeDoc = GetString2(278588) Then

                        With New Invoicing5.InvoiceEntryForm(CodeDoc)
                            .CurrentUser = CodeDoc
                            .OperationMode = GetString2(135300)
                            .ShowDialog()

                        End With
                    Else

                        If CodeDoc = GetString2(332434) Or
                            CodeDoc = GetString2(277210) Or
                            CodeDoc = GetString2(277304) Or
                            CodeDoc = GetString2(277398) Then

                            With New InvoiceEntry7.InvoiceEntryForm(CodeDoc)
                                .ContoText = CodeDoc
                                .OperationMode = GetString2(135300)
                                .ShowDialog()

                            End With

                        Else

                            If CodeDoc = GetString2(332446) Or
                                CodeDoc = GetString2(277586) Or
                                CodeDoc = GetString2(277680) Or
                                CodeDoc = GetString2(277774) Then

                                With New Invoicing6.InvoiceEntryForm(CodeDoc)
                                    .DocumentType = CodeDoc
                                    .OperationMode = GetString2(135300)
                                    .ShowDialog()

                                End With
                            Else

                                If CodeDoc = GetString2(277868) Or
                                    CodeDoc = GetString2(633282) Or
                                    CodeDoc = GetString2(633298) Or
                                    CodeDoc = GetString2(633314) Then

                                    With New InvoiceEntry.InvoiceEntryForm(CodeDoc)
                                        .DefaultDocType = CodeDoc
                                        .OperationMode = GetString2(135300)
                                        .ShowDialog()

                                    End With
                                Else

                                    If CodeDoc = GetString2(332382) Then

                                        With New DailyReceiptsEntry.InvoiceEntryForm(CodeDoc)
                                            .DocumentType = CodeDoc
                                            .ActionCode = GetString2(135300)
                                            ' Start is called on this form before ShowDialog,
                                            ' which no other branch does.
                                            .Start()
                                            .ShowDialog()

                                        End With
                                    Else

                                        If CodeDoc = GetString2(332362) Or
                                            CodeDoc = GetString2(318346) Or
                                            CodeDoc = GetString2(318358) Or
                                            CodeDoc = GetString2(318370) Then

                                            With New InvoiceEntry3.InvoiceEntryForm(CodeDoc)
                                                .DocumentType2 = CodeDoc
                                                .DocumentType = GetString2(135300)
                                                .RefreshDisplay()
                                                .ShowDialog()

                                            End With
                                        Else

                                            ' For GetString2(317948), PrepareNewRecord runs before
                                            ' AccountCodePrefix is assigned.
                                            If CodeDoc = GetString2(317948) Then
                                                With New AccountEntry.DeferredVatForm
                                                    .PrepareNewRecord()
                                                    .AccountCodePrefix = CodeDoc
                                                    .ShowDialog()

                                                End With
                                            Else

                                                ' GetString2(1099752) opens AccountForm with only
                                                ' the type set.
                                                If CodeDoc = GetString2(1099752) Then
                                                    With New Accounting4.AccountForm
                                                        .DocumentType = CodeDoc
                                                        .ShowDialog()
                                                    End With

                                                Else
                                                    ' Catch-all: because NumDoc is 0, any other
                                                    ' selection opens DeferredVatForm with the type as
                                                    ' prefix, assigned before PrepareNewRecord is
                                                    ' called.
                                                    If NumDoc = 0 Then
                                                        With New AccountEntry.DeferredVatForm
                                                            .AccountCodePrefix = CodeDoc
                                                            .PrepareNewRecord()
                                                            .ShowDialog()
                                                        End With
                                                    End If


                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        End With
    End Sub
End Module
End Namespace
