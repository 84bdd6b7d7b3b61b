' Stand-in for the DevExpress look-and-feel parts (DevExpress.Utils, DevExpress.Skins, DevExpress.LookAndFeel): own code on
' top of WinForms, written from the calls in src/frmMain*.vb; only the members the program uses. A skin is a named colour
' set (background, text, input fields, buttons) that is laid over all open forms and over XtraForms opened later.

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    ''' <summary>Colours of a part of a control; Options says which count. The owner reads them at EndInit or when painting.</summary>
    Public Class AppearanceObject
        Public Property BackColor As Color
        Public ReadOnly Property Options As New AppearanceOptions()

        ''' <summary>The back colour when it is to be used, else Color.Empty.</summary>
        Friend ReadOnly Property Hintergrund As Color
            Get
                Return If(Options.UseBackColor, BackColor, Color.Empty)
            End Get
        End Property
    End Class

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
    End Class

    ''' <summary>List with AddRange that tells its owner of every change (Geändert) and of each new element (Aufgenommen).</summary>
    Public Class Sammlung(Of T)
        Inherits Collection(Of T)
        Friend Geändert As Action
        Friend Aufgenommen As Action(Of T)

        Public Sub AddRange(elemente As IEnumerable(Of T))
            For Each e In elemente
                Add(e)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Aufgenommen?.Invoke(item)
            Geändert?.Invoke()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Geändert?.Invoke()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Geändert?.Invoke()
        End Sub
    End Class

    Friend Module Farben
        Friend Const Einzeilig As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix

        ''' <summary>a with the given share of b mixed in.</summary>
        Friend Function Mischen(a As Color, b As Color, anteil As Double) As Color
            Return Color.FromArgb(CInt(a.R + (CInt(b.R) - a.R) * anteil), CInt(a.G + (CInt(b.G) - a.G) * anteil), CInt(a.B + (CInt(b.B) - a.B) * anteil))
        End Function

        ''' <summary>Black or white, whichever reads better on the given background.</summary>
        Friend Function Kontrast(hintergrund As Color) As Color
            Return If(hintergrund.R * 0.299 + hintergrund.G * 0.587 + hintergrund.B * 0.114 > 140, Color.Black, Color.White)
        End Function
    End Module

End Namespace

Namespace DevExpress.Skins

    ''' <summary>A named colour set.</summary>
    Public Class SkinContainer
        Friend ReadOnly Hintergrund, Schrift, Eingabe, Knopf As Color

        Friend Sub New(name As String, hintergrund As Color, schrift As Color, eingabe As Color, knopf As Color)
            SkinName = name
            Me.Hintergrund = hintergrund
            Me.Schrift = schrift
            Me.Eingabe = eingabe
            Me.Knopf = knopf
        End Sub

        Public ReadOnly Property SkinName As String
    End Class

    Public Class SkinManager
        Public Shared ReadOnly Property [Default] As New SkinManager()

        Public ReadOnly Property Skins As New ReadOnlyCollection(Of SkinContainer)({
            New SkinContainer("DevExpress Style", Color.FromArgb(240, 240, 240), Color.FromArgb(32, 32, 32), Color.White, Color.FromArgb(225, 225, 225)),
            New SkinContainer("Office 2016 Colorful", Color.FromArgb(250, 250, 250), Color.FromArgb(68, 68, 68), Color.White, Color.FromArgb(214, 226, 244)),
            New SkinContainer("Blue", Color.FromArgb(214, 227, 242), Color.FromArgb(21, 66, 139), Color.White, Color.FromArgb(187, 208, 235)),
            New SkinContainer("Dark", Color.FromArgb(45, 45, 48), Color.FromArgb(241, 241, 241), Color.FromArgb(30, 30, 30), Color.FromArgb(63, 63, 70))})

        Friend Function Finden(name As String) As SkinContainer
            Return Skins.FirstOrDefault(Function(s) String.Equals(s.SkinName, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

End Namespace

Namespace DevExpress.LookAndFeel

    ''' <summary>The skin in use; SetSkinStyle lays a skin over all open forms, XtraForms take it when they load.</summary>
    Public Class UserLookAndFeel
        Private _skin As Skins.SkinContainer = Skins.SkinManager.Default.Skins(0)

        Public Shared ReadOnly Property [Default] As New UserLookAndFeel()

        Public ReadOnly Property SkinName As String
            Get
                Return _skin.SkinName
            End Get
        End Property

        ''' <summary>Switches to the named skin (unknown names are ignored) and recolours every open form.</summary>
        Public Sub SetSkinStyle(name As String)
            Dim skin = Skins.SkinManager.Default.Finden(name)
            If skin Is Nothing Then Return
            _skin = skin
            For Each f In Application.OpenForms.Cast(Of Form)().ToArray()
                Anwenden(f)
            Next
        End Sub

        ''' <summary>Colours a control and everything in it. Containers get the background and text colour (their children
        ''' inherit them), input fields the input colour unless their editor has its own back colour, buttons the button colour.</summary>
        Friend Sub Anwenden(c As Control)
            Dim s = _skin
            If TypeOf c Is Form OrElse TypeOf c Is TabPage Then
                c.BackColor = s.Hintergrund
                c.ForeColor = s.Schrift
            ElseIf TypeOf c Is TextBoxBase OrElse TypeOf c Is ListBox OrElse TypeOf c Is ComboBox OrElse TypeOf c Is DateTimePicker Then
                Dim eigen = Color.Empty
                If TypeOf c.Parent Is XtraEditors.BaseEdit Then eigen = DirectCast(c.Parent, XtraEditors.BaseEdit).Properties.Appearance.Hintergrund
                If TypeOf c.Parent Is XtraEditors.CheckedListBoxControl Then eigen = DirectCast(c.Parent, XtraEditors.CheckedListBoxControl).Appearance.Hintergrund
                c.BackColor = If(eigen.IsEmpty, s.Eingabe, eigen)
                c.ForeColor = If(eigen.IsEmpty, s.Schrift, Utils.Kontrast(eigen))
            ElseIf TypeOf c Is DataGridView Then
                Dim g = DirectCast(c, DataGridView)
                g.EnableHeadersVisualStyles = False
                g.BackgroundColor = s.Hintergrund
                g.DefaultCellStyle.BackColor = s.Eingabe
                g.DefaultCellStyle.ForeColor = s.Schrift
                g.ColumnHeadersDefaultCellStyle.BackColor = s.Knopf
                g.ColumnHeadersDefaultCellStyle.ForeColor = s.Schrift
                g.GridColor = Utils.Mischen(s.Eingabe, s.Schrift, 0.2)
            ElseIf TypeOf c Is Button Then
                DirectCast(c, Button).UseVisualStyleBackColor = False
                c.BackColor = s.Knopf
                c.ForeColor = s.Schrift
            End If
            For Each k As Control In c.Controls
                Anwenden(k)
            Next
            c.Invalidate()
        End Sub
    End Class

End Namespace
