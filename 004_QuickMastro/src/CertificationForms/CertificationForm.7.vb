' Builds two fixed-width 1900-character records for the 770 online submission from the form's text
' boxes, option buttons and check boxes. Each field is cut or padded to its width with Mid(value &
' Space(n), 1, n), and blocks of Space fill unused positions. BuildHeaderRecord stores its result
' in _headerRecord and BuildDetailRecord in _detailRecord, where the caller reads them afterwards.
' BuildDetailRecord reads _countTypeThree, so that count must be set before it runs.
Imports QuickMastro

Imports CertificationForms
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports System.Windows.Forms
Imports OpenHtmlToPdf
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports Newtonsoft.Json

Namespace CertificationForms
Partial Class CertificationForm
    Inherits System.Windows.Forms.Form

#Region "Modello 770 online"

    ''' <summary>
    ''' Holds the record built by the most recent BuildDetailRecord call, always exactly 1900
    ''' characters; each call overwrites it.
    ''' </summary>
    Dim _detailRecord As String

    ''' <summary>
    ''' Chooses whose tax code goes into the header and adds the year derived from txtAnnoCU, then
    ''' pads everything to the fixed record length.
    ''' </summary>
    Private Sub BuildHeaderRecord()

        Dim codfiscHeader As String = Resources2.StringTable.GetString2(118928)
        Dim String_Part1 As String = Trim(txtCodFiscaleIntermediario.Text)

        Dim test As String = Trim(txtCodFiscSocDichiarante.Text)
        Dim test2 As String = Trim(txtCodFiscaleSosti.Text)

        Dim String_Part2 As String

        ' The intermediary's code takes priority, then the declaring company's, then the
        ' substitute's. Only the intermediary case also changes the two-character code type
        ' written before it.
        If String_Part1 <> "" Then
            String_Part2 = String_Part1
            codfiscHeader = Resources2.StringTable.GetString2(173948)   'CF Interm
        Else
            If test <> "" Then
                String_Part2 = test
            Else
                String_Part2 = test2
            End If

        End If

        ' Takes characters 3 to 4 of the year and adds one, so "2023" gives "23", then 23 + 1 =
        ' 24. A blank box gives Val("") = 0, so the result is 1.
        Dim annoC As Integer = CInt(Val(Mid(txtAnnoCU.Text, 3, 2)) + 1)
        Dim string_Part3 As String = Resources2.StringTable.GetString2(354046) + annoC.ToString(Resources2.StringTable.GetString2(498))

        Dim String___Head As String = Resources2.StringTable.GetString2(46)
        String___Head += Space(4 + 10)                       'Lunghezza 14
        String___Head += string_Part3
        String___Head += Mid(codfiscHeader & Space(2), 1, 2) 'Lunghezza 2
        'Codice fiscale del dichiarante
        String___Head += Mid(String_Part2 & Space(16), 1, 16)

        String___Head += Space(483)
        String___Head += Resources2.StringTable.GetString2(486)
        String___Head += Resources2.StringTable.GetString2(486)
        String___Head += Space(100)
        String___Head += Space(1068)
        String___Head += Space(200)

        'Fine
        String___Head += Resources2.StringTable.GetString2(46)
        String___Head += Resources2.StringTable.GetString2(13780)

        ' The running string is cut or padded so _headerRecord is exactly 1900 characters,
        ' whatever the parts above add up to.
        _headerRecord = Mid(String___Head & Space(1900), 1, 1900)

    End Sub

    ''' <summary>
    ''' Builds the detail record of the withholding agent, with its optional controller,
    ''' intermediary and signature blocks, into _detailRecord.
    ''' </summary>
    Private Sub BuildDetailRecord()

        Dim String_CodFiscaleSosti As String = RemoveControlCharacters(txtCodFiscaleSosti.Text)

        Dim CodCaricaSoggCom As String = RemoveControlCharacters(txtCodCaricaSoggCom.Text)

        ' A non-blank role code is read numerically and reformatted, so "3" becomes 3 before the
        ' table format string is applied. A blank code stays blank.
        If CodCaricaSoggCom <> "" Then
            CodCaricaSoggCom = Val(CodCaricaSoggCom).ToString(Resources2.StringTable.GetString2(498))
        End If

        Dim CodiceFiscaleStraord As String = Resources2.StringTable.GetString2(1580)
        Dim CodiceFiscaleOrd As String = Resources2.StringTable.GetString2(1580)

        ' Each option button sets its own one-character flag, and the flag keeps its default table
        ' string when the button is off.
        If OptTipologiaAnnulla.Checked Then
            CodiceFiscaleOrd = Resources2.StringTable.GetString2(16796)
        End If

        If OptTipologiaSost.Checked Then
            CodiceFiscaleStraord = Resources2.StringTable.GetString2(16796)
        End If

        ' The controller code stays 16 blanks unless the field is non-blank and its raw text
        ' differs from the substitute's code. That comparison is exact and untrimmed.
        Dim codiceFiscaleSoggettoController As String = Space(16)

        'CODICE FISCALE SOGGETTO CONTROLLER
        If Trim$(txtCodFiscaleSoggCom.Text) <> "" And Not (txtCodFiscaleSosti.Text = Me.txtCodFiscaleSoggCom.Text) Then
            codiceFiscaleSoggettoController = RemoveControlCharacters(txtCodFiscaleSoggCom.Text)
        End If

        Dim String_Head_Soggetto As String = Resources2.StringTable.GetString2(52)

        ' For example, "ABC" becomes "ABC" plus 13 spaces. A value longer than 16 characters is
        ' truncated.
        String_Head_Soggetto += Mid(String_CodFiscaleSosti + Space(16), 1, 16)  'Codice fiscale soggetto erogante

        String_Head_Soggetto += Resources2.StringTable.GetString2(354056)

        String_Head_Soggetto += Space(1)
        String_Head_Soggetto += Space(8)

        String_Head_Soggetto += Space(25)

        String_Head_Soggetto += Space(14)
        String_Head_Soggetto += Mid(Trim(Resources2.StringTable.GetString2(354076)) + Space(16), 1, 16)

        String_Head_Soggetto += Space(1)

        String_Head_Soggetto += Mid(CodiceFiscaleOrd + Space(1), 1, 1)

        String_Head_Soggetto += Mid(CodiceFiscaleStraord + Space(1), 1, 1)

        Dim String_Denominaz As String = RemoveControlCharacters(txtDenominazioneSostituto.Text)

        Dim String_Nome As String = RemoveControlCharacters(txtNomeSostituto.Text)

        ' With a first name, the denomination is written as a 24-character surname and a
        ' 20-character name, followed by 60 blanks. Without one, 44 blanks come first and the
        ' denomination gets 60. Either way the block is 104 characters long.
        If String_Nome <> "" Then
            String_Head_Soggetto += Mid(String_Denominaz + Space(24), 1, 24)
            String_Head_Soggetto += Mid(String_Nome + Space(20), 1, 20)
            String_Head_Soggetto += Space(60)

        Else
            String_Head_Soggetto += Space(44)

            String_Head_Soggetto += Mid(String_Denominaz + Space(60), 1, 60)
        End If

        'Indirizzo di posta elettronica
        String_Head_Soggetto += Mid(RemoveControlCharacters(txtEmailSostituto.Text) + Space(100), 1, 100)
        'Numero telefonico
        String_Head_Soggetto += Mid(RemoveControlCharacters(txtTelefonoSostituto.Text) + Space(12), 1, 12)

        'CODICE EVENTI ECCEZIONALI
        Dim CodEventiEccezionali As String = Mid(RemoveControlCharacters(txtEventiEccezionali.Text) + Space(2), 1, 2)
        ' A blank event code is replaced by the default table string before it is right-aligned
        ' into two characters.
        If Trim(CodEventiEccezionali) = "" Then
            CodEventiEccezionali = Resources2.StringTable.GetString2(1580)
        End If

        String_Head_Soggetto += RightAlignFixedWidth(CodEventiEccezionali, 2)

        Dim myC As New QuickMastro.DateFormatter
        ' The controller's code, role, surname and name are written only when a controller code
        ' was kept above. Otherwise the same positions are filled with blanks and table strings.
        If Trim(codiceFiscaleSoggettoController) <> "" Then

            String_Head_Soggetto += Mid(RemoveControlCharacters(codiceFiscaleSoggettoController) + Space(16), 1, 16)

            String_Head_Soggetto += Mid(CodCaricaSoggCom + Space(2), 1, 2)

            String_Head_Soggetto += Mid(RemoveControlCharacters(txtCognomeSoggCom.Text) + Space(24), 1, 24)
            String_Head_Soggetto += Mid(RemoveControlCharacters(txtNomeSoggCom.Text) + Space(20), 1, 20)

            Dim codfdic As String = RemoveControlCharacters(txtCodFiscSocDichiarante.Text)

            ' When the declaring company's code is blank, the table string is written as it is.
            ' Otherwise that string is used as the pattern for myC.Format.
            If codfdic = "" Then
                String_Head_Soggetto += Resources2.StringTable.GetString2(354102)

            Else
                String_Head_Soggetto += myC.Format(codfdic, Resources2.StringTable.GetString2(354102))
            End If

        Else
            String_Head_Soggetto += Space(16)
            String_Head_Soggetto += Resources2.StringTable.GetString2(498)
            String_Head_Soggetto += Space(24)
            String_Head_Soggetto += Space(20)
            String_Head_Soggetto += Resources2.StringTable.GetString2(354102)
        End If

        String_Head_Soggetto += Space(18)
        ' The count in _countTypeThree is written through myC.Format with the table pattern.
        String_Head_Soggetto += myC.Format(_countTypeThree, Resources2.StringTable.GetString2(354128))

        String_Head_Soggetto += Resources2.StringTable.GetString2(1580)

        If chkFirmaComunicazione.CheckState = CheckState.Checked Then
            String_Head_Soggetto += Resources2.StringTable.GetString2(16796)
        Else
            String_Head_Soggetto += Resources2.StringTable.GetString2(1580)
        End If

        ' The intermediary block is filled only when an intermediary code is entered. It holds the
        ' code, the signature type chosen by the option buttons, the commitment date and the
        ' intermediary's signature flag.
        If Trim(txtCodFiscaleIntermediario.Text) <> "" Then
            Dim VisFirma As String

            If OptPredSostituto.Checked Then
                VisFirma = Resources2.StringTable.GetString2(16796)
            End If

            If OptPredInvia.Checked Then
                VisFirma = Resources2.StringTable.GetString2(16802)
            End If


            String_Head_Soggetto += Mid(RemoveControlCharacters(txtCodFiscaleIntermediario.Text) + Space(16), 1, 16)
            'Tipo Firma su intermediario
            String_Head_Soggetto += VisFirma

            Dim DataImp As String = Trim(Me.txtDataImpegno.Text)
            Dim Ddata As String = Space(8)
            If DataImp <> "" Then
                ' Assumes the date has separators at positions 3 and 6, so "05/03/2024" becomes
                ' "05032024". A blank date stays as eight spaces.
                Ddata = Mid(DataImp, 1, 2) + Mid(DataImp, 4, 2) + Mid(DataImp, 7, 4)
            End If

            String_Head_Soggetto += Mid(Ddata + Space(8), 1, 8)

            If chkFirmaIntermediario.CheckState = CheckState.Checked Then
                String_Head_Soggetto += Resources2.StringTable.GetString2(16796)
            Else
                String_Head_Soggetto += Resources2.StringTable.GetString2(1580)
            End If
        Else
            String_Head_Soggetto += Space(16)
            'Tipo Firma su intermediario
            String_Head_Soggetto += Resources2.StringTable.GetString2(1580)
            String_Head_Soggetto += Resources2.StringTable.GetString2(354128)
            String_Head_Soggetto += Resources2.StringTable.GetString2(1580)

        End If

        String_Head_Soggetto += Space(1)

        String_Head_Soggetto += Space(40)
        String_Head_Soggetto += Space(2)

        String_Head_Soggetto += Space(5)

        String_Head_Soggetto += Space(35)

        String_Head_Soggetto += Space(6)
        ' The flag for the subject transmitting on the substitute's behalf sits after six blank
        ' positions.
        If chkSoggCheTrasmPerSost.CheckState = CheckState.Checked Then
            String_Head_Soggetto += Resources2.StringTable.GetString2(16796)
        Else
            String_Head_Soggetto += Resources2.StringTable.GetString2(1580)
        End If
        String_Head_Soggetto += Space(11)

        String_Head_Soggetto += Space(16)

        String_Head_Soggetto += Space(1289)

        String_Head_Soggetto += Space(20)
        String_Head_Soggetto += Space(7)

        String_Head_Soggetto += Space(3)
        String_Head_Soggetto += Space(3)

        String_Head_Soggetto += Space(1)

        String_Head_Soggetto += Space(1)

        String_Head_Soggetto += Space(1)

        String_Head_Soggetto += Space(1)
        String_Head_Soggetto += Space(1)
        String_Head_Soggetto += Space(1)
        String_Head_Soggetto += Space(15)

        String_Head_Soggetto += Resources2.StringTable.GetString2(46)

        String_Head_Soggetto += Resources2.StringTable.GetString2(13780)

        ' As with the header, the result is cut or padded to exactly 1900 characters.
        _detailRecord = Mid(String_Head_Soggetto & Space(1900), 1, 1900)

    End Sub

#End Region

End Class
End Namespace
