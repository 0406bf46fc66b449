' The main form's constructor copies the command-line arguments into shared session state and sets
' the default colours. It then decides from those arguments whether this launch may continue, and
' exits after a critical message if not. Otherwise it sets the registration key, runs startup and
' refreshes the labels.
Namespace Accounting2
Partial Friend Class MainForm
	Inherits System.Windows.Forms.Form
	
	Dim _codes(20) As Short
	
	Public Sub New()
        MyBase.New()
        Hooks.Bootstrap.Initialize()
		'This call is required by the designer.
		
		InitializeComponent()
		
		Dim argv() As String 'check anti utonto arguments
		argv = Environment.GetCommandLineArgs
		SessionState.AppState.Arguments = Environment.GetCommandLineArgs
		
		Dim i As Integer
		' Both arrays come from GetCommandLineArgs, so they have the same length and Arguments
		' ends up holding argv's values.
		For i = 0 To SessionState.AppState.Arguments.Length - 1
			SessionState.AppState.Arguments(i) = ""
		Next 
		For i = 0 To argv.Length - 1
			SessionState.AppState.Arguments(i) = argv(i)
		Next 
		
        SessionState.AppState.bypassCheck = False
		SessionState.AppState.DarkPanelColor = System.Drawing.Color.LightGray
		SessionState.AppState.DarkGrayColor = System.Drawing.Color.White
		SessionState.AppState.SilverColor = System.Drawing.Color.Silver
		
		If SessionState.AppState.Arguments.Length > 2 Then
			SessionState.AppState.VersionLabel = Resources2.StringTable.GetString2(1034470)
		End If
		
		' A length of 1 means only the executable path was passed, so a plain launch with no
		' arguments is allowed.
		If SessionState.AppState.Arguments.Length = 1 OrElse SessionState.AppState.Arguments(1).StartsWith(Resources2.StringTable.GetString2(1123240)) Then
			SessionState.AppState.bypassCheck = True
		End If
		If SessionState.AppState.Arguments.Length >= 5 Then 'ci sono gli argomenti per il Crm
            ' Index 0 (the executable path) and the last argument are skipped; with 5 entries,
            ' only indices 1 to 3 are rewritten.
            For i = 1 To SessionState.AppState.Arguments.Length - 2
                SessionState.AppState.Arguments(i) = Replace(SessionState.AppState.Arguments(i), Resources2.StringTable.GetString2(1123266), Resources2.StringTable.GetString2(480))
            Next
            If SessionState.AppState.Arguments(1).StartsWith(Resources2.StringTable.GetString2(210540)) Then
                If SessionState.AppState.Arguments.Length >= 5 Then
                    SessionState.AppState.bypassCheck = True
                    Me.Visible = False
                    ' AndAlso checks the length before reading index 7, which needs at least 8
                    ' entries.
                    If SessionState.AppState.Arguments.Length > 7 AndAlso (SessionState.AppState.Arguments(7).Contains(Resources2.StringTable.GetString2(425290))) Then SessionState.AppState.HideWindow = True
                End If
            End If
        End If

        ' bypassCheck stays False unless one of the argument checks above set it.
        If SessionState.AppState.bypassCheck = False Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1123282), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            AmountTools.AppHelpers.ExitApplication(False, "")
        End If
        Activation.LicenseChecks.RegistrationKey = Resources2.StringTable.GetString2(8578)
        RunStartup()
		_initialized = False
		Me.KeyPreview = True
		RefreshLabels()
		
	End Sub
End Class
End Namespace
