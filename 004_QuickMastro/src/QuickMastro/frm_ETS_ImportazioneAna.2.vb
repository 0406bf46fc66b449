' Turns date text into a single day-month-year layout and keeps the combo box choices of
' GroupBoxCB in a JSON file between sessions. NormalizeDate tries up to three separators read from
' the resource table, then either splits an eight-character value with no separator or parses day,
' month and year around two separators. LoadComboSelections and SaveComboSelections share
' _comboSelections and _settingsFilePath; SaveComboSelections expects the dictionary to exist
' already, for example from an earlier load.
Imports System.IO
Imports Newtonsoft.Json

Namespace QuickMastro
Partial Public Class frm_ETS_ImportazioneAna
    Inherits Form


#Region "Gestione stampa prehe"

    Private _settingsFilePath As String
    ''' <summary>
    ''' Maps each combo box Name to its SelectedIndex.
    ''' </summary>
    Private _comboSelections As Dictionary(Of String, Integer)

    Private Function NormalizeDate(ByVal originalDate As String) As String

        ' Initialize return variable
        Dim rVal = ""
        Dim substring = StringHost.ResourceStrings.GetString(666)
        ' Find the first occurrence of the separator
        Dim firstIndex = originalDate.IndexOf(substring)

        ' Each fallback separator is tried only if the previous one was not found, and the last
        ' one tried is also used for the second search below.
        If firstIndex < 0 Then
            substring = StringHost.ResourceStrings.GetString(684)
            firstIndex = originalDate.IndexOf(substring)
        End If

        If firstIndex < 0 Then
            substring = StringHost.ResourceStrings.GetString(37208)
            firstIndex = originalDate.IndexOf(substring)
        End If


        ' Applies only when no separator was found and the text is exactly eight characters:
        ' "01022023" becomes "01", "02" and "2023" joined with the first separator.
        If firstIndex < 0 And originalDate.Length = 8 Then
            ' no separators
            rVal = originalDate.Substring(0, 2) + StringHost.ResourceStrings.GetString(666) + originalDate.Substring(2, 2) + StringHost.ResourceStrings.GetString(666) + originalDate.Substring(4, 4)

            Return rVal

        End If

        Try
            ' Find the second occurrence of the separator
            Dim secondIndex = originalDate.IndexOf(substring, firstIndex + 1)

            ' If both characters are found, split and convert the dates
            If secondIndex > 0 Then
                ' Val reads leading digits and gives 0 for text that does not start with a number,
                ' so a bad part becomes 0 instead of raising an error.
                Dim day = CInt(Val(originalDate.Substring(0, firstIndex)))
                Dim month = CInt(Val(originalDate.Substring(firstIndex + 1, secondIndex - firstIndex - 1)))
                Dim yearString = originalDate.Substring(secondIndex + 1)
                ' Keeps only the first four characters of the year, dropping anything after it.
                If yearString.Length > 4 Then
                    yearString = yearString.Substring(0, 4)
                End If
                Dim year = CInt(Val(yearString))
                ' Two-digit years pivot at 20, so 15 becomes 2015 and 85 becomes 1985.
                If year < 100 Then
                    ' 0..19 -> 2000..2019 
                    ' 20...99 -> 1920...1999 
                    If year < 20 Then year = year + 2000 Else year = year + 1900
                End If

                rVal = day.ToString(StringHost.ResourceStrings.GetString(498)) + StringHost.ResourceStrings.GetString(666) + month.ToString(StringHost.ResourceStrings.GetString(498)) + StringHost.ResourceStrings.GetString(666) + year.ToString(StringHost.ResourceStrings.GetString(486))
            End If
        Catch ex As Exception
            ' Any parsing error gives an empty result, the same as when no second separator is
            ' found.
            rVal = ""
        End Try

        Return rVal

    End Function
    Private Sub LoadComboSelections()

        ' load the saved combo selections
        Dim jsonString As String

        If File.Exists(_settingsFilePath) Then
            jsonString = File.ReadAllText(_settingsFilePath)
            ' Replaces the whole dictionary with the saved contents.
            _comboSelections = JsonConvert.DeserializeObject(Of Dictionary(Of String, Integer))(jsonString)
            For Each ctrl As Control In GroupBoxCB.Controls
                If TypeOf ctrl Is ComboBox Then
                    Dim cb = DirectCast(ctrl, ComboBox)
                    If _comboSelections.ContainsKey(cb.Name) Then
                        ' Errors from a stored index that cannot be set on the current items are
                        ' ignored, leaving that combo unchanged.
                        Try
                            cb.SelectedIndex = _comboSelections(cb.Name)
                        Catch ex As Exception

                        End Try

                    End If
                End If
            Next
        End If

    End Sub
    Private Sub SaveComboSelections()

        ' Clearing first drops entries for combo boxes that are no longer in the group.
        _comboSelections.Clear()

        For Each ctrl As Control In GroupBoxCB.Controls
            If TypeOf ctrl Is ComboBox Then
                Dim cb = DirectCast(ctrl, ComboBox)
                _comboSelections(cb.Name) = cb.SelectedIndex
            End If
        Next

        ' Serializza il dizionario in una stringa JSON
        Dim jsonString As String = JsonConvert.SerializeObject(_comboSelections, Newtonsoft.Json.Formatting.Indented)

        ' Scrivi la stringa JSON nel file
        File.WriteAllText(_settingsFilePath, jsonString)


    End Sub


#End Region


End Class
End Namespace
