' Declares part of the main form: a label, groups of fixed-size string arrays, the constructor,
' and a loader that fills form fields from the Apollo API. LoadValues runs a batch, calls sx_Go,
' and reads named strings into the form's fields. It reads a second set of keys when the cache
' setting is 4, 5 or 8. It then calls sx_CloseAll and only afterwards PopulateTextBoxes, so the
' text boxes see the final field values.
Imports System.IO.Compression
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.Security.Principal
Imports Newtonsoft.Json
Imports System.Net.Http

Imports System.Web.Services



Namespace BankForms
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents Label92 As System.Windows.Forms.Label

    ''' <summary>
    ''' VB array bounds are upper indexes, so each Items11 array holds 11 elements (0 to 10),
    ''' matching the number in its name. The Items5, Items4 and Items3 groups likewise hold 5, 4 and
    ''' 3 elements.
    ''' </summary>
    Public Items11Part01(10) As String
    Public Items11Part02(10) As String
    Public Items11Part03(10) As String
    Public Items11Part04(10) As String
    Public Items11Part05(10) As String
    Public Items11Part06(10) As String
    Public Items11Part07(10) As String
    Public Items11Part08(10) As String
    Public Items11Part09(10) As String
    Public Items11Part10(10) As String
    Public Items11Part11(10) As String
    Public Items11Part12(10) As String
    Public Items11Part13(10) As String
    Public Items11Part14(10) As String
    Public Items11Part15(10) As String
    Public Items11Part16(10) As String
    Public Items11Part17(10) As String
    Public Items11Part18(10) As String

    Public Items5Part01(4) As String
    Public Items5Part02(4) As String
    Public Items5Part03(4) As String
    Public Items5Part04(4) As String
    Public Items5Part05(4) As String
    Public Items5Part06(4) As String
    Public Items5Part07(4) As String
    Public Items5Part08(4) As String
    Public Items5Part09(4) As String
    Public Items5Part10(4) As String
    Public Items5Part11(4) As String

    Public Items4Part01(3) As String
    Public Items4Part02(3) As String
    Public Items4Part03(3) As String
    Public Items4Part04(3) As String
    Public Items4Part05(3) As String
    Public Items4Part06(3) As String
    Public Items4Part07(3) As String

    Public Items3Part01(2) As String
    Public Items3Part02(2) As String
    Public Items3Part03(2) As String
    Public Items3Part04(2) As String
    Public Items3Part05(2) As String
    Public Items3Part06(2) As String
    Public Items3Part07(2) As String
    Public Items3Part08(2) As String

    Public Sub New()
        InitializeComponent()
        ' Theming runs after InitializeComponent because the controls it walks must already exist;
        ' the same holds for StatusBar1 on the next line.
        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    Sub LoadValues()

        ' The batch runs before any sx_GetString call, so every value read below comes after it.
        Data.BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)

        ' Each value is trimmed. FiscalCode and Location set here are defaults that the branch
        ' below may overwrite.
        BaseCode = Apollo.ApolloAPI.sx_GetString("Vista::IntestazioneStudio").Trim
        FiscalCode = Apollo.ApolloAPI.sx_GetString("CLISTU_RagioneSociale").Trim
        Location = Apollo.ApolloAPI.sx_GetString("CLISTU_Indirizzo").Trim
        Owner = Apollo.ApolloAPI.sx_GetString("CLISTU_Cap").Trim
        Category = Apollo.ApolloAPI.sx_GetString("CLISTU_Telefono1").Trim
        Comment = Apollo.ApolloAPI.sx_GetString("CLISTU_PartitaIva").Trim

        ' Only a CacheMinutes of 4, 5 or 8 selects the alternate keys; for example, 6 takes the
        ' Else path.
        If SessionState.AppState.CacheMinutes = 4 Or SessionState.AppState.CacheMinutes = 5 Or SessionState.AppState.CacheMinutes = 8 Then

            FirstName = Apollo.ApolloAPI.sx_GetString("Vistanew::IntestazioneStudio").Trim
            LastName = Apollo.ApolloAPI.sx_GetString("Vistanew::IntestazioneStudioGestionale").Trim

            FiscalCode = Apollo.ApolloAPI.sx_GetString("CIA_New::CONTRAENTE").Trim
            BirthPlace = Apollo.ApolloAPI.sx_GetString("CIA_New::NP").Trim


            Location = Apollo.ApolloAPI.sx_GetString("CIA_New::domiciliatario").Trim
            BirthProvince = Apollo.ApolloAPI.sx_GetString("CIA_New::cap_imprenditore").Trim
            BirthDate = Apollo.ApolloAPI.sx_GetString("CIA_New::domiciliatario").Trim


            AltText = Apollo.ApolloAPI.sx_GetString("Vista::IntestazioneAmbulatorio")

        Else

            ' Without the alternate keys, LastName falls back to the trimmed BaseCode, and
            ' FirstName and AltText are cleared so no earlier value remains.
            LastName = BaseCode
            FirstName = ""
            AltText = ""

        End If

        Apollo.ApolloAPI.sx_CloseAll()
        PopulateTextBoxes()

    End Sub


End Class
End Namespace
