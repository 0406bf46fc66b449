Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace Invoicing8
''' <summary>
''' Builds the controls of a form whose designer layout (InitializeComponent) was lost: every
''' declared control field that is still Nothing is created (WithEvents ones through their property,
''' so the Handles clauses are wired), status labels and tab pages into the next status strip and
''' tab control declared after them, and the other controls into the next group box or panel
''' declared after them (the order the upgraded designers declare them in), laid out in rows. The
''' group boxes, panels and what is left go on the form (or the first tab page), which scrolls.
''' </summary>
Friend Module FormLayoutBuilder
    Public Sub Build(form As Form)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim made As New List(Of Object)
        For Each f As FieldInfo In form.GetType().GetFields(flags Or BindingFlags.DeclaredOnly)
            Dim t As Type = f.FieldType
            If t.IsAbstract OrElse GetType(Form).IsAssignableFrom(t) OrElse f.GetValue(form) IsNot Nothing Then Continue For
            If Not (GetType(Control).IsAssignableFrom(t) OrElse GetType(ToolStripItem).IsAssignableFrom(t) OrElse t Is GetType(ToolTip)) Then Continue For
            Dim item As Object = Activator.CreateInstance(t)
            If TypeOf item Is DataGridView Then ' a row's width (the forms size columns from it: Width / 7 - 60) and a handle, so that
                CType(item, Control).Width = 744 : CType(item, Control).CreateControl() ' rows added make a cell current (Mono does only once it exists)
            End If
            Dim viaProperty As AccessedThroughPropertyAttribute = f.GetCustomAttribute(Of AccessedThroughPropertyAttribute)()
            If viaProperty IsNot Nothing Then
                form.GetType().GetProperty(viaProperty.PropertyName, flags Or BindingFlags.DeclaredOnly).SetValue(form, item)
            Else
                f.SetValue(form, item)
            End If
            If TypeOf item Is Control Then CType(item, Control).Name = If(viaProperty IsNot Nothing, viaProperty.PropertyName, f.Name)
            made.Add(item)
        Next
        Dim strip As StatusStrip = made.OfType(Of StatusStrip)().FirstOrDefault()
        Dim tabs As TabControl = made.OfType(Of TabControl)().FirstOrDefault()
        Dim pending As New List(Of Control), top As New List(Of Control), items As New List(Of ToolStripItem), pages As New List(Of TabPage)
        For Each item As Object In made
            If TypeOf item Is ToolStripItem Then
                items.Add(CType(item, ToolStripItem))
            ElseIf TypeOf item Is TabPage Then
                If tabs IsNot Nothing Then pages.Add(CType(item, TabPage)) Else pending.Add(CType(item, Control))
            ElseIf TypeOf item Is StatusStrip Then ' the first strip and tab control go on the form below; a copy declared under another name stays off it
                CType(item, StatusStrip).Items.AddRange(items.ToArray()) : items.Clear()
            ElseIf TypeOf item Is TabControl Then
                CType(item, TabControl).TabPages.AddRange(pages.ToArray()) : pages.Clear()
            ElseIf TypeOf item Is GroupBox OrElse TypeOf item Is Panel Then
                Arrange(CType(item, Control), pending) : pending.Clear() : top.Add(CType(item, Control))
            ElseIf TypeOf item Is Control Then
                pending.Add(CType(item, Control))
            End If
        Next
        top.AddRange(pending)
        If strip IsNot Nothing Then strip.Items.AddRange(items.ToArray())
        If tabs IsNot Nothing Then tabs.TabPages.AddRange(pages.ToArray())
        form.SuspendLayout()
        form.AutoScroll = True
        If form.ClientSize.Width < 800 Then form.ClientSize = New Size(800, 600)
        If tabs IsNot Nothing Then
            tabs.Dock = DockStyle.Fill
            If tabs.TabPages.Count > 0 Then Arrange(tabs.TabPages(0), top) Else Arrange(form, top)
            form.Controls.Add(tabs)
        Else
            Arrange(form, top)
        End If
        If strip IsNot Nothing Then form.Controls.Add(strip)
        form.ResumeLayout(False)
    End Sub

    ''' <summary>Creates each control a form declares WithEvents (through its property, so the Handles clauses are
    ''' joined), named after it; the lost designers written for a screen then lay them out.</summary>
    Friend Function MakeDeclaredControls(form As Form) As List(Of Control)
        Dim made As New List(Of Control)
        For Each f In form.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim a = f.GetCustomAttribute(Of AccessedThroughPropertyAttribute)()
            If a Is Nothing OrElse Not GetType(Control).IsAssignableFrom(f.FieldType) Then Continue For
            Dim c = DirectCast(Activator.CreateInstance(f.FieldType), Control)
            c.Name = a.PropertyName
            form.GetType().GetProperty(a.PropertyName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(form, c)
            made.Add(c)
        Next
        Return made
    End Function

    ''' <summary>Places the controls in rows inside the container, which grows to hold them.</summary>
    Private Sub Arrange(container As Control, children As List(Of Control))
        Dim x As Integer = 8, y As Integer = 20, rowHeight As Integer = 0
        Dim width As Integer = Math.Max(container.Width, 760)
        For Each c As Control In children
            If TypeOf c Is Label AndAlso c.Text = "" Then c.Text = c.Name
            If (TypeOf c Is ButtonBase) AndAlso c.Text = "" Then c.Text = c.Name
            If TypeOf c Is GroupBox AndAlso c.Text = "" Then c.Text = c.Name
            If x + c.Width > width - 8 AndAlso x > 8 Then
                x = 8 : y += rowHeight + 6 : rowHeight = 0
            End If
            c.Location = New Point(x, y)
            container.Controls.Add(c)
            x += c.Width + 6
            rowHeight = Math.Max(rowHeight, c.Height)
        Next
        If Not TypeOf container Is Form AndAlso Not TypeOf container Is TabPage Then container.Size = New Size(width, y + rowHeight + 10)
    End Sub
End Module
End Namespace
