Namespace AccountEntry
' Names the form's code uses that no file declared. Field names of the MASTRI and CONTIT tables, the status-bar
' hints and the message titles have no known text: each holds its own name. The generic string lookups are the
' string table under the names UpdateStatusBar and the grid handlers call.
Partial Friend Class DeferredVatForm
    Private NotInheritable Class MASTRI
        Public Const AM1_DATAREG As String = "AM1_DATAREG", AM1_NUMDOC As String = "AM1_NUMDOC", AM1_DATADOC As String = "AM1_DATADOC"
        Public Const AM1_DESREG As String = "AM1_DESREG", AM1_DESFRA As String = "AM1_DESFRA", AM1_DESINT As String = "AM1_DESINT"
        Public Const AM1_OSSERV As String = "AM1_OSSERV", AM1_DESINT0 As String = "AM1_DESINT0", AM1_LOGREG As String = "AM1_LOGREG"
    End Class
    Private NotInheritable Class CONTIT
        Public Const CNT_NUMREG0 As String = "CNT_NUMREG0", CNT_NUMREG As String = "CNT_NUMREG", CNT_DATADOC As String = "CNT_DATADOC", CNT_DESCRIZ As String = "CNT_DESCRIZ"
    End Class
    Private Const CULT As String = "CULT", MsgTitle As String = "MsgTitle", g_strersogn As String = "g_strersogn"
    Private Const VIS_FATTURA As String = "VIS_FATTURA", NUM_RIGHE As String = "NUM_RIGHE", AVVISO_RIGHE As String = "AVVISO_RIGHE"
    Private Const STORNO_RIGHE As String = "STORNO_RIGHE", DESTINAZIONE As String = "DESTINAZIONE", CLIENTE_NOCONT As String = "CLIENTE_NOCONT"
    Private Const FIRMA As String = "FIRMA", SCAD_RATE As String = "SCAD_RATE", SPESA_MAGG As String = "SPESA_MAGG", BASE As String = "BASE"
    ''' <summary>Amount mask of the messages (the one the journal reports use).</summary>
    Private Const g_strnumberMask As String = "###,###,###,##0.00"

    Private Shared Function g_strgenerico(id As Integer) As String
        Return Resources2.StringTable.GetString2(id)
    End Function

    Private Shared Function m_strgenerico(id As Integer) As String
        Return Resources2.StringTable.GetString(id)
    End Function

    ''' <summary>Linked records to stamp: entries 0 to 8 of ItemIds holding a record number.</summary>
    Private ReadOnly Property HasLinkedItems As Boolean
        Get
            Return ItemIds.Take(9).Any(Function(id) id > 0)
        End Get
    End Property

    ''' <summary>
    ''' Next journal progressive: the last journal record's number plus one, read as SaveJournalEntries reads it.
    ''' GetString2(30804) comes back when no number is left.
    ''' </summary>
    Private Function GetNextNumProg_M() As String
        Dim last As String = ""
        If Data.BatchRunner.OpenJournalTable(Resources2.StringTable.GetString2(70), True) Then
            Apollo.ApolloAPI.sx_GoBottom()
            last = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
            Apollo.ApolloAPI.sx_Close()
        End If
        Return Formatting.AmountFormatter.IncrementWithLimits(Formatting.AmountFormatter.NormalizeTextSafe(last))
    End Function
End Class
End Namespace
