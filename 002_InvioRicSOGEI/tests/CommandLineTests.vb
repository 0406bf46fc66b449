' Drives Form_Main as if the program had been started with command-line arguments. Each test
' writes its arguments into the application object through a non-public property, then builds and
' shows a new main form and checks what the form did with them. A timer answers every message box
' with OK, so no modal prompt can hold up a test. Dispose puts the original arguments back,
' unticks the intermediary box and drops the send form's default instance, so the next test starts
' from the same state.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices
Imports Xunit

' These tests and JobsTests share the program's module values and its one My.Application: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Form_Main started with a command line. The arguments go where the framework's Run puts
' the program's own (InternalCommandLine, read back by My.Application.CommandLineArgs). JobsTests'
' shared set-up starts the SOAP stand-in, which writes the PIN certificate, and points the settings at it.
Public Class CommandLineTests
    Implements IDisposable

    ReadOnly App As ConsoleApplicationBase = Global.InvioRicSOGEI.My.MyProject.Application
    ReadOnly Given As ReadOnlyCollection(Of String) = App.CommandLineArgs
    ''' <summary>
    ''' Handle on the non-public property behind CommandLineArgs. Setting it changes what the
    ''' program later reads as its arguments.
    ''' </summary>
    ReadOnly CommandLine As PropertyInfo = GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance)
    ''' <summary>
    ''' Built once for each test instance. The zip holds the single data row A;1 and lies in the
    ''' shared temporary root.
    ''' </summary>
    ReadOnly Zip As String = JobsTests.MakeZip("A;1")
    ReadOnly Closer As New Timer With {.Interval = 100}
    Dim Main As Form_Main

    Sub New()
        ' Every 100 ms, any open message box gets DialogResult OK, which ends its modal loop.
        AddHandler Closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.GetType().Name = "MessageBoxForm" Then f.DialogResult = DialogResult.OK
                                    Next
                                End Sub
        Closer.Start()
    End Sub

    Sub Start(ParamArray args() As String)
        ' Runs before the form is built, so whatever the form reads from its arguments at start-up
        ' sees these values.
        CommandLine.SetValue(App, New ReadOnlyCollection(Of String)(args))
        Main = New Form_Main
        Main.Show()
        ' Lets the Load and Shown handlers run before the test asserts on the form.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Stop()
        ' Restores the collection captured at construction, so JobsTests, which shares
        ' My.Application, sees the original arguments.
        CommandLine.SetValue(App, Given)
        Main.CBIntermediario.Checked = False
        Main.Dispose()
        ' The next test's handler must attach to a new send form, not to this disposed one.
        JobsTests.Forms.Form_InvioSS = Nothing
    End Sub

    <Fact>
    Sub IntermediaryOnTheCommandLineSendsAsTheTickedBoxDoes()
        ' Of these arguments, only the #CODINTERM# value names the intermediary. The enabled
        ' office box shows that this argument switched intermediary mode on without the box being
        ' ticked by hand.
        Start("/", "RSSMRA80A01H501U", Zip, "#LIC#90", "#CODINTERM#TSTNTR80A01H501X")
        Assert.True(Main.txtSedeIntermediario.Enabled)
        Main.txtLogin.Text = "UTENTE01"
        Main.txtPassword.Text = "segreta"
        Main.txtCodicePIN.Text = "1234567890"
        Dim result = ""
        ' Attached before the click because btnInvioSS shows this form modally, and PerformClick
        ' returns only after the handler has closed it.
        AddHandler JobsTests.Forms.Form_InvioSS.Shown, Sub(f, e)
                                                           Dim send = JobsTests.Forms.Form_InvioSS
                                                           send.btnINVIO.PerformClick()
                                                           result = send.RTBResult.Text
                                                           send.Close()
                                                       End Sub
        Main.btnInvioSS.PerformClick()
        Assert.Contains("Codice Esito: 000", result)
        ' No office was typed. The office part of the log line reads TSTNTR80A01H501X-000, whereas
        ' JobsTests' typed office 12345678901-000 appears as is. The zip's folder is the shared
        ' root, so this is the same log file.
        Assert.Contains("INTERM.: TSTNTR80A01H501X-TSTNTR80A01H501X-000" & vbNewLine & "ALLEGATO: " & Zip, File.ReadAllText(Path.GetDirectoryName(Zip) & "/:/SMART.EUR/___TS.log"))
    End Sub

    <Fact>
    Sub EmptyArgumentStillOpensTheWindow()
        ' An empty third argument must still open the window, and the tax code must still reach
        ' txtCFProp.
        Start("/", "RSSMRA80A01H501U", "")
        Assert.True(Main.Visible)
        Assert.Equal("RSSMRA80A01H501U", Main.txtCFProp.Text)
    End Sub
End Class
