' Stand-in for the DevExpress grid, tab control and navigation bar (XtraGrid, XtraTab, XtraNavBar): own code on top of
' WinForms, written from the calls in src/frmMain*.vb; only the members the program uses. The grid is a DataGridView
' showing its DataSource, the tab control a TabControl, the navigation bar draws its groups and item links itself.

Namespace DevExpress.XtraGrid

    ''' <summary>Shows its DataSource (a DataTable or DataView, or Nothing for empty) in columns made from the data.</summary>
    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize
        Private _quelle As Object, _ansicht As Views.Base.BaseView
        Friend ReadOnly Tabelle As New DataGridView With {
            .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            Controls.Add(Tabelle)
            AddHandler Tabelle.CellClick, Sub(s, e)
                                              If e.RowIndex >= 0 Then TryCast(_ansicht, Views.Grid.GridView)?.Geklickt(e.RowIndex)
                                          End Sub
        End Sub

        Public ReadOnly Property ViewCollection As New Utils.Sammlung(Of Views.Base.BaseView)

        Public Property MainView As Views.Base.BaseView
            Get
                Return _ansicht
            End Get
            Set(value As Views.Base.BaseView)
                _ansicht = value
                If value IsNot Nothing AndAlso value.GridControl IsNot Me Then value.GridControl = Me
                EndInit()
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return _quelle
            End Get
            Set(value As Object)
                _quelle = value
                Tabelle.DataSource = value
                EndInit()
            End Set
        End Property

        ''' <summary>The rows in the order shown (a click on a column header sorts this view).</summary>
        Friend Function Zeilen() As DataView
            ' Only a DataTable or DataView source yields rows here. Any other list still shows in
            ' the DataGridView, but RowCount then gives 0 and GetDataRow gives Nothing, whereas
            ' DevExpress counts the rows of any list it binds.
            Return If(TryCast(_quelle, DataView), TryCast(_quelle, DataTable)?.DefaultView)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Dim v = TryCast(_ansicht, Views.Grid.GridView)
            If v IsNot Nothing Then Tabelle.ReadOnly = v.OptionsBehavior.ReadOnly OrElse Not v.OptionsBehavior.Editable
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    Public Class BaseView
        Implements ISupportInitialize
        Private _grid As GridControl

        Public Property Name As String

        Public Property GridControl As GridControl
            Get
                Return _grid
            End Get
            Set(value As GridControl)
                _grid = value
                If value IsNot Nothing AndAlso value.MainView Is Nothing Then value.MainView = Me
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _grid?.EndInit()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    ''' <summary>
    ''' Unlike the DevExpress class, whose arguments also carry the mouse button, click location and
    ''' hit information, these arguments hold only the row handle.
    ''' </summary>
    Public Class RowClickEventArgs
        Inherits EventArgs

        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub

        Public ReadOnly Property RowHandle As Integer
    End Class

    Public Class GridOptionsView
        ''' <summary>Kept for the designer: this grid has no group panel.</summary>
        Public Property ShowGroupPanel As Boolean = True
    End Class

    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
        Public Property [ReadOnly] As Boolean
    End Class

    ''' <summary>Table view of a GridControl; a row handle is the index of a row as shown.</summary>
    Public Class GridView
        Inherits Base.BaseView

        Public Event RowClick(sender As Object, e As RowClickEventArgs)

        Public ReadOnly Property OptionsView As New GridOptionsView()
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior()

        Public ReadOnly Property RowCount As Integer
            Get
                Return If(GridControl?.Zeilen()?.Count, 0)
            End Get
        End Property

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Dim z = GridControl?.Zeilen()
            Return If(z Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= z.Count, Nothing, z(rowHandle).Row)
        End Function

        ''' <summary>The row with the focus; Integer.MinValue when there is none.</summary>
        Public Property FocusedRowHandle As Integer
            Get
                Return If(GridControl?.Tabelle.CurrentCell?.RowIndex, Integer.MinValue)
            End Get
            Set(value As Integer)
                Dim t = GridControl?.Tabelle
                If t Is Nothing OrElse value < 0 OrElse value >= t.Rows.Count Then Return
                Dim spalte = t.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(c) c.Visible)
                If spalte IsNot Nothing Then t.CurrentCell = t.Rows(value).Cells(spalte.Index)
            End Set
        End Property

        Friend Sub Geklickt(zeile As Integer)
            RaiseEvent RowClick(Me, New RowClickEventArgs(zeile))
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraTab

    Public Class XtraTabPage
        Inherits TabPage
    End Class

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize
        Private _wunsch As XtraTabPage

        ''' <summary>The page shown; one set before it is added is selected at EndInit.</summary>
        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                _wunsch = value
                EndInit()
            End Set
        End Property

        Public Property SelectedTabPageIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(value As Integer)
                SelectedIndex = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _wunsch IsNot Nothing AndAlso TabPages.Contains(_wunsch) Then SelectedTab = _wunsch
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraNavBar

    Public Enum LinkSelectionModeType
        None
        OneInGroup
        OneInControl
    End Enum

    Public Class NavBarItem
        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub

        Public Property Caption As String
        Public Property Tag As Object
    End Class

    Public Class NavBarItemLink
        Friend ReadOnly Gruppe As NavBarGroup

        Friend Sub New(item As NavBarItem, gruppe As NavBarGroup)
            Me.Item = item
            Me.Gruppe = gruppe
        End Sub

        Public ReadOnly Property Item As NavBarItem

        Public ReadOnly Property Caption As String
            Get
                Return Item.Caption
            End Get
        End Property
    End Class

    Public Class NavBarItemLinkCollection
        Inherits Utils.Sammlung(Of NavBarItemLink)
        Private ReadOnly _gruppe As NavBarGroup

        Friend Sub New(gruppe As NavBarGroup)
            _gruppe = gruppe
        End Sub

        Public Overloads Function Add(item As NavBarItem) As NavBarItemLink
            Dim link As New NavBarItemLink(item, _gruppe)
            Add(link)
            Return link
        End Function
    End Class

    Public Class NavBarGroup
        Private _gewählt As NavBarItemLink
        Friend Nav As NavBarControl

        Public Sub New(caption As String)
            Me.Caption = caption
            ItemLinks = New NavBarItemLinkCollection(Me) With {.Geändert = Sub() Nav?.Neu()}
        End Sub

        Public ReadOnly Property ItemLinks As NavBarItemLinkCollection
        Public Property Caption As String
        Public Property Expanded As Boolean

        Public Property SelectedLink As NavBarItemLink
            Get
                Return If(ItemLinks.Contains(_gewählt), _gewählt, Nothing)
            End Get
            Set(value As NavBarItemLink)
                _gewählt = value
                If value IsNot Nothing Then Nav?.Gewählt(Me)
                Nav?.Invalidate()
            End Set
        End Property
    End Class

    Public Class NavBarGroupCollection
        Inherits Utils.Sammlung(Of NavBarGroup)

        Public Shadows Function Add(group As NavBarGroup) As NavBarGroup
            MyBase.Add(group)
            Return group
        End Function
    End Class

    Public Class NavBarItemCollection
        Inherits Utils.Sammlung(Of NavBarItem)

        Public Shadows Function Add(item As NavBarItem) As NavBarItem
            MyBase.Add(item)
            Return item
        End Function
    End Class

    Public Class NavBarAppearances
        ''' <summary>Back colour of the selected link.</summary>
        Public ReadOnly Property ItemActive As New Utils.AppearanceObject()
    End Class

    Public Class OptionsNavPane
        ''' <summary>Kept for the designer: this bar has no navigation-pane style.</summary>
        Public Property ExpandedWidth As Integer
    End Class

    Public Class NavBarLinkEventArgs
        Inherits EventArgs

        Public Sub New(link As NavBarItemLink)
            Me.Link = link
        End Sub

        Public ReadOnly Property Link As NavBarItemLink
    End Class

    ''' <summary>Groups with their links, one under the other; a click on a caption opens or closes the group, a click on a
    ''' link selects it (per LinkSelectionMode) and raises LinkClicked.</summary>
    Public Class NavBarControl
        Inherits ScrollableControl
        Implements ISupportInitialize
        Private _aktiv As NavBarGroup
        Private ReadOnly _flächen As New List(Of (Bereich As Rectangle, Ziel As Object))

        Public Event LinkClicked(sender As Object, e As NavBarLinkEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            AutoScroll = True
            Groups.Aufgenommen = Sub(g) g.Nav = Me
            Groups.Geändert = AddressOf Neu
            Items.Geändert = AddressOf ItemsGeändert
        End Sub

        Public ReadOnly Property Groups As New NavBarGroupCollection()
        Public ReadOnly Property Items As New NavBarItemCollection()
        Public ReadOnly Property Appearance As New NavBarAppearances()
        Public ReadOnly Property OptionsNavPane As New OptionsNavPane()
        Public Property LinkSelectionMode As LinkSelectionModeType = LinkSelectionModeType.OneInGroup

        Public Property ActiveGroup As NavBarGroup
            Get
                Return If(Groups.Contains(_aktiv), _aktiv, Nothing)
            End Get
            Set(value As NavBarGroup)
                _aktiv = value
                Invalidate()
            End Set
        End Property

        ''' <summary>With OneInControl the other groups lose their selected link.</summary>
        Friend Sub Gewählt(gruppe As NavBarGroup)
            If LinkSelectionMode <> LinkSelectionModeType.OneInControl Then Return
            For Each g In Groups.Where(Function(x) x IsNot gruppe AndAlso x.SelectedLink IsNot Nothing)
                g.SelectedLink = Nothing
            Next
        End Sub

        ''' <summary>Links whose item left Items go too.</summary>
        Private Sub ItemsGeändert()
            For Each g In Groups
                For Each l In g.ItemLinks.Where(Function(x) Not Items.Contains(x.Item)).ToList()
                    g.ItemLinks.Remove(l)
                Next
            Next
        End Sub

        Friend Sub Neu()
            _flächen.Clear()
            Dim y = 0
            For Each g In Groups
                _flächen.Add((New Rectangle(0, y, ClientSize.Width, 24), g))
                y += 24
                For Each l In If(g.Expanded, g.ItemLinks, Enumerable.Empty(Of NavBarItemLink)())
                    _flächen.Add((New Rectangle(0, y, ClientSize.Width, 22), l))
                    y += 22
                Next
            Next
            AutoScrollMinSize = New Size(0, y)
            Invalidate()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            Neu()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)
            Dim aktiv = Appearance.ItemActive.Hintergrund
            If aktiv.IsEmpty Then aktiv = SystemColors.Highlight
            Using fett As New Font(Font, FontStyle.Bold)
                For Each f In _flächen
                    Dim gruppe = TryCast(f.Ziel, NavBarGroup), link = TryCast(f.Ziel, NavBarItemLink)
                    Dim hg = If(gruppe IsNot Nothing, Utils.Mischen(BackColor, ForeColor, If(gruppe Is ActiveGroup, 0.16, 0.08)), If(link.Gruppe.SelectedLink Is link, aktiv, BackColor))
                    Using p As New SolidBrush(hg)
                        e.Graphics.FillRectangle(p, f.Bereich)
                    End Using
                    Dim r As New Rectangle(f.Bereich.X + If(gruppe Is Nothing, 22, 6), f.Bereich.Y, f.Bereich.Width - 28, f.Bereich.Height)
                    TextRenderer.DrawText(e.Graphics, If(gruppe Is Nothing, link.Caption, If(gruppe.Expanded, "▾ ", "▸ ") & gruppe.Caption),
                                          If(gruppe Is Nothing, Font, fett), r, If(hg = aktiv, Utils.Kontrast(aktiv), ForeColor), Utils.Einzeilig)
                Next
            End Using
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim p As New Point(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y)
            Dim ziel = _flächen.FirstOrDefault(Function(f) f.Bereich.Contains(p)).Ziel
            If e.Button <> MouseButtons.Left OrElse ziel Is Nothing Then Return
            If TypeOf ziel Is NavBarGroup Then
                ActiveGroup = DirectCast(ziel, NavBarGroup)
                ActiveGroup.Expanded = Not ActiveGroup.Expanded
                Neu()
            Else
                Dim link = DirectCast(ziel, NavBarItemLink)
                If LinkSelectionMode <> LinkSelectionModeType.None Then link.Gruppe.SelectedLink = link
                RaiseEvent LinkClicked(Me, New NavBarLinkEventArgs(link))
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Neu()
        End Sub
    End Class

End Namespace
