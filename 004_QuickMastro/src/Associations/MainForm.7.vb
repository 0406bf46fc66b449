' Fills a summary panel for the period in the grid cell the user enters: it builds a folder and
' year suffix from the cell text, then opens several DBF tables through the Apollo API one at a
' time, reading fields and record counts into labels, check boxes and shared AppState values.
' Field reads act on whichever table is currently open, so each table is opened, read and closed
' before the next is opened. When the cell is empty or the first table cannot be opened,
' ClearSummary blanks the panel. A click on a non-empty cell sets _canNavigate and calls
' SetLetteraSede.
Imports System.IO
Imports QuickMastro.myEnums
Imports QuickMastro.myGrid
Imports QuickMastro.MsgBoxOverrides
Imports Apollo
Imports SessionState
Imports Resources2

Namespace Associations
Partial Friend Class MainForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Declared WithEvents so handlers for its events can be attached with Handles clauses.
    ''' </summary>
    Private WithEvents RefreshTimer As Timer

    Private Sub LoadSelectedPeriod(sender As Object, e As DataGridViewCellEventArgs) Handles FlexGrid.CellEnter

        Dim ColoreSfondo As Integer
        Dim Dummy As String
        Dim Dummy2 As String
        Dim TipoRegIVA As String
        Dim Utile As Decimal
        Dim Apertura As String
        Dim chiusura As String
        Dim NONINUSO As Integer
        Dim NumRecord As String

        Dim contenuto As String

        ' ricarico il tutto

        Utile = 0
        Apertura = ""
        chiusura = ""
        Dummy2 = ""

        ' Stops before reading the grid while _displayMode still holds its default value.
        If _displayMode = Nothing Then
            Exit Sub
        End If


        Dim Arch As String
        Dim ArchIVA As String
        Dim ArchIVA1 As String
        Dim Arch1 As String
        Dim piva As String
        Dim codice As String
        Dim lingua As String
        Dim titolaredescrizione As String
        Dim Anno As String
        Dim SoloAnno As String


        ' The cell text carries both the folder key and the period suffix used for every table
        ' path below.
        contenuto = Trim(FlexGrid.TextMatrix(e.RowIndex, e.ColumnIndex))


        If contenuto = "" Then
            ClearSummary()
            Exit Sub
        End If

        Dim t As Integer

        t = Len(contenuto)
        If t > 0 Then
            ' Drops the last four characters, e.g. a 15-character cell keeps its first 11 as piva;
            ' every table path below shares this folder.
            piva = Mid(contenuto, 1, t - 4)  ' partita Iva da tabella titolare
        End If

        SoloAnno = QuickMastro.DateFormatter.Right(contenuto, 2)
        ' Both paths share the folder ClientCode, ClientRegion, piva and a backslash; they differ
        ' only in the AppState prefix before the suffix and ".DBF".
        Anno = AppState.ClientCode & AppState.ClientRegion & Trim(piva) & "\" & AppState.ReportSourceText & SoloAnno & ".DBF"
        ArchIVA = AppState.ClientCode & AppState.ClientRegion & Trim(piva) & "\" & AppState.ReportBodyText & SoloAnno & ".DBF"


        If File.Exists(Anno) Then
            NONINUSO = Apollo.ApolloAPI.sx_Use(Anno, StringTable.GetString2(426702), 0, 3)
            ' sx_Use returning 0 counts as failure. A message is shown and the summary is cleared.
            If NONINUSO = Nothing Then
                MsgBox("Non posso Aprire " & Anno, MsgBoxStyle.Exclamation, "Quickmastro")
            End If
        End If

        ' Also reached when the file is missing, because NONINUSO then keeps its initial 0, so a
        ' missing file clears the panel silently with no message.
        If NONINUSO = Nothing Then
            ClearSummary()
            Exit Sub
        End If

        ' These reads come from the record the table sits on right after opening;
        ' titolaredescrizione is extended later with the same field from record 2.
        codice = (Apollo.ApolloAPI.sx_GetString("Cliente"))
        lingua = (Apollo.ApolloAPI.sx_GetString("DescClie"))
        titolaredescrizione = (Apollo.ApolloAPI.sx_GetString("RegCont")).Trim

        Dim TitolareData As String
        Dim Lettera As String
        Dim Ultimo As String
        Dim CodiRegiIVA As String
        Dim Titolarenote As String
        Dim ProrataPat As String
        Dim Dbfversionemia As String
        Dim optTipologia As String
        Dim art74ter As String
        Dim specieproductiva As Boolean
        Dim pesca As Boolean
        Dim versamento As Boolean
        Dim versiva As Boolean
        Dim TipoRegime As String
        Dim titolaregrandinumeri As String
        Dim FatturaVendita As String

        TitolareData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080))
        Lettera = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088))
        Ultimo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314540))
        ProrataPat = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251538))
        art74ter = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314550))
        CodiRegiIVA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314560))
        Dummy = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314570))
        ' CInt rounds the double to the nearest integer, with halves going to even (12.5 gives
        ' 12), before it is shown in lblNumOp.
        ColoreSfondo = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134990)))
        TipoRegIVA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251364))

        lblProrata.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425342)).Trim  ' IVPARAMPRO  VAL propieta.IvparamPro
        ' Val reads only the leading number, so a blank or non-numeric TipoRegIVA stores 0.
        AppState.CacheMinutes = CInt(Val(TipoRegIVA))
        AppState.CurrencyCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425362)).Trim '   PROPIETA->Modello_fattura_semplificata
        AppState.CurrencySymbol = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425384)).Trim   '   Propieta->Modello_FT

        AppState.UnitOfMeasure = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425242)).Trim  '  titolareold.opzioneiva
        AppState.PackSize = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425684)).Trim  '  titolareold.NoteAZ

        AppState.ReportOwnerText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425704)).Trim  '   Titolare->butile4

        ' opzione iva titolare old
        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425612))) = 1 Then
            optTipologia = True
        Else
            optTipologia = False
        End If

        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425590))) = 1 Then  ' REGIME SPECIALE AGRICOLTURA
            specieproductiva = True
        Else
            specieproductiva = False
        End If

        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453810))) = 1 Then ' REGIME SPECIALE PESCA
            pesca = True
        Else
            pesca = False
        End If

        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453832))) = 1 Then  ' REGIME SPECIALE FORNITORI ENERGIA
            versamento = True
        Else
            versamento = False
        End If

        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453854))) = 1 Then   ' REGIME SPECIALE FORNITORI TELEFONIA
            versiva = True
        Else
            versiva = False
        End If

        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425544))) = 1 Then
            lblOpzioneIVA.Text = "Ordinario"
        Else
            lblOpzioneIVA.Text = "Semplificato"
        End If

        ' Notes, the large-numbers flag and the second part of the description come from record 2
        ' of the same table.
        Call Apollo.ApolloAPI.sx_Go(2)
        Titolarenote = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308544))

        titolaregrandinumeri = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425266)).Trim
        ' Joins the first record's description and record 2's, with StringTable entry 480 between
        ' them, then trims the result.
        titolaredescrizione = (titolaredescrizione.TrimEnd + StringTable.GetString2(480) + Apollo.ApolloAPI.sx_GetString("RegCont")).Trim

        ' The same field read above on record 2 is read again on record 4, where it gives the DBF
        ' version.
        Call Apollo.ApolloAPI.sx_Go(4)

        Dbfversionemia = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425266)).Trim   ' versione DBF sulla tabella QUERY


        ' Closed here so the next sx_Use makes its own table the one that later reads act on.
        Call Apollo.ApolloAPI.Sx_CLose()

        ' Stored as the text "0", so lblFatVendita shows 0 when Arch is missing or cannot be
        ' opened.
        FatturaVendita = 0

        Arch = AppState.ClientCode & AppState.ClientRegion & Trim(piva) & "\" & AppState.ButtonBrowseText & SoloAnno & ".DBF"  ' puo essere diverso da Anno

        If File.Exists(Arch) Then
            NONINUSO = Apollo.ApolloAPI.sx_Use(Arch, StringTable.GetString2(314580), 0, 3)
            If NONINUSO = Nothing Then
                MsgBox("Non posso Aprire " & Arch, MsgBoxStyle.OkOnly, "")
            Else

                ' The invoice value is taken from the last record of the table.
                Call Apollo.ApolloAPI.sx_GoBottom()

                FatturaVendita = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                Call Apollo.ApolloAPI.Sx_CLose()
            End If

        End If

        If File.Exists(ArchIVA) Then
            NONINUSO = Apollo.ApolloAPI.sx_Use(ArchIVA, StringTable.GetString2(314590), 0, 3)

            If NONINUSO = Nothing Then
                MsgBox("Non posso Aprire " & ArchIVA, MsgBoxStyle.Exclamation, "Quickmastro")
            Else

                ' Closing, opening and profit values all come from record 1; Utile goes through
                ' Val, so non-numeric text gives 0.
                Call Apollo.ApolloAPI.sx_Go(1)


                Dummy2 = Apollo.ApolloAPI.sx_getstring("APEANNOIVA") ' anno con IVA oppure no
                chiusura = Apollo.ApolloAPI.sx_getstring("Chiusura")
                Utile = Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314600)))
                Apertura = (Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314616)))

            End If


        End If



        ' Closes ArchIVA, which is not closed on its own, and anything else still open.
        Call Apollo.ApolloAPI.sx_CloseAll()


        AppState.OpzIVAEserc = Dummy   ' opz iva salvata in anno+4
        ' A value whose Val is 0, such as "0" or blank, is stored as "1", although lblPeriodoIVA
        ' below still uses the raw Dummy.
        If Val(AppState.OpzIVAEserc) = 0 Then
            AppState.OpzIVAEserc = "1"
        End If

        lblDescrizione.Text = titolaredescrizione

        lblDataEsercizio.Text = AppState.CurrencyCode + "/" + " al " + AppState.CurrencySymbol

        ' Only the exact values 1, 3, 6 and 0 set the label; any other value leaves its earlier
        ' text in place.
        If Dummy = "1" Then
            lblPeriodoIVA.Text = "Annuale"
        End If

        If Dummy = "3" Then
            lblPeriodoIVA.Text = "Trimestrale"
        End If

        If Dummy = "6" Then
            lblPeriodoIVA.Text = "Non Definito"
        End If

        If Dummy = "0" Then
            lblPeriodoIVA.Text = "Corrispettivi"
        End If

        ' With "D" the value is shown as negative on a light-red background (OLE colour is BGR, so
        ' &H8080FF has red at FF), e.g. 1500.5 is shown as -1500.50.
        If Apertura = "D" Then
            lblUtilePerdita.BackColor = ColorTranslator.FromOle(&H8080FF)
            lblUtilePerdita.ForeColor = Color.White
            Utile = Utile * -1
        End If

        lblUtilePerdita.Text = Utile.ToString("0.00")
        lblNumOp.Text = ColoreSfondo.ToString("D")
        lblFatVendita.Text = CLng(Val(FatturaVendita)).ToString("D")

        ' chkApertura is driven by the Chiusura field, and chkChiusura below by APEANNOIVA; each
        ' is ticked when its field differs from StringTable entry 480.
        If chiusura <> StringTable.GetString2(480) Then
            chkApertura.Checked = True
        Else
            chkApertura.Checked = False
        End If

        If Dummy2 <> StringTable.GetString2(480) Then
            chkChiusura.Checked = True
        Else
            chkChiusura.Checked = False
        End If

        lblNote.Text = Titolarenote

        ' The first four cases are literal codes and the rest come from StringTable; an unmatched
        ' code leaves lblTipologia empty.
        Select Case TipoRegIVA
            Case "1"
                TipoRegime = StringTable.GetString2(698840)
            Case "3"
                TipoRegime = StringTable.GetString2(698882)
            Case "6"
                TipoRegime = StringTable.GetString2(698922)
            Case "0"
                TipoRegime = StringTable.GetString2(698948)
            Case StringTable.GetString2(45954)
                TipoRegime = StringTable.GetString2(698980)
            Case StringTable.GetString2(46104)
                TipoRegime = StringTable.GetString2(698994)
            Case StringTable.GetString2(46098)
                TipoRegime = StringTable.GetString2(699030)
            Case StringTable.GetString2(45960)
                TipoRegime = StringTable.GetString2(699124)

            Case Else
                TipoRegime = ""
        End Select

        lblTipologia.Text = TipoRegime

        If optTipologia = True Then
            Article74TerCheckBox.Checked = True
        Else
            Article74TerCheckBox.Checked = False
        End If

        ' Any one of the four special-regime flags is enough to tick the box.
        If specieproductiva = True Or pesca = True Or versamento = True Or versiva = True Then
            chkRegAgricolo.Checked = True
        Else
            chkRegAgricolo.Checked = False
        End If

        If AppState.ReportOwnerText = "." Then ' se iva diff
            chkIVADIFF.Checked = True
        Else
            chkIVADIFF.Checked = False
        End If


        If titolaregrandinumeri = "S" Then
            chkGrandiNum.Checked = True
        Else
            chkGrandiNum.Checked = False
        End If

        lblDbfVersione.Text = Dbfversionemia

        ' Default shown when Arch1 is missing or cannot be opened.
        NumRecord = "0000"

        Arch1 = AppState.ClientCode & AppState.ClientRegion & Trim(piva) & "\" & AppState.ButtonIgnoreText & SoloAnno & ".DBF"

        If File.Exists(Arch1) Then


            NONINUSO = Apollo.ApolloAPI.sx_Use(Arch1, StringTable.GetString2(699142), 0, 3)
            If NONINUSO = Nothing Then
                MsgBox("Non posso Aprire " & Arch1, MsgBoxStyle.OkOnly, "")
            Else

                Call Apollo.ApolloAPI.sx_GoBottom()

                ' The count is formatted with AppState.RecordCountFormat, so its width depends on
                ' that shared setting.
                NumRecord = Apollo.ApolloAPI.sx_RecCount.ToString(AppState.RecordCountFormat)

                Call Apollo.ApolloAPI.Sx_CLose()
            End If

        End If


        lblModFattFT.Text = NumRecord

        ' Reset so a missing ArchIVA1 shows the default and not the count from Arch1.
        NumRecord = "0000"

        ArchIVA1 = AppState.ClientCode & AppState.ClientRegion & Trim(piva) & "\" & AppState.ButtonAllText & SoloAnno & ".DBF"

        If File.Exists(ArchIVA1) Then


            NONINUSO = Apollo.ApolloAPI.sx_Use(ArchIVA1, StringTable.GetString2(699152), 0, 3)
            If NONINUSO = Nothing Then
                MsgBox("Non posso Aprire " & ArchIVA1, MsgBoxStyle.OkOnly, "")
            Else

                Call Apollo.ApolloAPI.sx_GoBottom()

                NumRecord = Apollo.ApolloAPI.sx_RecCount.ToString(AppState.RecordCountFormat)

                Call Apollo.ApolloAPI.Sx_CLose()
            End If

        End If


        DdtLabel.Text = NumRecord

        ' The frame title shows only the two-character suffix taken from the cell.
        Frame1.Text = "Esercizio Selezionato " + SoloAnno


    End Sub

    ''' <summary>
    ''' lblDataEsercizio is rebuilt from the AppState values written by the last successful load, so
    ''' it still shows that period; lblProrata, lblOpzioneIVA, lblDbfVersione, DdtLabel and Frame1
    ''' keep their previous text.
    ''' </summary>
    Private Sub ClearSummary()
        chkGrandiNum.Checked = False
        lblPeriodoIVA.Text = ""
        lblModFattFT.Text = ""
        Article74TerCheckBox.Checked = False
        lblDescrizione.Text = ""
        lblDataEsercizio.Text = AppState.CurrencyCode + "/" + " al " + AppState.CurrencySymbol
        lblPeriodoIVA.Text = ""
        lblUtilePerdita.Text = ""
        lblNumOp.Text = ""
        lblFatVendita.Text = ""
        chkApertura.Checked = False
        chkChiusura.Checked = False
        lblNote.Text = ""
        lblTipologia.Text = ""
        Article74TerCheckBox.Checked = False
        chkRegAgricolo.Checked = False
        chkIVADIFF.Checked = False
        Article74TerCheckBox.Checked = False
        chkRegAgricolo.Checked = False
        chkIVADIFF.Checked = False
    End Sub


    ''' <summary>
    ''' Handles CellClick, while loading is driven by CellEnter; empty cells are ignored here too.
    ''' </summary>
    Private Sub OnGridCellEntered(sender As Object, e As DataGridViewCellEventArgs) Handles FlexGrid.CellClick
        Dim contenuto As String

        contenuto = FlexGrid.TextMatrix(e.RowIndex, e.ColumnIndex).Trim

        If contenuto = "" Then
            Exit Sub
        End If

        ' The flag is left for other code to read; this handler only sets it.
        _canNavigate = True ' timer function Verifica se deve ricalcolare gli esercizi

        SetLetteraSede()

    End Sub

End Class
End Namespace
