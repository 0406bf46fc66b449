Imports System.IO

Namespace App.Deployment
Partial Module FileDeployer
    ''' <summary>
    ''' Copies the data files of working unit "unit" for the year code fromYear into the year folder
    ''' of a company (companyFolder + the year-folder prefix + toYear, as AnnotationEntry builds it),
    ''' each file named for toYear where its name ends with fromYear. Every file of the unit is
    ''' copied whatever profile "kind" names. Returns the number of files copied, or -1 when the
    ''' unit has no data folder or a file cannot be copied.
    ''' </summary>
    Public Function DeployProfileFiles(unit As String, company As String, fromYear As String, toYear As String, Optional kind As String = "", Optional companyFolder As String = "") As Integer
        Dim source As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(unit)
        Dim target As String = companyFolder & Resources2.StringTable.GetString2(424534) & toYear
        If Not Directory.Exists(source) Then Return -1
        Directory.CreateDirectory(target)
        Dim copied As Integer = 0
        Try
            For Each f As String In Directory.GetFiles(source)
                Dim name As String = Path.GetFileNameWithoutExtension(f)
                If fromYear <> "" AndAlso name.EndsWith(fromYear, StringComparison.OrdinalIgnoreCase) Then name = name.Substring(0, name.Length - fromYear.Length) & toYear
                File.Copy(f, Path.Combine(target, name & Path.GetExtension(f)), True)
                copied += 1
            Next
        Catch ex As IOException
            Return -1
        Catch ex As UnauthorizedAccessException
            Return -1
        End Try
        Return copied
    End Function
End Module
End Namespace
