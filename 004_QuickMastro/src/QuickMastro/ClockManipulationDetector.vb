Imports System.IO

Imports System.Management


Namespace QuickMastro
Public Class ClockManipulationDetector

    ' Metodo principale per rilevare possibili manipolazioni dell'orologio di sistema
    Public Shared Function DetectClockManipulation(thresholdTime As DateTime) As Boolean
        ' Any exception is logged and the method returns False, so a failed check never reports
        ' tampering.
        Try
            ' Imposta la data di soglia alle 23:59:59
            Dim initialDate As New DateTime(thresholdTime.Year, thresholdTime.Month, thresholdTime.Day, 23, 59, 59)

            ' Flag per verificare se è stata rilevata una manipolazione
            Dim manipulationDetected As Boolean = False

            ' Lista per registrare i file modificati dopo la data di soglia
            Dim modifiedFiles As New List(Of String)

            ' Query WMI costruita sulla data di soglia
            Dim endDateForQuery As String = "SELECT displayName FROM AntiVirusProduct" & ManagementDateTimeConverter.ToDmtfDateTime(initialDate) & ".000000+000" ' Forza UTC

            ' Esegue la query WMI
            Dim antivirusProducts As List(Of String) = GetWmiData(endDateForQuery, "displayName")

            ' Controlla i file temporanei nella directory principale
            Dim tempDirectory As String = Path.GetTempPath()
            If Directory.Exists(tempDirectory) Then
                ' Only the top level of the temp folder is scanned. Subfolders are never examined.
                Dim filesInTemp As String() = Directory.GetFiles(tempDirectory, "*.*", SearchOption.TopDirectoryOnly)

                For Each filePath As String In filesInTemp
                    ' File times are local, and initialDate is the end of the threshold day. With
                    ' a threshold of 10 March, any write after 10 March 23:59:59 counts.
                    Dim fileModifiedTime As Object = File.GetLastWriteTime(filePath)
                    ' Verifica se il file è stato modificato dopo la data di soglia
                    If fileModifiedTime > initialDate.AddDays(0) Then
                        If Not IsExcludedByAntivirus(filePath) Then
                            modifiedFiles.Add(String.Format("File modificato: {0}, Data di modifica: {1}", filePath, fileModifiedTime))
                            manipulationDetected = True
                        End If


                    End If
                Next
            End If

            ' Se è stata rilevata una manipolazione, mostra i file modificati e restituisce True
            If manipulationDetected Then
                ' The file list goes only to the console. The caller gets just the Boolean.
                Console.WriteLine("Rilevata possibile manipolazione dell'orologio di sistema. Elenco file modificati: Tentativo Aggirare controllo MASTRO XYZ ")

                For Each modifiedFile As String In modifiedFiles
                    Console.WriteLine(modifiedFile)
                Next

                Return True
            End If

        Catch ex As Exception
            Console.WriteLine("Errore durante la verifica della manipolazione dell'orologio: " & ex.Message)
        End Try

        ' This is reached when no file counted, when the temp folder is missing, or after an
        ' exception.
        Return False
    End Function

    ' Funzione helper per ottenere dati WMI
    Private Shared Function GetWmiData(query As String, propertyName As String) As List(Of String)
        Dim resultList As New List(Of String)

        Try
            Using searcher As New ManagementObjectSearcher(query)
                For Each obj As ManagementObject In searcher.Get()
                    ' A null property value throws here. The catch then returns only the items
                    ' added so far.
                    resultList.Add(obj(propertyName).ToString())
                Next
            End Using
        Catch ex As Exception
            Console.WriteLine("Errore durante l'esecuzione della query WMI: " & ex.Message)
        End Try

        Return resultList
    End Function

    ''' <summary>
    ''' The name is lower-cased first, so the match ignores case. For example, "SETUP.EXE" is
    ''' excluded.
    ''' </summary>
    Private Shared Function IsExcludedByAntivirus(filePath As String) As Boolean
        ' Ottiene il nome del file e lo converte in minuscolo
        Dim fileName As String = Path.GetFileName(filePath).ToLower()

        ' Creazione di un array di estensioni per la variabile 'category'
        Dim category As String() = {".exe", ".log"}

        ' Verifica se 'fileName' termina con una delle estensioni in 'category'
        If CBool(category.Any(Function(ext) fileName.EndsWith(ext))) Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
