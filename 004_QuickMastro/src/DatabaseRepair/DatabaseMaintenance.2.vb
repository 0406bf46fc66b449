' Brings an older archive up to the record layout used from version 12.42 on, and leaves newer
' archives untouched. The function walks the records that the sx_ calls act on, by record number.
' It resets four fields on the two reserved rows "!CARRRIEP" and "!CARRCARR" and notes the first
' two rows with a blank key. Any reserved row that is absent is then written into a blank row, or
' appended, and committed. Finally the table is closed and LicenseVerifier.RunProcess is run.
Imports Newtonsoft.Json.Linq
Imports RestSharp
Imports System.IO.Compression
Imports System.Web.Services
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports MigraDoc.RtfRendering
Imports Newtonsoft.Json
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Connections
Imports Data
Imports SessionState

Namespace DatabaseRepair
Partial Friend Module DatabaseMaintenance

    ''' <summary>
    ''' Returns True whenever the version check lets the patch run, and False when the archive is
    ''' already current.
    ''' </summary>
    Public Function PatchLegacyRecords(ByVal dbVersion As String) As Boolean
        Dim updated As Boolean = False
        Dim P As Integer
        Dim NewRiep As Boolean
        Dim NewCarr As Boolean
        ' VecVuoto and RiepVec hold the record numbers of the first and second blank-key rows,
        ' with -1 meaning none found; the write blocks below use them in that order.
        Dim VecVuoto As Integer
        Dim ScortaVoce As String
        Dim RiepVec As Integer

        ' Val reads the leading number of the string. So "12.4" gives 12.4 and is patched, while
        ' "12.42" or "12.5" returns at once. An empty or non-numeric version gives 0 and is
        ' patched.
        If Val(dbVersion) >= 12.42 Then
            Return updated
        End If
        updated = True
        BatchRunner.OpenReportDateColumnTable("Please wait... updating archives", True)
        ' With indexes closed, P steps through records by record number starting at 1.
        sx_CloseIndexes()
        P = 1
        NewRiep = False
        NewCarr = False
        VecVuoto = -1
        RiepVec = -1
        Do While Not sx_Eof()
            sx_Go(P)
            ' Eof is checked again after moving, so the position past the last record is never
            ' read and never counted as a blank row.
            If sx_Eof() Then Exit Do
            ScortaVoce = sx_GetString(FIELD).Trim()
            Select Case ScortaVoce
                ' An existing reserved row only has these four fields set to "@". It is then
                ' flagged, so the block below does not write it again.
                Case "!CARRRIEP"
                    sx_Replace("SCOCQTAF", 1024, ByteConverter.ToDefaultBytes("@"))
                    sx_Replace("VALOSCFT", 1024, ByteConverter.ToDefaultBytes("@"))
                    sx_Replace("VALOLIPA", 1024, ByteConverter.ToDefaultBytes("@"))
                    sx_Replace("QTADYNMV", 1024, ByteConverter.ToDefaultBytes("@"))
                    NewRiep = True
                Case "!CARRCARR"
                    sx_Replace("SCOCQTAF", 1024, ByteConverter.ToDefaultBytes("@"))
                    sx_Replace("VALOSCFT", 1024, ByteConverter.ToDefaultBytes("@"))
                    sx_Replace("VALOLIPA", 1024, ByteConverter.ToDefaultBytes("@"))
                    sx_Replace("QTADYNMV", 1024, ByteConverter.ToDefaultBytes("@"))
                    NewCarr = True
                ' Rows with a blank key are free slots. Only the first two are kept, since at most
                ' two rows are added.
                Case ""
                    If VecVuoto < 0 Then
                        VecVuoto = sx_RecNo()
                    Else
                        If RiepVec < 0 Then
                            RiepVec = sx_RecNo()
                        End If
                    End If
            End Select
            P += 1
        Loop
        ' A missing "!CARRRIEP" row goes into the first blank slot, else the second, else a new
        ' record. Besides the key and description, every listed field is set to "@".
        If Not NewRiep Then
            If VecVuoto > 0 Then
                sx_Go(VecVuoto)
                ' Zeroing the used slot makes the next block skip it. For example, blanks at
                ' records 7 and 12 give 7 to "!CARRRIEP" and 12 to "!CARRCARR". If only record 7
                ' is blank, the second row is appended instead.
                VecVuoto = 0
            ElseIf RiepVec > 0 Then
                sx_Go(RiepVec)
                RiepVec = 0
            Else
                sx_AppendBlank()
            End If
            sx_Replace(FIELD, 1024, ByteConverter.ToDefaultBytes("!CARRRIEP"))
            sx_Replace("DESCCLFO", 1024, ByteConverter.ToDefaultBytes("MERCI A LEAD TIME"))
            sx_Replace("SCFTFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("LIPAFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("DOCMFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("STATFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("MAGAFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("CALFFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("DESCRAGG", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("COEFMOLT", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("VALDCLFO", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("SCOCQTAF", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("VALOSCFT", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("VALOLIPA", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("QTADYNMV", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("QTAFPSM1", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("QTAFPSM2", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("QTAPDINT", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("QTAPDEXT", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("SWRIGAGG", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Commit()
        End If

        ' Same write as above for "!CARRCARR", with its own key and description, committed
        ' separately.
        If Not NewCarr Then
            If VecVuoto > 0 Then
                sx_Go(VecVuoto)
                VecVuoto = 0
            ElseIf RiepVec > 0 Then
                sx_Go(RiepVec)
                RiepVec = 0
            Else
                sx_AppendBlank()
            End If
            sx_Replace(FIELD, 1024, ByteConverter.ToDefaultBytes("!CARRCARR"))
            sx_Replace("DESCCLFO", 1024, ByteConverter.ToDefaultBytes("MERCI A VELOCITA"))
            sx_Replace("SCFTFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("LIPAFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("DOCMFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("STATFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("MAGAFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("CALFFORZ", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("DESCRAGG", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("COEFMOLT", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("VALDCLFO", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("SCOCQTAF", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("VALOSCFT", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("VALOLIPA", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("QTADYNMV", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("QTAFPSM1", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("QTAFPSM2", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("QTAPDINT", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("QTAPDEXT", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Replace("SWRIGAGG", 1024, ByteConverter.ToDefaultBytes("@"))
            sx_Commit()
        End If
        ' The table is closed before RunProcess is called with the current subheading text.
        sx_Close()
        Call LicenseVerifier.RunProcess(AppState.FormSubheadText, False, False, False)
        Return updated
    End Function

End Module
End Namespace
