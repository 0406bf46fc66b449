Namespace Invoicing2
''' <summary>Constants and members the registry form's code names but its first commit lacked.</summary>
Partial Friend Class AccountEntryForm
    ' Title of the form's message boxes (the one every other message of the form shows).
    Private ReadOnly TSO As String = Resources2.StringTable.GetString2(1720)
    ' Opener mode of the detail tables: the write (append-lock) mode the openers take.
    Private ReadOnly TB_CO_DET As String = Resources2.StringTable.GetString2(70)
    ' Subject types that own open items (customers and suppliers, the pair the duplication swaps).
    Private Const CP As String = "C"
    Private Const CO As String = "P"
    ' Group letter of the memorandum (order) accounts, which take no new code here.
    Private Const PO As String = "O"
    ' Revenue group (the withholding and goods/services choices test it, as the save does with "2") and cost group.
    Private Const GruppoRicavi As String = "2"
    Private Const GruppoCosti As String = "1"
    Private Const VuotoStringa As String = ""
    Private Const VIRGOLETTA As String = """"
    ' Table type given to TryOpenUniqueFile (its default).
    Private Const codice_Linguaggio As String = "X"
    ' Account code saved before a duplication pass runs the save again.
    Private Env_SottContoSK As String

    ''' <summary>Lowest numbering suffix of the balance-key rows (three client characters and four digits).</summary>
    Private NotInheritable Class Cronologia
        Public Const ConstDataMinima As String = "0000"
    End Class

    ''' <summary>Marks the electronic-invoice data of a newly reset form as unchanged.</summary>
    Private Sub InitFtePropModificato()
        IsModified = False
    End Sub

    ''' <summary>Prints the accounts grid in landscape with the company footer.</summary>
    Private Sub STAMPA(ByVal title As String)
        CsvSupport.ExcelExport.PrintGridWithoutBackground(GridConti, True, Nothing, If(title = "", Text, title), Nothing, Nothing, SessionState.AppState.PaddedSpacer & " - " & SessionState.AppState.ImportNote, Nothing, True)
    End Sub
End Class
End Namespace
