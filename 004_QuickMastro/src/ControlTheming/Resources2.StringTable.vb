Imports System.IO
Imports System.Xml

Namespace ControlTheming
Partial Module AppUtilities

#Region "Color"
    ''' <summary>
    ''' Conseguentemente il colore del testo in scala fra bianco e nero per contrasto e lo rende leggibile su qualsiasi sfondo data ForeColor, quindi è da usare anche dopo la creazione del form nell'evento loded.
    ''' </summary>
    ''' <param name="a">control da cambiare colore al testo in automatico e quindi da usare dopo che è stato creato il control</param>
    ''' <param name="c">colore del testo, color.white, color.black, color.lime, color.red</param>
    ''' <param name="d">colore del background</param>
    ''' <remarks></remarks>
    Public Sub FC_AutoForeColorsubControls(ByRef a As Control, Optional c As Color = Nothing, Optional d As Color = Nothing, Optional recoursiveToChildren As Boolean = False)
        ' The container text colour is 32,32,32, or White when IsDarkColor(d, 175) is True.
        Dim newb As Color = Color.FromArgb(32, 32, 32)
        If IsDarkColor(d, 175) Then
            newb = Color.White
        End If
        For Each ctrl As Control In a.Controls
            'Assegna il background al colore sfondo del form se non c'è per altri tipi di contrnolli che lo hanno ma per errore rimane bianco pur essendo sul form corretto
            If TypeOf ctrl Is GroupBox Then
                ctrl.ForeColor = newb
                ' d is assigned as it is given, so when it is omitted the GroupBox gets
                ' Color.Empty as its back colour.
                ctrl.BackColor = d
            End If
            If TypeOf ctrl Is Panel Then
                ctrl.ForeColor = newb
                ctrl.BackColor = d
            End If
            ' With recoursiveToChildren False this goes exactly one level deeper: every child of
            ' ctrl except Button and CButton takes newb. With True, only the direct GroupBox and
            ' Panel children of a change.
            If recoursiveToChildren = False Then
                For Each c2 As Control In ctrl.Controls
                    If TypeOf c2 Is Button = False AndAlso TypeOf c2 Is CButtonLib.CButton = False Then
                        c2.ForeColor = newb
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Confronta o meglio identifica il colore del background ad un'altro prendendolo dall'oggetto Form o quindi Forecolor per cambiare maniera automatica, trasparente, il colore per renderlo leggibile su qualsiasi sfondo clonferma colore perchè cambia anche choose LabelForecolor
    ''' </summary>
    ''' <param name="a">control da cambiare colore al testo in automatico e quindi da usare dopo che è stato creato il control</param>
    ''' <param name="c">colore del testo, color.white per bianco o color.black per nero ma corrisponde ai controlli Label, RadioButton, CheckBox, ecc</param>
    ''' <param name="d">colore del background</param>
    ''' <remarks></remarks>
    Public Sub AutoForeColorControls(ByRef a As Control, Optional c As Color = Nothing, Optional d As Color = Nothing)
        Dim Colore As Color
        'definisce il background del control e ci dobbiamo allineare per non sbagliare sfondo, il forecolor non serve definirlo qua perchè serve la funzione successiva a. forzabile
        If (d) = Nothing Then d = SessionState.AppState.SilverColor
        ' Only a Form has its back colour replaced. Any other control is judged by the back colour
        ' it already has.
        If TypeOf a Is Form Then
            a.BackColor = d
        End If
        'controlla il bianco
        If (c) = Nothing Then c = Color.White
        ' Colore is the first back colour that is not transparent, found by walking up from a. It
        ' stays Color.Transparent when a and all its ancestors are transparent. The test matches
        ' the named Transparent colour only, so an alpha-0 colour built with FromArgb does not
        ' count as transparent.
        Colore = a.BackColor
        If a.BackColor = Color.Transparent Then
            Dim i As Control = a
            Do
                ' The walk ends at the top-level control, whose Parent is Nothing.
                If Not i.Parent Is Nothing Then
                    i = i.Parent
                Else
                    Exit Do
                End If
                If i.BackColor <> Color.Transparent Then
                    Colore = i.BackColor
                    Exit Do
                End If
            Loop
        End If
        For Each ctrl As Control In a.Controls
            ' Besides Label, RadioButton and CheckBox, any control whose full type name contains
            ' either of the two resource strings is recoloured as text here.
            If TypeOf ctrl Is Label Or TypeOf ctrl Is RadioButton Or TypeOf ctrl Is CheckBox Or ctrl.GetType.ToString.Contains(Resources2.StringTable.GetString2(1325202)) Or ctrl.GetType.ToString.Contains(Resources2.StringTable.GetString2(770732)) Then
                ' Only the font family changes; size and style come from the current font.
                ctrl.Font = New Font(Resources2.StringTable.GetString2(26250), ctrl.Font.Size, ctrl.Font.Style)
                'colore del background del controllo ctrl label
                Dim ColoreBackground As Color = ctrl.BackColor
                'se il background è trasparente allora prende quello del parent, soltanto uno alla volta per semplicità ma non è detto facciamo tutti i casi
                If ColoreBackground = Color.Transparent Then
                    'GroupBox1, Panel1
                    ColoreBackground = ctrl.Parent.BackColor
                    'verifica che il parent sia bianco o nero, che non lo sia ancora prende GroupBox2, Panel2
                    If ColoreBackground = Color.Transparent Then
                        ColoreBackground = ctrl.Parent.Parent.BackColor
                        'infine controlla se quest'ultimo è grigio
                        If ColoreBackground = Color.Transparent Then
                            'Form1
                            ColoreBackground = ctrl.Parent.Parent.Parent.BackColor
                        End If
                    End If
                End If
                ' And binds tighter than Or, and neither short-circuits, so this reads (both True)
                ' or (both False). When IsDarkColor gives the same answer for the background and
                ' for c, the text gets c with its RGB inverted and its alpha kept. For example,
                ' White FFFFFFFF becomes FF000000, which is black, and 32,32,32 becomes
                ' 223,223,223.
                If IsDarkColor(Colore, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(Colore, 175) = False And IsDarkColor(c, 175) = False Then
                    'controlla invertendo il valore del colore passato se non è bianco o nero allora diventa bianco o nero a seconda
                    ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                Else
                    If IsDarkColor(Colore, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(Colore, 175) = False And IsDarkColor(c, 175) = False Then
                        'prende il grigio medio che è come fosse bianco e nero e non prende il colore, ideale se vuoi vedere camba il bianco e nero se il c.rgb è maggiore e meno di un tot
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        ' This branch runs whenever IsDarkColor gives different answers for Colore
                        ' and c, and then c is used as given.
                        ctrl.ForeColor = c
                    End If
                End If
            Else
                'se è uun pulsante allora chiama questa funzione
                If TypeOf ctrl Is Button Or TypeOf ctrl Is CButtonLib.CButton Then
                    ' Button text is judged against DarkGrayColor, the back colour about to be
                    ' set, not against the button's current BackColor.
                    If IsDarkColor(SessionState.AppState.DarkGrayColor, 175) = True And IsDarkColor(ctrl.ForeColor, 175) = True Or IsDarkColor(SessionState.AppState.DarkGrayColor, 175) = False And IsDarkColor(ctrl.ForeColor, 175) = False Then
                        'controlla invertendo il valore del colore passato se non è bianco o nero allora diventa bianco o nero a seconda
                        ctrl.ForeColor = Color.FromArgb(((ctrl.ForeColor.ToArgb Xor &HFFFFFF)))
                    End If
                    ' For a CButton the back colour is set again to Transparent further down,
                    ' after the border is chosen.
                    ctrl.BackColor = SessionState.AppState.DarkGrayColor
                    'prende il background del control
                    If TypeOf ctrl Is CButtonLib.CButton Then
                        Dim yyy As CButtonLib.CButton = ctrl
                        'se è bianco tt oppure diversamente blu c'è più contrasto
                        If IsDarkColor(ctrl.ForeColor, 175) Then
                            yyy.BorderColor = Color.Black
                        Else
                            yyy.BorderColor = Color.DarkGray
                        End If
                        CType(yyy, CButtonLib.CButton).BackColor = Color.Transparent
                    End If
                        ' The button's current ForeColor becomes c and d is omitted, so inside the
                        ' button d falls back to SilverColor.
                        AutoForeColorControls(ctrl, ctrl.ForeColor)
                End If
                If TypeOf ctrl Is GroupBox Then
                    If IsDarkColor(Colore, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(Colore, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        ctrl.ForeColor = c
                    End If
                        ' d is not passed on, so the nested level falls back to SilverColor and
                        ' not to the caller's background.
                        AutoForeColorControls(ctrl, c)
                End If
                If TypeOf ctrl Is Panel Then
                    If IsDarkColor(Colore, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(Colore, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        ctrl.ForeColor = c
                    End If
                        AutoForeColorControls(ctrl, c)
                End If
                If TypeOf ctrl Is TabControl Then
                    If IsDarkColor(Colore, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(Colore, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        ctrl.ForeColor = c
                    End If
                        AutoForeColorControls(ctrl, c)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Serve per definire tutti i colori di tutti i pulsanti a colore indicato nella funzione il primo. Il secondo è il colore della border. Col nuovo controllo CButtonLib renderizzato
    ''' </summary>
    ''' <param name="a">il control da cliccare</param>
    ''' <param name="c">il color del text se white è bianco se black è nero</param>
    ''' <param name="d">il color del background dei pulsanti</param>
    ''' <param name="e">il color della border dei pulsanti</param>
    ''' <remarks></remarks>
    Public Sub ApplyButtonTheme(ByRef a As Control, Optional c As Color = Nothing, Optional d As Color = Nothing, Optional ByVal e As Color = Nothing)
        ' This border applies only to CButtons, which always receive e as their border further
        ' down.
        If e = Nothing Then e = Color.FromArgb(130, 130, 130)
        ' Past this point d is never Color.Empty.
        If d = Nothing Then
            d = SessionState.AppState.DarkGrayColor
        End If
        'definisce il background del control e ci dobbiamo allineare per non sbagliare sfondo, il forecolor non serve definirlo qua perchè serve la funzione successiva
        '--------------------
        If TypeOf a Is CButtonLib.CButton Then
            CType(a, CButtonLib.CButton).ColorFillSolid = d
        End If
        If TypeOf a Is Button Then
            a.BackColor = d
        End If
        'controlla il bianco
        If (c) = Nothing Then c = Color.White
        '------------------------
        Dim cca As Color = a.BackColor
        ' This is the same upward walk as in AutoForeColorControls. cca is the first back colour
        ' that is not transparent, and the text of GroupBox, Panel and TabControl is judged
        ' against it.
        If a.BackColor = Color.Transparent Then
            Dim i As Control = a
            Do
                If Not i.Parent Is Nothing Then
                    i = i.Parent
                Else
                    Exit Do
                End If
                If i.BackColor <> Color.Transparent Then
                    cca = i.BackColor
                    Exit Do
                End If
            Loop
        End If
        ' Only the direct children of a are handled here. Deeper levels are reached through the
        ' recursive calls for GroupBox, Panel and TabControl.
        For Each ctrl As Control In a.Controls 'sfila tutti i controlli del form e poi chiama la recoursività
            'sfila tutti i controli all'interno del container e chiama la recoursività
            If TypeOf ctrl Is Button Or TypeOf ctrl Is CButtonLib.CButton Then
                ctrl.Font = New Font(Resources2.StringTable.GetString2(26250), ctrl.Font.Size, ctrl.Font.Style)
                'colore del background del Pulsante 
                Dim ColoreBackground As Color = ctrl.BackColor
                'se il background è trasparente allora prende quello del parent, soltanto uno alla volta per semplicità ma non è detto facciamo tutti i casi
                If ColoreBackground = Color.Transparent Then
                    'GroupBox1, Panel1
                    ColoreBackground = ctrl.Parent.BackColor
                    'verifica che il parent sia bianco o nero, che non lo sia ancora prende GroupBox2, Panel2
                    If ColoreBackground = Color.Transparent Then
                        ColoreBackground = ctrl.Parent.Parent.BackColor
                        'infine controlla se quest'ultimo è grigio
                        If ColoreBackground = Color.Transparent Then
                            'Form1
                            ColoreBackground = ctrl.Parent.Parent.Parent.BackColor
                        End If
                    End If
                End If
                If TypeOf ctrl Is CButtonLib.CButton Then
                    Dim Button1 As CButtonLib.CButton = ctrl
                    ColoreBackground = Button1.ColorFillSolid
                    If IsDarkColor(ColoreBackground, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(ColoreBackground, 175) = False And IsDarkColor(c, 175) = False Then
                        'se il background è scurto e il ForeColor è bianco allora viene bianco il background del pulsante
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        If IsDarkColor(ColoreBackground, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(ColoreBackground, 175) = False And IsDarkColor(c, 175) = False Then
                            ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                        Else
                            ctrl.ForeColor = c
                        End If
                    End If
                    'risolve il background di tutti i pulsanti con un colore prederminato
                    Dim appo As Color = ColoreBackground
                    If d <> Nothing Then
                        appo = d
                    Else
                        appo = SessionState.AppState.DarkGrayColor
                    End If
                    Dim appo2 As Color = Color.White
                    If IsDarkColor(appo, 175) = False Then
                        'quando il background è scuro prende il colore del bordo indicato
                        appo2 = e
                    End If
                    Button1.ColorFillSolid = appo
                    CType(Button1, CButtonLib.CButton).BackColor = Color.Transparent
                    Button1.BorderColor = e
                    'diventa bianco se appo è scuro v.v. controlla il ForeColor
                    Dim bas As Color = Button1.ForeColor
                    If IsDarkColor(appo, 175) = True And IsDarkColor(bas, 175) = True Or IsDarkColor(appo, 175) = False And IsDarkColor(bas, 175) = False Then
                        'se il background è scurto e il ForeColor è bianco allora viene bianco il background del pulsante
                        Button1.ForeColor = Color.FromArgb(((bas.ToArgb Xor &HFFFFFF)))
                    Else
                        Button1.ForeColor = bas
                    End If
                Else
                    'risolve il background di tutti i pulsanti con un colore prederminato
                    If d <> Nothing Then
                        ' A plain button takes d as its back colour, but its text is judged
                        ' against ColoreBackground, which was read before this assignment.
                        ctrl.BackColor = d
                    Else
                        ctrl.BackColor = SessionState.AppState.DarkGrayColor
                    End If
                    If IsDarkColor(ColoreBackground, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(ColoreBackground, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        If IsDarkColor(ColoreBackground, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(ColoreBackground, 175) = False And IsDarkColor(c, 175) = False Then
                            ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                        Else
                            ctrl.ForeColor = c
                        End If
                    End If
                End If
            Else
                If TypeOf ctrl Is GroupBox Then
                    If IsDarkColor(cca, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(cca, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        ctrl.ForeColor = c
                    End If
                        ' e is not passed on, so buttons inside nested containers always get the
                        ' default 130,130,130 border.
                        ApplyButtonTheme(ctrl, c, d)
                End If
                If TypeOf ctrl Is Panel Then
                    If IsDarkColor(cca, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(cca, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        ctrl.ForeColor = c
                    End If
                        ApplyButtonTheme(ctrl, c, d)
                End If
                If TypeOf ctrl Is TabControl Then
                    If IsDarkColor(cca, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(cca, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        ctrl.ForeColor = c
                    End If
                        ApplyButtonTheme(ctrl, c, d)
                End If

            End If
        Next
    End Sub

    Public Function ScaleImage(ByVal a As Bitmap, ByVal c As Integer) As Image
        ' c is a percentage and / is floating division, so c = 50 gives 0.5 and a 200 x 100 bitmap
        ' becomes 100 x 50. Convert.ToInt32 rounds halves to even, so at 50 % a width of 101 gives
        ' 50 and 103 gives 52. A side that comes out at 0 or less makes the Bitmap constructor
        ' throw.
        Dim Percentage = Convert.ToDecimal(c / 100)
        Dim myImage = New Bitmap(Convert.ToInt32((a.Width * Percentage)), Convert.ToInt32((a.Height * Percentage)))
        Dim g = Graphics.FromImage(myImage)
        ' The destination is one pixel wider and taller than the new bitmap so the drawing reaches
        ' its right and bottom edges. The extra pixel lies outside the bitmap and is clipped. The
        ' source bitmap a is only read.
        g.DrawImage(a, 0, 0, myImage.Width + 1, myImage.Height + 1)
        Return myImage
    End Function


    ''' <summary>
    ''' colori progressivi dedicati ai pulsanti del tema dark
    ''' </summary>
    ''' <param name="a">il control da cliccare</param>
    ''' <param name="c">il color del text se white è bianco se black è nero</param>
    ''' <param name="d">il color del background dei pulsanti</param>
    ''' <remarks></remarks>
    Public Sub ApplyDefaultTheme(ByRef a As Control, Optional c As Color = Nothing, Optional d As Color = Nothing)
        ' With d omitted this theme is based on WhiteColor, whereas ApplyButtonTheme uses
        ' DarkGrayColor.
        If d = Nothing Then
            d = SessionState.AppState.WhiteColor           'definisce il background del control e ci dobbiamo allineare per non sbagliare sfondo, il forecolor non serve definirlo qua perchè serve la funzione successiva
        End If
        If TypeOf a Is CButtonLib.CButton Then
            CType(a, CButtonLib.CButton).ColorFillSolid = d
        End If
        If TypeOf a Is Button Then
            a.BackColor = d
        End If
        'controlla il bianco
        If (c) = Nothing Then c = Color.White
        '------------------------
        Dim cca As Color = a.BackColor
        If a.BackColor = Color.Transparent Then
            Dim i As Control = a
            Do
                If Not i.Parent Is Nothing Then
                    i = i.Parent
                Else
                    Exit Do
                End If
                If i.BackColor <> Color.Transparent Then
                    cca = i.BackColor
                    Exit Do
                End If
            Loop
        End If
        For Each ctrl As Control In a.Controls 'sfila tutti i controlli del form e poi chiama la recoursività
            'sfila tutti i controli all'interno del container e chiama la recoursività
            If TypeOf ctrl Is Button Or TypeOf ctrl Is CButtonLib.CButton Then
                ctrl.Font = New Font(Resources2.StringTable.GetString2(26250), ctrl.Font.Size, ctrl.Font.Style)
                'colore del background del Pulsante 
                Dim ColoreBackground As Color = ctrl.BackColor
                'se il background è trasparente allora prende quello del parent, soltanto uno alla volta per semplicità ma non è detto facciamo tutti i casi
                If ColoreBackground = Color.Transparent Then
                    'GroupBox1, Panel1
                    ColoreBackground = ctrl.Parent.BackColor
                    'verifica che il parent sia bianco o nero, che non lo sia ancora prende GroupBox2, Panel2
                    If ColoreBackground = Color.Transparent Then
                        ColoreBackground = ctrl.Parent.Parent.BackColor
                        'infine controlla se quest'ultimo è grigio
                        If ColoreBackground = Color.Transparent Then
                            'Form1
                            ColoreBackground = ctrl.Parent.Parent.Parent.BackColor
                        End If
                    End If
                End If
                'verifica se è bianco tt e quindi rende nero tt i text
                If TypeOf ctrl Is CButtonLib.CButton Then
                    Dim Button1 As CButtonLib.CButton = ctrl
                    ColoreBackground = Button1.ColorFillSolid
                    If IsDarkColor(ColoreBackground, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(ColoreBackground, 175) = False And IsDarkColor(c, 175) = False Then
                        'se il background è scurto e il ForeColor è bianco allora viene bianco il background del pulsante
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        If IsDarkColor(ColoreBackground, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(ColoreBackground, 175) = False And IsDarkColor(c, 175) = False Then
                            ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                        Else
                            ctrl.ForeColor = c
                        End If
                    End If
                    'risolve il background di tutti i pulsanti con un colore prederminato
                    Dim appo As Color = ColoreBackground
                    If d <> Nothing Then
                        appo = d
                    Else
                        appo = SessionState.AppState.DarkGrayColor
                    End If
                    'diventa bianco se appo è scuro v.v.
                    Dim appo2 As Color = Color.White
                    ' The border is Black when IsDarkColor(appo, 175) is True, and White
                    ' otherwise.
                    If IsDarkColor(appo, 175) Then
                        'quando il background è bianco prende il nero, così si vede maggiormente
                        appo2 = Color.Black
                    End If
                    Button1.ColorFillSolid = appo
                    CType(Button1, CButtonLib.CButton).BorderColor = appo2
                    'controlla il ForeColor
                    Dim bas As Color = Button1.ForeColor
                    If IsDarkColor(appo, 175) = True And IsDarkColor(bas, 175) = True Or IsDarkColor(appo, 175) = False And IsDarkColor(bas, 175) = False Then
                        'se il background è scurto e il ForeColor è bianco allora viene bianco il background del pulsante
                        Button1.ForeColor = Color.FromArgb(((bas.ToArgb Xor &HFFFFFF)))
                    Else
                        Button1.ForeColor = bas
                    End If
                    'al posto di questo coiè tutto il controllo Button per renderli belli
                    If IsDarkColor(ctrl.BackColor, 175) Then
                        CType(ctrl, CButtonLib.CButton).BorderColor = Color.Black
                    Else
                        CType(ctrl, CButtonLib.CButton).BorderColor = Color.DarkGray
                    End If
                Else
                    'risolve il background di tutti i pulsanti con un colore prederminato
                    If d <> Nothing Then
                        ctrl.BackColor = d
                    Else
                        ctrl.BackColor = SessionState.AppState.WhiteColor
                    End If
                    If IsDarkColor(ColoreBackground, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(ColoreBackground, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        If IsDarkColor(ColoreBackground, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(ColoreBackground, 175) = False And IsDarkColor(c, 175) = False Then
                            ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                        Else
                            ctrl.ForeColor = c
                        End If
                    End If
                End If
            Else
                If TypeOf ctrl Is GroupBox Then
                    If IsDarkColor(cca, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(cca, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        ctrl.ForeColor = c
                    End If
                        ' Nested containers are handled by ApplyButtonTheme, not by this method,
                        ' and d is not passed. Their buttons therefore get the DarkGrayColor fill
                        ' and the 130,130,130 border rather than WhiteColor.
                        ApplyButtonTheme(ctrl, c)
                End If
                If TypeOf ctrl Is Panel Then
                    If IsDarkColor(cca, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(cca, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        ctrl.ForeColor = c
                    End If
                        ApplyButtonTheme(ctrl, c)
                End If
                If TypeOf ctrl Is TabControl Then
                    If IsDarkColor(cca, 175) = True And IsDarkColor(c, 175) = True Or IsDarkColor(cca, 175) = False And IsDarkColor(c, 175) = False Then
                        ctrl.ForeColor = Color.FromArgb(((c.ToArgb Xor &HFFFFFF)))
                    Else
                        ctrl.ForeColor = c
                    End If
                        ApplyButtonTheme(ctrl, c)
                End If

            End If
        Next
    End Sub


#End Region 'Color

#Region "Access to & from xml file"
    ''' <summary>
    ''' uplod all parameters from xml file
    ''' </summary>
    ''' <returns></returns>
    Public Function LoadCustomFields(ByVal a As String) As List(Of CustomField)
        ' The path is plain concatenation of the session values, a resource string and a, with no
        ' separator added, so each part must carry its own separators.
        Dim b As String = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.DefaultPageLabel + Resources2.StringTable.GetString2(37208) + a
        Dim ListOfParameters As List(Of CustomField) = New List(Of CustomField)
        ' A missing file gives an empty list, not an error. A file that is not well-formed XML
        ' makes Load throw, and nothing here catches that.
        If File.Exists(b) Then
            Dim xmlDoc As XmlDocument
            xmlDoc = New XmlDocument
            xmlDoc.Load(b)
            Dim Cat_XmlNodes As XmlNodeList = xmlDoc.SelectNodes(Resources2.StringTable.GetString2(1325216))
            For Each ChildXmlNode As XmlNode In Cat_XmlNodes
                Dim NewSubItem As CustomField = New CustomField
                ' Every selected node must carry this attribute. On a node without it, Attributes
                ' returns Nothing and reading Value throws.
                NewSubItem.Name = ChildXmlNode.Attributes(Resources2.StringTable.GetString2(737854)).Value
                NewSubItem.Value = ChildXmlNode.InnerText
                ' Entries keep document order, and repeated names are all kept.
                ListOfParameters.Add(NewSubItem)
            Next
        End If
        Return ListOfParameters
    End Function
    Public Sub WriteCustomDataToXml(ByVal customFields As List(Of CustomField), ByVal filePath As String)
        ' The path is built exactly as in LoadCustomFields, so both methods read and write the
        ' same file for the same name.
        Dim xmlPath As String = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.DefaultPageLabel + Resources2.StringTable.GetString2(37208) + filePath
        Dim doc As New XmlDocument()
        Try
            ' A new file gets a fresh root with one element per field, in list order. Duplicate
            ' names in the list become duplicate elements.
            If Not File.Exists(xmlPath) Then
                Dim rootNode As XmlElement = doc.CreateElement(Resources2.StringTable.GetString2(1325242))
                doc.AppendChild(rootNode)
                For Each field As CustomField In customFields
                    Dim fieldNode As XmlElement = doc.CreateElement(Resources2.StringTable.GetString2(1325254))
                    fieldNode.SetAttribute(Resources2.StringTable.GetString2(737854), field.Name)
                    fieldNode.InnerText = field.Value
                    rootNode.AppendChild(fieldNode)
                Next
            Else
                doc.Load(xmlPath)
                For Each field As CustomField In customFields
                    ' Only the first matching node is updated. When the list repeats a name, each
                    ' later entry overwrites the value written by the earlier one, so the last one
                    ' wins.
                    Dim field_exists As XmlNode = doc.SelectSingleNode(Resources2.StringTable.GetString2(1325268) & field.Name + Resources2.StringTable.GetString2(1325310))
                    If field_exists IsNot Nothing Then
                        field_exists.InnerText = field.Value
                    Else
                        ' New fields are appended under the existing root, after the elements
                        ' already there.
                        Dim rootNode As XmlElement = doc.DocumentElement
                        Dim fieldNode As XmlElement = doc.CreateElement(Resources2.StringTable.GetString2(1325254))
                        fieldNode.SetAttribute(Resources2.StringTable.GetString2(737854), field.Name)
                        fieldNode.InnerText = field.Value
                        rootNode.AppendChild(fieldNode)
                    End If
                Next
            End If
            ' Save runs only after every field has been applied, so an exception before this point
            ' leaves the file on disk unchanged.
            doc.Save(xmlPath)
        Catch ex As Exception
            ' Any exception from Load, the query or Save ends in this message box and is not
            ' rethrown. The caller cannot tell that the write failed.
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1325318))
        End Try
    End Sub

#End Region

End Module

End Namespace
