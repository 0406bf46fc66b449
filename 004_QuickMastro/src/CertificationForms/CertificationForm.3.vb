' Loads and resets the person detail controls of the certification form. ClearDependentFields
' empties every text box, selects the male option and unchecks the three flag boxes.
' FillFieldsFromGridRow copies one row of the flexAnagrafica grid into the same controls, using
' fixed column positions. Both methods work on the same set of controls, so adding a control means
' updating both.
Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits System.Windows.Forms.Form

#Region "FUNZIONI GESTIONALI"

    ''' <summary>
    ''' Blanks the detail controls so that no value from a previously shown row remains; the sex
    ''' choice goes back to male and the flags go back to unchecked.
    ''' </summary>
    Private Sub ClearDependentFields()
        Me.txtCodFisc_Dipende.Text = ""
        Me.txtCognome_Dipende.Text = ""
        Me.txtNome_Dipende.Text = ""
        Me.OptionMaschio_Dipende.Checked = True
        Me.txtNatoIl_Dipende.Text = ""
        Me.txtComuneNasc_Dipende.Text = ""
        Me.txtProvNasc_Dipende.Text = ""
        Me.txtCatParticolari.Text = ""
        Me.txtStatoEstero.Text = ""
        Me.txtEventiEcc.Text = ""
        Me.txtCasiEsclusione.Text = ""
        Me.txtComuneFiscalePre_Dipende.Text = ""
        Me.txtProvFiscPre_Dipende.Text = ""
        Me.txtCodComunePre_Dipende.Text = ""
        Me.txtComuneFiscalePost_Dipende.Text = ""
        Me.txtProvFiscPost_Dipende.Text = ""
        Me.txtCodComunePost_Dipende.Text = ""
        Me.txtCodIdentFiscEstero.Text = ""
        Me.txtLocalitaEstera.Text = ""
        Me.txtIndirizzoEstero.Text = ""
        Me.txtCodStatoEstero.Text = ""
        Me.txtCodFiscale_Rapp_ANA.Text = ""
        Me.txtFusioneComFiscalePre_Dipende.Text = ""
        Me.txtFusioneComFiscalePost_Dipende.Text = ""
        Me.chkNonResidShumacker.Checked = False
        Me.chkFrontaliere.Checked = False
        Me.chkLuogoAttinenza.Checked = False

    End Sub

    ''' <summary>
    ''' iRow is used as the grid row index with no range check, and columns 0 to 24 are always read,
    ''' so the grid needs at least 25 columns.
    ''' </summary>
    Private Sub FillFieldsFromGridRow(ByVal iRow As Integer)
        Dim cNonResidenteShumacker As String = ""
        Dim cFrontaliere As String = ""
        Dim cLuogoAttinenza As String = ""


        With Me.flexAnagrafica
            Me.txtCodFisc_Dipende.Text = .TextMatrix(iRow, 0)
            Me.txtCognome_Dipende.Text = .TextMatrix(iRow, 1)
            Me.txtNome_Dipende.Text = .TextMatrix(iRow, 2)
            ' Only an exact, untrimmed "M" selects male; any other text, including empty, "m" or "
            ' M", selects female.
            Dim tmpSesso As String = .TextMatrix(iRow, 3)
            If tmpSesso = "M" Then
                Me.OptionMaschio_Dipende.Checked = True
            Else
                Me.OptionFemmina_Dipende.Checked = True
            End If
            ' From column 4 onward the values are trimmed; the first four columns are copied as
            ' stored.
            Me.txtNatoIl_Dipende.Text = Trim(.TextMatrix(iRow, 4))
            Me.txtComuneNasc_Dipende.Text = Trim(.TextMatrix(iRow, 5))
            Me.txtProvNasc_Dipende.Text = Trim(.TextMatrix(iRow, 6))
            Me.txtCatParticolari.Text = Trim(.TextMatrix(iRow, 7))
            Me.txtEventiEcc.Text = Trim(.TextMatrix(iRow, 8))
            Me.txtCasiEsclusione.Text = Trim(.TextMatrix(iRow, 9))
            Me.txtComuneFiscalePre_Dipende.Text = Trim(.TextMatrix(iRow, 10))
            Me.txtProvFiscPre_Dipende.Text = Trim(.TextMatrix(iRow, 11))
            Me.txtCodComunePre_Dipende.Text = Trim(.TextMatrix(iRow, 12))
            Me.txtComuneFiscalePost_Dipende.Text = Trim(.TextMatrix(iRow, 13))
            Me.txtProvFiscPost_Dipende.Text = Trim(.TextMatrix(iRow, 14))
            Me.txtCodComunePost_Dipende.Text = Trim(.TextMatrix(iRow, 15))
            Me.txtCodIdentFiscEstero.Text = Trim(.TextMatrix(iRow, 16))
            Me.txtLocalitaEstera.Text = Trim(.TextMatrix(iRow, 17))
            Me.txtIndirizzoEstero.Text = Trim(.TextMatrix(iRow, 18))
            Me.txtCodStatoEstero.Text = Trim(.TextMatrix(iRow, 19))
            Me.txtCodFiscale_Rapp_ANA.Text = Trim(.TextMatrix(iRow, 20))
            cNonResidenteShumacker = Trim(.TextMatrix(iRow, 21))
            Me.txtFusioneComFiscalePre_Dipende.Text = Trim(.TextMatrix(iRow, 22))
            Me.txtFusioneComFiscalePost_Dipende.Text = Trim(.TextMatrix(iRow, 23))
            Me.txtStatoEstero.Text = Trim(.TextMatrix(iRow, 24))
            ' Columns 25 and 26 are read only when the grid has more than 26 columns; otherwise
            ' both strings stay empty, Val gives 0 and both boxes end up unchecked.
            If .ColumCount > 26 Then
                cLuogoAttinenza = Trim(.TextMatrix(iRow, 25))
                cFrontaliere = Trim(.TextMatrix(iRow, 26))
            End If

            ' Only a value of -1 checks a box: "-1" checks it, while "1", "0", "" or "True" (for
            ' which Val gives 0) leave it unchecked.
            If Val(cNonResidenteShumacker) = -1 Then
                Me.chkNonResidShumacker.Checked = True
            Else
                Me.chkNonResidShumacker.Checked = False
            End If
            If Val(cFrontaliere) = -1 Then
                Me.chkFrontaliere.Checked = True
            Else
                Me.chkFrontaliere.Checked = False
            End If

            If Val(cLuogoAttinenza) = -1 Then
                Me.chkLuogoAttinenza.Checked = True
            Else
                Me.chkLuogoAttinenza.Checked = False
            End If
        End With
    End Sub

#End Region
End Class
End Namespace
