' Stand-in for the DevExpress layout control (XtraLayout): own code on top of WinForms, written from the calls in
' src/frmMain*.vb; only the members the program uses. Item Location/Size are design units inside the item's group; the
' Root fills the control and each group scales its items to its real size. An item's control sits in its bounds (2 px in,
' right of the label: TextSize.Width scaled, or the group's longest label if wider); one-line editors and plain buttons
' keep their height. Splitters drag, tabbed groups show the selected page, the layout round-trips through XML. Layout
' happens at EndInit, on resize, restore, splitter drag and tab click.

Namespace DevExpress.XtraLayout

    Public Enum LayoutVisibility
        Always
        Never
    End Enum

    Public Class OptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle?
    End Class

    Public MustInherit Class BaseLayoutItem
        Implements ISupportInitialize
        Friend Parent As BaseLayoutItem
        Friend Besitzer As LayoutControl
        Friend Bereich As Rectangle ' now, in pixels of the layout control; empty while hidden
        Friend Maßstab As New SizeF(1, 1) ' pixels per design unit in the item's group

        Public Property Name As String
        Public Property CustomizationFormText As String
        Public Property AllowHotTrack As Boolean
        Public Property Location As Point
        Public Property Size As Size
        Public Property Text As String
        Public Property TextVisible As Boolean = True
        Public Property TextSize As Size
        Public Property Visibility As LayoutVisibility

        Friend ReadOnly Property LayoutControl As LayoutControl
            Get
                Dim i = Me
                While i.Parent IsNot Nothing
                    i = i.Parent
                End While
                Return i.Besitzer
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            LayoutControl?.Neu()
        End Sub

        Friend Overridable Function Kinder() As IEnumerable(Of BaseLayoutItem)
            Return Enumerable.Empty(Of BaseLayoutItem)()
        End Function

        Friend Overridable Sub Anordnen(r As Rectangle, lc As LayoutControl)
            Bereich = r
        End Sub

        Friend Overridable Sub Verbergen(lc As LayoutControl)
            Bereich = Rectangle.Empty
            For Each k In Kinder()
                k.Verbergen(lc)
            Next
        End Sub

        Friend Overridable Sub Zeichnen(g As Graphics, lc As LayoutControl)
        End Sub

        Friend Sub Verschieben(dx As Integer, dy As Integer, dw As Integer, dh As Integer)
            Location = New Point(Location.X + dx, Location.Y + dy)
            Size = New Size(Size.Width + dw, Size.Height + dh)
        End Sub

        Friend Function AlsXml() As XElement
            Dim e = <Item Name=<%= If(Name, "") %> X=<%= Location.X %> Y=<%= Location.Y %> Width=<%= Size.Width %> Height=<%= Size.Height %>
                        Visible=<%= Visibility = LayoutVisibility.Always %> Text=<%= If(Text, "") %>/>
            If TypeOf Me Is TabbedControlGroup Then e.@Tab = DirectCast(Me, TabbedControlGroup).SelectedTabPageIndex.ToString()
            Return e
        End Function

        Friend Sub Laden(e As XElement)
            Location = New Point(CInt(e.@X), CInt(e.@Y))
            Size = New Size(CInt(e.@Width), CInt(e.@Height))
            Visibility = If(CBool(e.@Visible), LayoutVisibility.Always, LayoutVisibility.Never)
            Text = If(e.@Text = "" AndAlso Text Is Nothing, Nothing, e.@Text)
            If e.@Tab IsNot Nothing AndAlso TypeOf Me Is TabbedControlGroup Then DirectCast(Me, TabbedControlGroup).SelectedTabPageIndex = CInt(e.@Tab)
        End Sub

        ''' <summary>Places items (design units relative to the inside of their group) into the given pixel area.</summary>
        Friend Shared Sub Verteilen(items As IEnumerable(Of BaseLayoutItem), ziel As Rectangle, entwurf As Size, lc As LayoutControl)
            Dim sx = If(entwurf.Width > 0, ziel.Width / entwurf.Width, 1.0), sy = If(entwurf.Height > 0, ziel.Height / entwurf.Height, 1.0)
            For Each i In items
                i.Maßstab = New SizeF(CSng(sx), CSng(sy))
                If i.Visibility <> LayoutVisibility.Always Then
                    i.Verbergen(lc)
                    Continue For
                End If
                Dim x1 = ziel.X + CInt(i.Location.X * sx), x2 = ziel.X + CInt((i.Location.X + i.Size.Width) * sx)
                Dim y1 = ziel.Y + CInt(i.Location.Y * sy), y2 = ziel.Y + CInt((i.Location.Y + i.Size.Height) * sy)
                i.Anordnen(New Rectangle(x1, y1, x2 - x1, y2 - y1), lc)
            Next
        End Sub
    End Class

    Public Class LayoutControlItem
        Inherits BaseLayoutItem
        Friend Gruppenbreite As Integer ' widest label of the group

        Public Property Control As Control

        Friend Function Gemessen(lc As LayoutControl) As Integer
            Return If(Not TextVisible OrElse String.IsNullOrEmpty(Text), 0, TextRenderer.MeasureText(Text, lc.Font).Width)
        End Function

        Private Function Textbreite() As Integer
            If Not TextVisible OrElse String.IsNullOrEmpty(Text) Then Return 0
            Return Math.Max(CInt(TextSize.Width * Maßstab.Width), Gruppenbreite)
        End Function

        Friend Overrides Sub Anordnen(r As Rectangle, lc As LayoutControl)
            MyBase.Anordnen(r, lc)
            If Control Is Nothing Then Return
            Dim links = Textbreite()
            If links > 0 Then links += 3
            Dim z As New Rectangle(r.X + 2 + links, r.Y + 2, Math.Max(0, r.Width - 4 - links), Math.Max(0, r.Height - 4))
            If TypeOf Control Is Label AndAlso Control.AutoSize Then
                Control.Location = z.Location
            Else
                If (TypeOf Control Is XtraEditors.BaseEdit AndAlso Not TypeOf Control Is XtraEditors.MemoEdit) OrElse
                   (TypeOf Control Is XtraEditors.SimpleButton AndAlso DirectCast(Control, XtraEditors.SimpleButton).Image Is Nothing) Then z.Height = Math.Min(z.Height, Control.Height)
                Control.Bounds = z
            End If
            If lc.Versteckt.Remove(Control) Then Control.Visible = True
        End Sub

        Friend Overrides Sub Verbergen(lc As LayoutControl)
            MyBase.Verbergen(lc)
            If Control IsNot Nothing AndAlso lc.Versteckt.Add(Control) Then Control.Visible = False
        End Sub

        Friend Overrides Sub Zeichnen(g As Graphics, lc As LayoutControl)
            Dim breite = Textbreite()
            If breite = 0 OrElse Control Is Nothing Then Return
            TextRenderer.DrawText(g, Text, lc.Font, New Rectangle(Bereich.X + 2, Control.Top, breite, Math.Min(Control.Height, 22)),
                                  If(Control.Enabled, lc.ForeColor, SystemColors.GrayText), Utils.Einzeilig)
        End Sub
    End Class

    Public Class EmptySpaceItem
        Inherits BaseLayoutItem
    End Class

    ''' <summary>A bar between items that the user drags to shift the border between them.</summary>
    Public Class SplitterItem
        Inherits BaseLayoutItem

        Friend ReadOnly Property Senkrecht As Boolean
            Get
                Return Size.Width < Size.Height
            End Get
        End Property

        ''' <summary>Moves the splitter by d design units: items ending at it grow, items starting after it shrink.</summary>
        Friend Function Schieben(d As Integer) As Boolean
            Dim gruppe = TryCast(Parent, LayoutControlGroup)
            If gruppe Is Nothing Then Return False
            Dim vor As New List(Of BaseLayoutItem), nach As New List(Of BaseLayoutItem)
            For Each i In gruppe.Items
                If i Is Me Then Continue For
                If Senkrecht Then
                    If i.Location.Y >= Location.Y + Size.Height OrElse i.Location.Y + i.Size.Height <= Location.Y Then Continue For
                    If i.Location.X + i.Size.Width = Location.X Then vor.Add(i)
                    If i.Location.X = Location.X + Size.Width Then nach.Add(i)
                Else
                    If i.Location.X >= Location.X + Size.Width OrElse i.Location.X + i.Size.Width <= Location.X Then Continue For
                    If i.Location.Y + i.Size.Height = Location.Y Then vor.Add(i)
                    If i.Location.Y = Location.Y + Size.Height Then nach.Add(i)
                End If
            Next
            Dim länge = Function(i As BaseLayoutItem) If(Senkrecht, i.Size.Width, i.Size.Height)
            If vor.Any(Function(i) länge(i) + d < 20) OrElse nach.Any(Function(i) länge(i) - d < 20) Then Return False
            Dim dx = If(Senkrecht, d, 0), dy = If(Senkrecht, 0, d)
            vor.ForEach(Sub(i) i.Verschieben(0, 0, dx, dy))
            nach.ForEach(Sub(i) i.Verschieben(dx, dy, -dx, -dy))
            Verschieben(dx, dy, 0, 0)
            Return True
        End Function

        Friend Overrides Sub Zeichnen(g As Graphics, lc As LayoutControl)
            Dim heiß = AllowHotTrack AndAlso lc.Heiß Is Me
            Dim m As New Point(Bereich.X + Bereich.Width \ 2, Bereich.Y + Bereich.Height \ 2)
            Using p As New SolidBrush(If(heiß, SystemColors.Highlight, Utils.Mischen(lc.BackColor, lc.ForeColor, 0.3)))
                If heiß Then g.FillRectangle(p, Bereich)
                For k = -2 To 2
                    g.FillRectangle(p, If(Senkrecht, New Rectangle(m.X - 1, m.Y + k * 5 - 1, 2, 2), New Rectangle(m.X + k * 5 - 1, m.Y - 1, 2, 2)))
                Next
            End Using
        End Sub
    End Class

    Public Class LayoutControlGroup
        Inherits BaseLayoutItem

        Public Sub New()
            Items.Aufgenommen = Sub(i) i.Parent = Me
        End Sub

        Public ReadOnly Property Items As New Utils.Sammlung(Of BaseLayoutItem)
        Public Property GroupBordersVisible As Boolean = True
        Public Property EnableIndentsWithoutBorders As Utils.DefaultBoolean = Utils.DefaultBoolean.Default

        Friend Overrides Function Kinder() As IEnumerable(Of BaseLayoutItem)
            Return Items
        End Function

        Private Function Einzug() As Padding
            If TypeOf Parent Is TabbedControlGroup Then Return Padding.Empty
            If GroupBordersVisible Then Return New Padding(12, If(TextVisible, 30, 12), 12, 12)
            Return If(EnableIndentsWithoutBorders = Utils.DefaultBoolean.True, New Padding(10), Padding.Empty)
        End Function

        Friend Overrides Sub Anordnen(r As Rectangle, lc As LayoutControl)
            MyBase.Anordnen(r, lc)
            Dim texte = Items.OfType(Of LayoutControlItem)()
            Dim breite = If(texte.Any(), texte.Max(Function(i) i.Gemessen(lc)), 0)
            For Each i In texte
                i.Gruppenbreite = breite
            Next
            Dim e = Einzug()
            Verteilen(Items, New Rectangle(r.X + e.Left, r.Y + e.Top, r.Width - e.Horizontal, r.Height - e.Vertical),
                      New Size(Size.Width - e.Horizontal, Size.Height - e.Vertical), lc)
        End Sub

        Friend Overrides Sub Zeichnen(g As Graphics, lc As LayoutControl)
            If GroupBordersVisible AndAlso Not TypeOf Parent Is TabbedControlGroup Then
                Dim rahmen As New Rectangle(Bereich.X + 2, Bereich.Y + 2, Bereich.Width - 5, Bereich.Height - 5)
                Using stift As New Pen(Utils.Mischen(lc.BackColor, lc.ForeColor, 0.3)), blass As New SolidBrush(Utils.Mischen(lc.BackColor, lc.ForeColor, 0.07))
                    If TextVisible Then
                        Dim kopf As New Rectangle(rahmen.X, rahmen.Y, rahmen.Width, 24)
                        g.FillRectangle(blass, kopf)
                        g.DrawLine(stift, kopf.Left, kopf.Bottom, kopf.Right, kopf.Bottom)
                        TextRenderer.DrawText(g, Text, lc.Fett, New Rectangle(kopf.X + 8, kopf.Y, kopf.Width - 16, kopf.Height), lc.ForeColor, Utils.Einzeilig)
                    End If
                    g.DrawRectangle(stift, rahmen)
                End Using
            End If
            For Each i In Items
                If Not i.Bereich.IsEmpty Then i.Zeichnen(g, lc)
            Next
        End Sub
    End Class

    ''' <summary>Groups shown as tab pages: a row of tabs, and only the selected page's items.</summary>
    Public Class TabbedControlGroup
        Inherits BaseLayoutItem
        Private _gewählt As LayoutControlGroup, _index As Integer
        Friend ReadOnly Köpfe As New List(Of Rectangle) ' the tabs, in the order of TabPages

        Public Sub New()
            TabPages.Aufgenommen = Sub(i) i.Parent = Me
        End Sub

        Public ReadOnly Property TabPages As New Utils.Sammlung(Of BaseLayoutItem)

        Public Property SelectedTabPage As LayoutControlGroup
            Get
                If _gewählt IsNot Nothing AndAlso TabPages.Contains(_gewählt) Then Return _gewählt
                Return If(_index >= 0 AndAlso _index < TabPages.Count, TryCast(TabPages(_index), LayoutControlGroup), Nothing)
            End Get
            Set(value As LayoutControlGroup)
                _gewählt = value
                _index = TabPages.IndexOf(value)
                LayoutControl?.Neu()
            End Set
        End Property

        Public Property SelectedTabPageIndex As Integer
            Get
                Return TabPages.IndexOf(SelectedTabPage)
            End Get
            Set(value As Integer)
                _gewählt = Nothing
                _index = value
                LayoutControl?.Neu()
            End Set
        End Property

        Friend Overrides Function Kinder() As IEnumerable(Of BaseLayoutItem)
            Return TabPages
        End Function

        Friend Overrides Sub Anordnen(r As Rectangle, lc As LayoutControl)
            MyBase.Anordnen(r, lc)
            Köpfe.Clear()
            Dim x = r.X + 4
            For Each p In TabPages
                Dim breite = TextRenderer.MeasureText(If(p.Text, ""), lc.Font).Width + 20
                Köpfe.Add(New Rectangle(x, r.Y + 4, breite, 22))
                x += breite
            Next
            For Each p In TabPages
                If p Is SelectedTabPage AndAlso p.Visibility = LayoutVisibility.Always Then
                    p.Anordnen(New Rectangle(r.X + 12, r.Y + 34, r.Width - 24, r.Height - 46), lc)
                Else
                    p.Verbergen(lc)
                End If
            Next
        End Sub

        Friend Overrides Sub Zeichnen(g As Graphics, lc As LayoutControl)
            Dim gewählt = SelectedTabPage
            Using stift As New Pen(Utils.Mischen(lc.BackColor, lc.ForeColor, 0.3)), blass As New SolidBrush(Utils.Mischen(lc.BackColor, lc.ForeColor, 0.07)), hg As New Pen(lc.BackColor)
                g.DrawRectangle(stift, New Rectangle(Bereich.X + 2, Bereich.Y + 26, Bereich.Width - 5, Bereich.Height - 29))
                For i = 0 To Köpfe.Count - 1
                    Dim k = Köpfe(i), aktiv = TabPages(i) Is gewählt
                    If Not aktiv Then k.Inflate(0, -2) : k.Offset(0, 2) : g.FillRectangle(blass, k)
                    g.DrawRectangle(stift, k)
                    If aktiv Then g.DrawLine(hg, k.Left + 1, k.Bottom, k.Right - 1, k.Bottom)
                    TextRenderer.DrawText(g, TabPages(i).Text, If(aktiv, lc.Fett, lc.Font), k, lc.ForeColor, Utils.Einzeilig Or TextFormatFlags.HorizontalCenter)
                Next
            End Using
            If gewählt IsNot Nothing AndAlso Not gewählt.Bereich.IsEmpty Then gewählt.Zeichnen(g, lc)
        End Sub
    End Class

    ''' <summary>Places its controls by the items under Root; draws labels, group frames, tabs and splitters.</summary>
    Public Class LayoutControl
        Inherits Control
        Implements ISupportInitialize

        Private _root As LayoutControlGroup, _init As Integer, _ordnet As Boolean
        Private _ziehen As SplitterItem, _zugPunkt As Point, _fett As Font
        Friend ReadOnly Versteckt As New HashSet(Of Control) ' hidden by the layout
        Friend Heiß As SplitterItem

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.Selectable, False)
        End Sub

        Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationForm()
        ''' <summary>
        ''' This control only stores this flag and has no customization menu or form. In DevExpress,
        ''' setting this flag lets the user rearrange items from the layout control's context menu.
        ''' </summary>
        Public Property AllowCustomization As Boolean = True

        Public Property Root As LayoutControlGroup
            Get
                Return _root
            End Get
            Set(value As LayoutControlGroup)
                If _root IsNot Nothing Then _root.Besitzer = Nothing
                _root = value
                If value IsNot Nothing Then value.Besitzer = Me
                Neu()
            End Set
        End Property

        Friend ReadOnly Property Fett As Font
            Get
                If _fett Is Nothing Then _fett = New Font(Font, FontStyle.Bold)
                Return _fett
            End Get
        End Property

        ''' <summary>Root and every item in it.</summary>
        Friend Function Alle() As IEnumerable(Of BaseLayoutItem)
            Dim unter As Func(Of BaseLayoutItem, IEnumerable(Of BaseLayoutItem)) = Function(i) {i}.Concat(i.Kinder().SelectMany(unter))
            Return If(_root Is Nothing, Enumerable.Empty(Of BaseLayoutItem)(), unter(_root))
        End Function

        Friend Sub Neu()
            If _init > 0 OrElse _root Is Nothing OrElse _ordnet Then Return
            _ordnet = True
            Try
                Dim r = ClientRectangle
                If r.Width <= 0 OrElse r.Height <= 0 Then r = New Rectangle(Point.Empty, _root.Size)
                _root.Anordnen(r, Me)
            Finally
                _ordnet = False
            End Try
            Invalidate()
        End Sub

        ''' <summary>
        ''' The XML written here is this control's own format, a Layout element with one Item
        ''' element per item. DevExpress writes its own serializer format, so a layout saved by one
        ''' does not restore in the other.
        ''' </summary>
        Public Sub SaveLayoutToStream(stream As Stream)
            Call New XDocument(New XElement("Layout", Alle().Select(Function(i) i.AlsXml()))).Save(stream)
        End Sub

        Public Sub SaveLayoutToXml(xmlFile As String)
            Using datei = File.Create(xmlFile)
                SaveLayoutToStream(datei)
            End Using
        End Sub

        ''' <summary>Gives every item named in the saved layout its saved place, size, visibility and text, then re-places the controls.</summary>
        Public Sub RestoreLayoutFromStream(stream As Stream)
            Dim nachName As New Dictionary(Of String, BaseLayoutItem)
            For Each i In Alle()
                If i.Name IsNot Nothing AndAlso Not nachName.ContainsKey(i.Name) Then nachName(i.Name) = i
            Next
            Dim item As BaseLayoutItem = Nothing
            For Each e In XDocument.Load(stream).Root.Elements("Item")
                If nachName.TryGetValue(e.@Name, item) Then item.Laden(e)
            Next
            Neu()
        End Sub

        Public Sub RestoreLayoutFromXml(xmlFile As String)
            Using datei = File.OpenRead(xmlFile)
                RestoreLayoutFromStream(datei)
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _init += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _init = Math.Max(0, _init - 1)
            Neu()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Neu()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            Neu()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            _fett = Nothing
            MyBase.OnFontChanged(e)
            Neu()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            _root?.Zeichnen(e.Graphics, Me)
        End Sub

        Private Function SplitterBei(p As Point) As SplitterItem
            Return Alle().OfType(Of SplitterItem)().FirstOrDefault(Function(s) s.Bereich.Contains(p))
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            For Each t In Alle().OfType(Of TabbedControlGroup)().Where(Function(x) Not x.Bereich.IsEmpty)
                Dim i = t.Köpfe.FindIndex(Function(k) k.Contains(e.Location))
                If i >= 0 Then
                    t.SelectedTabPage = TryCast(t.TabPages(i), LayoutControlGroup)
                    Return
                End If
            Next
            _ziehen = SplitterBei(e.Location)
            _zugPunkt = e.Location
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _ziehen IsNot Nothing Then
                Dim d = CInt(If(_ziehen.Senkrecht, (e.X - _zugPunkt.X) / _ziehen.Maßstab.Width, (e.Y - _zugPunkt.Y) / _ziehen.Maßstab.Height))
                If d <> 0 AndAlso _ziehen.Schieben(d) Then
                    _zugPunkt = e.Location
                    Neu()
                End If
                Return
            End If
            Dim s = SplitterBei(e.Location)
            If s IsNot Heiß Then
                Heiß = s
                Invalidate()
            End If
            Cursor = If(s Is Nothing, Cursors.Default, If(s.Senkrecht, Cursors.VSplit, Cursors.HSplit))
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _ziehen = Nothing
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            If Heiß IsNot Nothing AndAlso _ziehen Is Nothing Then
                Heiß = Nothing
                Invalidate()
            End If
        End Sub
    End Class

End Namespace
