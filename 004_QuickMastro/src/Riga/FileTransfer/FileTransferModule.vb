' Opens the source table through the sx_ API, warns and exits if it cannot be opened, otherwise
' copies it into FileDef and closes it.
Imports Apollo.ApolloAPI

Namespace Riga.FileTransfer
Module FileTransferModule
    Public Sub CopyRecordFile(ByRef NotFirst As String, ByRef FileDef As String)
        Dim isOk As Short

        isOk = sx_Use(NotFirst, Resources2.StringTable.GetString2(1172610), 1, 3)

        ' A zero result means the open failed; sx_Close still runs before exiting.
        If isOk = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("il file di definizione '" & FileDef & "'non esiste", MsgBoxStyle.Exclamation, "Attenzione")
            sx_Close()
            Exit Sub
        End If

        sx_GoTop()

        Dim esito As Short = CShort(sx_CopyFile(FileDef))
        sx_Close()
    End Sub

End Module
End Namespace
