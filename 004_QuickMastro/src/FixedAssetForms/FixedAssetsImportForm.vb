' When the form is built and loaded, it checks for files under a path assembled from session state
' and string-table parts to decide whether a ledger update must run before InitializeForm. If one
' marker file exists without its companion, each file matching a pattern under a root folder is
' copied under a new name, the original is deleted, and _fileOpened is set. The default workbook
' sheet is then read into flexCespiti only to inspect its first row. That row decides whether the
' end-date box is locked, and the grid is cleared afterward.
Imports System.IO
Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FlexIniCespiti As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents FlexTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroCespiti As mrTextbox.mrTextbox
    Public WithEvents cmdResetFiltro As System.Windows.Forms.Button
    Public WithEvents flexCespiti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents mskFineData As mrTextbox.mrTextbox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxExit As System.Windows.Forms.GroupBox
    Public WithEvents myProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Button1 As System.Windows.Forms.Button

    Private ListaCespitiPresenti As New List(Of String)

    Public Sub New()
        InitializeComponent()
        _fileOpened = False
        SessionHost.SpreadsheetCacheModule.Instance = Nothing
        mskFineData.Text = SessionState.AppState.CurrencySymbol
        SizeToScreen()
        Dim Radice As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(313918))
        ' Dir returns an empty string when no normal file matches, so _fileOpened stays False
        ' unless OnFormLoad's renaming step sets it. A False flag makes OnFormLoad run the ledger
        ' update.
        If Dir(Radice & SessionState.AppState.FilePrefix & Resources2.StringTable.GetString2(362102), vbNormal) <> "" Then _fileOpened = True
        StatusLabel2.Text = SessionState.AppState.DefaultFile & Space(3)
        StatusLabel1.Text = Resources2.StringTable.GetString2(362118)
    End Sub

    Private Sub OnFormLoad(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Two characters from position 9 of the dd/mm/yyyy date text give the year's last two
        ' digits; Val returns 0 if they are not numeric.
        Dim myGG As Integer = Val(Mid(SessionState.AppState.CurrentDateTimeText, 9, 2))
        Dim Imposta_Feb As String = Dir(SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(313918) & SessionState.AppState.FilePrefix & Resources2.StringTable.GetString2(362148)), vbNormal)
        ' This is the same path the constructor checks, except that Trim here also covers the
        ' prefix and suffix.
        Dim Imposta_Prec As String = Dir(SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(313918) & SessionState.AppState.FilePrefix & Resources2.StringTable.GetString2(362102)), vbNormal)
        Dim FebFile As String
        Dim TmpCaricoTMP As String
        Dim CorrFeb As String
        Dim CorrPrec As String

        ' Renaming runs only when the first file exists and the second does not. Afterward
        ' _fileOpened is True, so that half of the update condition no longer triggers.
        If Imposta_Feb <> "" AndAlso Imposta_Prec = "" Then
            Dim Root As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(362164)) & Resources2.StringTable.GetString2(37208)
            Dim Pattern As String = Resources2.StringTable.GetString2(178848)
            ' Root must exist, because Directory.GetFiles throws for a missing directory.
            Dim Flist As String() = Directory.GetFiles(Root, Pattern)
            For Each f In Flist
                Dim FileName As String = Path.GetFileNameWithoutExtension(f)
                Dim FileExt As String = Path.GetExtension(f)
                ' The new name drops the extension and appends the string-table suffix, so a file
                ' X.ext is copied to X followed by that suffix in the same folder.
                Dim FileAdd As String = FileName & Resources2.StringTable.GetString2(362182)
                Dim Path_Add As String = Path.Combine(Root, FileAdd)
                ' File.Copy overwrites a target left by an earlier run. A failed delete only shows
                ' a message and leaves both files in place.
                File.Copy(f, Path_Add, True)
                Try
                    File.Delete(f)
                Catch exc As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(exc.Message & Resources2.StringTable.GetString2(1866) & f, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End Try
            Next
            ' This is set even when a delete failed or no file matched the pattern.
            _fileOpened = True
        End If

        ' These paths share the root, prefix and myGG formatted with format string 498, and differ
        ' only in their appended suffix.
        FebFile = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(313918) & SessionState.AppState.FilePrefix & myGG.ToString(Resources2.StringTable.GetString2(498))) & Resources2.StringTable.GetString2(37214)

        TmpCaricoTMP = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(313918) & SessionState.AppState.FilePrefix & myGG.ToString(Resources2.StringTable.GetString2(498))) & Resources2.StringTable.GetString2(362182)

        CorrFeb = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(313918) & SessionState.AppState.FilePrefix & myGG.ToString(Resources2.StringTable.GetString2(498))) & Resources2.StringTable.GetString2(362194)

        ' myGG - 1 is the previous year, e.g. "23" for "24".
        CorrPrec = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(313918) & SessionState.AppState.FilePrefix & (myGG - 1).ToString(Resources2.StringTable.GetString2(498))) & Resources2.StringTable.GetString2(362182)

        ' Or and And do not short-circuit, so every File.Exists call runs. A year text of "00"
        ' gives myGG 0, so CorrPrec is built from -1. Both branches call InitializeForm, so the
        ' only difference is the message and the ledger update that come first.
        If (_fileOpened = False) Or (File.Exists(TmpCaricoTMP) = False And File.Exists(CorrFeb) = True And File.Exists(CorrPrec) = False) Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(362204), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            LedgerImport.LedgerImporter.RunLedgerUpdate(Me)
            InitializeForm()
        Else
            InitializeForm()
        End If

        ' If the default file is missing, the reads below still run against whatever flexCespiti
        ' holds after InitializeForm.
        If File.Exists(SessionState.AppState.DefaultFile) Then
            Dim Esito As String = CsvSupport.ExcelExport.ReadWorksheetIntoGrid(SessionState.AppState.DefaultFile, Resources2.StringTable.GetString2(362392), flexCespiti)
            ' A non-empty result is shown as an error, but the grid is still formatted.
            If Esito <> "" Then QuickMastro.MsgBoxOverrides.MsgBox(Esito, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            FormatGrid(flexCespiti, False)
        End If

        ' Only row 0 is inspected: column 0 decides the lock and column 5 supplies the date.
        Dim Genera As String = flexCespiti.TextMatrix(0, 0).Trim
        Dim Ilcal As String = flexCespiti.TextMatrix(0, 1).Trim
        Dim DataBilanc As String = flexCespiti.TextMatrix(0, 5).Trim

        ' When column 0 matches string 257388, the end date comes from column 5 and cannot be
        ' edited. _isLocked mirrors the box's Enabled state in both branches.
        If Genera = Resources2.StringTable.GetString2(257388) Then
            mskFineData.Text = DataBilanc
            mskFineData.Enabled = False
            _isLocked = True
        Else
            mskFineData.Enabled = True
            _isLocked = False
        End If
        ' The grid is cleared once these values are read, so the sheet's contents do not stay on
        ' screen after load.
        flexCespiti.Clear()

    End Sub
End Class
End Namespace
