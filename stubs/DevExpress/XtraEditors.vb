' Stand-in for the DevExpress WinForms editors (XtraEditors and their Properties): own code on top of WinForms, written
' from the calls in src/frmMain*.vb; only the members the program uses. Each editor wraps one WinForms editor and keeps
' its value in EditValue, which the typed properties (Text, DateTime, Time, Checked, SelectedIndex) read and write.
' Properties take effect at EndInit (the designer's Begin/EndInit pair), ReadOnly also at once.

Namespace DevExpress.XtraEditors.Controls

    Public Enum ButtonPredefines
        Combo
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
    End Enum

    ''' <summary>A button of an editor (Combo: the drop-down button the wrapped WinForms editors have anyway).</summary>
    Public Class EditorButton
        Friend ReadOnly Art As ButtonPredefines

        Public Sub New(kind As ButtonPredefines)
            Art = kind
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public Class RepositoryItem
        Implements ISupportInitialize
        Private _nurLesen As Boolean
        Friend Geändert As Action

        Public ReadOnly Property Appearance As New Utils.AppearanceObject()

        Public Property [ReadOnly] As Boolean
            Get
                Return _nurLesen
            End Get
            Set(value As Boolean)
                _nurLesen = value
                Geändert?.Invoke()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Geändert?.Invoke()
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Public Property MaxLength As Integer
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        ''' <summary>
        ''' Nothing reads this collection here, so adding or removing buttons changes nothing on
        ''' screen. In DevExpress, a ButtonEdit draws the buttons listed in Properties.Buttons.
        ''' </summary>
        Public ReadOnly Property Buttons As New Utils.Sammlung(Of Controls.EditorButton)
        Public Property TextEditStyle As Controls.TextEditStyles
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Public ReadOnly Property Items As New Utils.Sammlung(Of Object)
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemButtonEdit
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemButtonEdit
        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit()
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Public Property Caption As String = ""
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Public Enum ImageLocation
        [Default]
        MiddleLeft
    End Enum

    Public Enum ImageAlignToText
        None
        TopCenter
    End Enum

    ''' <summary>Base of the editors: a control around one WinForms editor (Editor) that holds the value (EditValue).</summary>
    Public MustInherit Class BaseEdit
        Inherits Control
        Private _wert As Object, _schiebt As Boolean
        Friend ReadOnly Editor As Control

        Public Event EditValueChanged As EventHandler

        Protected Sub New(editor As Control, eigenschaften As Repository.RepositoryItem)
            Me.Editor = editor
            Properties = eigenschaften
            eigenschaften.Geändert = AddressOf Anwenden
            SetStyle(ControlStyles.Selectable, False)
            editor.Dock = DockStyle.Fill
            Controls.Add(editor)
            AddHandler editor.TextChanged, Sub(s, e) OnTextChanged(e)
            AddHandler editor.KeyDown, Sub(s, e) OnKeyDown(e)
            Size = New Size(100, 20)
        End Sub

        Public ReadOnly Property Properties As Repository.RepositoryItem

        ''' <summary>
        ''' Here this only stores the value and has no effect on the editor's look. In DevExpress, a
        ''' StyleController assigned here supplies the editor's appearance settings.
        ''' </summary>
        Public Property StyleController As Object

        Public Property EditValue As Object
            Get
                Return _wert
            End Get
            Set(value As Object)
                value = Normalisieren(value)
                If Object.Equals(value, _wert) Then Return
                _wert = value
                _schiebt = True
                Try
                    Anzeigen()
                Finally
                    _schiebt = False
                End Try
                OnEditValueChanged(EventArgs.Empty)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return If(Editor Is Nothing, MyBase.Text, Editor.Text)
            End Get
            Set(value As String)
                If Editor Is Nothing Then MyBase.Text = value Else EditValue = value
            End Set
        End Property

        Protected Overridable Function Normalisieren(wert As Object) As Object
            Return If(TypeOf wert Is DBNull, Nothing, wert)
        End Function

        Protected MustOverride Sub Anzeigen()

        ''' <summary>Takes a value the user entered in the editor.</summary>
        Protected Sub Übernehmen(wert As Object)
            If _schiebt Then Return
            wert = Normalisieren(wert)
            If Object.Equals(wert, _wert) Then Return
            _wert = wert
            OnEditValueChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnEditValueChanged(e As EventArgs)
            RaiseEvent EditValueChanged(Me, e)
        End Sub

        Friend Overridable Sub Anwenden()
            If Properties.Appearance.Options.UseBackColor Then Editor.BackColor = Properties.Appearance.BackColor
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Editor.Focus()
        End Sub
    End Class

    Public Class TextEdit
        Inherits BaseEdit

        Public Sub New()
            Me.New(New TextBox(), New Repository.RepositoryItemTextEdit())
        End Sub

        Protected Sub New(editor As Control, eigenschaften As Repository.RepositoryItemTextEdit)
            MyBase.New(editor, eigenschaften)
            If TypeOf editor Is TextBox Then AddHandler editor.TextChanged, Sub() Übernehmen(editor.Text)
        End Sub

        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemTextEdit
            Get
                Return DirectCast(MyBase.Properties, Repository.RepositoryItemTextEdit)
            End Get
        End Property

        Protected Overrides Sub Anzeigen()
            Editor.Text = Convert.ToString(EditValue)
        End Sub

        Friend Overrides Sub Anwenden()
            MyBase.Anwenden()
            Dim box = TryCast(Editor, TextBox)
            If box Is Nothing Then
                Editor.Enabled = Not Properties.ReadOnly
            Else
                box.ReadOnly = Properties.ReadOnly
                ' A MaxLength of 0 or less becomes the TextBox limit of 32767 characters here.
                ' DevExpress treats 0 as no length limit.
                box.MaxLength = If(Properties.MaxLength > 0, Properties.MaxLength, 32767)
            End If
        End Sub
    End Class

    Public Class MemoEdit
        Inherits TextEdit

        Public Sub New()
            MyBase.New(New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .AcceptsReturn = True}, New Repository.RepositoryItemTextEdit())
        End Sub
    End Class

    ''' <summary>Drop-down list of Properties.Items; EditValue is the chosen item (or, with a text editor, the typed text).</summary>
    Public Class ComboBoxEdit
        Inherits TextEdit
        Private _baut As Boolean

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            MyBase.New(New ComboBox(), New Repository.RepositoryItemComboBox())
            Properties.Items.Geändert = AddressOf ListeNeu
            AddHandler Box.SelectedIndexChanged, AddressOf BoxGewählt
            AddHandler Box.TextChanged, Sub()
                                            If Not _baut AndAlso Box.SelectedIndex < 0 Then Übernehmen(If(Box.Text = "", Nothing, Box.Text))
                                        End Sub
        End Sub

        Private ReadOnly Property Box As ComboBox
            Get
                Return DirectCast(Editor, ComboBox)
            End Get
        End Property

        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemComboBox
            Get
                Return DirectCast(MyBase.Properties, Repository.RepositoryItemComboBox)
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return Box.SelectedIndex
            End Get
            Set(value As Integer)
                EditValue = If(value >= 0 AndAlso value < Properties.Items.Count, Properties.Items(value), Nothing)
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return Box.SelectedItem
            End Get
            Set(value As Object)
                EditValue = value
            End Set
        End Property

        Protected Overrides Sub Anzeigen()
            Dim i = Properties.Items.IndexOf(EditValue)
            Box.SelectedIndex = i
            If i < 0 AndAlso Box.DropDownStyle = ComboBoxStyle.DropDown Then Box.Text = Convert.ToString(EditValue)
        End Sub

        Private Sub BoxGewählt(sender As Object, e As EventArgs)
            If _baut Then Return
            If Box.SelectedIndex >= 0 Then Übernehmen(Properties.Items(Box.SelectedIndex))
            RaiseEvent SelectedIndexChanged(Me, e)
        End Sub

        Private Sub ListeNeu()
            _baut = True
            Try
                Dim stil = If(Properties.TextEditStyle = Global.DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
                If Box.DropDownStyle <> stil Then Box.DropDownStyle = stil
                Box.Items.Clear()
                Box.Items.AddRange(Properties.Items.Select(Function(x) If(x, "")).ToArray())
                Anzeigen()
            Finally
                _baut = False
            End Try
        End Sub

        Friend Overrides Sub Anwenden()
            MyBase.Anwenden()
            If Box IsNot Nothing Then ListeNeu()
        End Sub
    End Class

    ''' <summary>Text field for a date or a time in the given format; empty means no value. Whatever is typed is taken as
    ''' soon as it reads as a date or time; on leaving, the field shows the taken value in its format again.</summary>
    Friend Class DatumsFeld
        Inherits MaskedTextBox
        Private ReadOnly _formate As String()
        Private _wert As Object, _tippt As Boolean

        Friend Event Gewählt As Action(Of Object) ' the user entered a date (Nothing: emptied the field)

        Friend Sub New(format As String, nurZeit As Boolean)
            _formate = If(nurZeit, {format, "H:mm", "HHmm", "%H"}, {format, "d.M.yyyy", "d.M.yy", "yyyy-MM-dd"})
        End Sub

        Friend Sub Zeigen(wert As Object)
            _wert = wert
            If _tippt Then Return
            _tippt = True
            Text = If(wert Is Nothing, "", CDate(wert).ToString(_formate(0)))
            _tippt = False
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If _tippt Then Return
            Dim datum As Date
            _tippt = True
            Try
                If Text.Trim() = "" Then
                    _wert = Nothing
                ElseIf Date.TryParseExact(Text.Trim(), _formate, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, datum) Then
                    _wert = datum
                Else
                    Return
                End If
                RaiseEvent Gewählt(_wert)
            Finally
                _tippt = False
            End Try
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.OnLeave(e)
            Zeigen(_wert)
        End Sub

        Friend Shared Function AlsDatum(wert As Object) As Object
            If wert Is Nothing OrElse TypeOf wert Is DBNull OrElse (TypeOf wert Is String AndAlso CStr(wert).Trim() = "") Then Return Nothing
            Return Convert.ToDateTime(wert)
        End Function
    End Class

    ''' <summary>Base of DateEdit and TimeEdit: a DatumsFeld; EditValue is a Date or Nothing (empty).</summary>
    Public MustInherit Class DatumsEdit
        Inherits TextEdit

        Friend Sub New(format As String, nurZeit As Boolean, eigenschaften As Repository.RepositoryItemButtonEdit)
            MyBase.New(New DatumsFeld(format, nurZeit), eigenschaften)
        End Sub

        Friend ReadOnly Property Feld As DatumsFeld
            Get
                Return DirectCast(Editor, DatumsFeld)
            End Get
        End Property

        ''' <summary>EditValue as a Date, Date.MinValue when empty (DateEdit.DateTime, TimeEdit.Time).</summary>
        Protected Property Datum As Date
            Get
                Return If(EditValue Is Nothing, Date.MinValue, CDate(EditValue))
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property

        Protected Overrides Function Normalisieren(wert As Object) As Object
            Return DatumsFeld.AlsDatum(wert)
        End Function
    End Class

    ''' <summary>Date editor; EditValue is a Date or Nothing (empty).</summary>
    Public Class DateEdit
        Inherits DatumsEdit

        Public Sub New()
            MyBase.New(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern, False, New Repository.RepositoryItemDateEdit())
            AddHandler Feld.Gewählt, AddressOf Übernehmen
            Anzeigen()
        End Sub

        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemDateEdit
            Get
                Return DirectCast(MyBase.Properties, Repository.RepositoryItemDateEdit)
            End Get
        End Property

        Public Property DateTime As Date
            Get
                Return Datum
            End Get
            Set(value As Date)
                Datum = value
            End Set
        End Property

        Protected Overrides Sub Anzeigen()
            Feld.Zeigen(EditValue)
        End Sub
    End Class

    ''' <summary>Time editor (HH:mm); EditValue is a Date whose time of day is shown, the date part is kept.</summary>
    Public Class TimeEdit
        Inherits DatumsEdit

        Public Sub New()
            MyBase.New("HH:mm", True, New Repository.RepositoryItemTimeEdit())
            AddHandler Feld.Gewählt, Sub(w) Übernehmen(If(w Is Nothing, Nothing, CObj(If(EditValue Is Nothing, Date.Today, CDate(EditValue).Date) + CDate(w).TimeOfDay)))
            Anzeigen()
        End Sub

        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemTimeEdit
            Get
                Return DirectCast(MyBase.Properties, Repository.RepositoryItemTimeEdit)
            End Get
        End Property

        Public Property Time As Date
            Get
                Return Datum
            End Get
            Set(value As Date)
                Datum = value
            End Set
        End Property

        Protected Overrides Sub Anzeigen()
            Feld.Zeigen(If(EditValue Is Nothing, Nothing, CObj(Date.Today + CDate(EditValue).TimeOfDay)))
        End Sub
    End Class

    ''' <summary>Check box; EditValue is the Boolean state, Properties.Caption its text.</summary>
    Public Class CheckEdit
        Inherits BaseEdit

        Public Event CheckedChanged As EventHandler

        Public Sub New()
            MyBase.New(New CheckBox(), New Repository.RepositoryItemCheckEdit())
            AddHandler Box.CheckedChanged, Sub() Übernehmen(Box.Checked)
            Size = New Size(75, 19)
            EditValue = False
        End Sub

        Private ReadOnly Property Box As CheckBox
            Get
                Return DirectCast(Editor, CheckBox)
            End Get
        End Property

        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemCheckEdit
            Get
                Return DirectCast(MyBase.Properties, Repository.RepositoryItemCheckEdit)
            End Get
        End Property

        Public Property Checked As Boolean
            Get
                Return CBool(EditValue)
            End Get
            Set(value As Boolean)
                EditValue = value
            End Set
        End Property

        Protected Overrides Function Normalisieren(wert As Object) As Object
            Return Convert.ToBoolean(If(MyBase.Normalisieren(wert), False))
        End Function

        Protected Overrides Sub Anzeigen()
            Box.Checked = CBool(EditValue)
        End Sub

        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            MyBase.OnEditValueChanged(e)
            RaiseEvent CheckedChanged(Me, e)
        End Sub

        Friend Overrides Sub Anwenden()
            MyBase.Anwenden()
            Box.Text = Properties.Caption
            Box.AutoCheck = Not Properties.ReadOnly
        End Sub
    End Class

    Public Class CheckedListBoxItem
        Friend Liste As CheckedListBoxControl, Zustand As CheckState

        Public Sub New(value As Object, description As String)
            Me.Value = value
            Me.Description = description
        End Sub

        Public Property Value As Object
        Public Property Description As String

        Public Property CheckState As CheckState
            Get
                Return Zustand
            End Get
            Set(value As CheckState)
                Zustand = value
                Liste?.ZustandZeigen(Me)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return If(Description, Convert.ToString(Value))
        End Function
    End Class

    Public Class CheckedListBoxItemCollection
        Inherits Utils.Sammlung(Of CheckedListBoxItem)

        Public Overloads Function Add(value As Object, description As String) As Integer
            Add(New CheckedListBoxItem(value, description))
            Return Count - 1
        End Function
    End Class

    Public Class CheckedListBoxControl
        Inherits Control
        Implements ISupportInitialize
        Private ReadOnly _liste As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True, .IntegralHeight = False}
        Private _baut As Boolean

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            Controls.Add(_liste)
            Items.Aufgenommen = Sub(i) i.Liste = Me
            Items.Geändert = AddressOf ListeNeu
            AddHandler _liste.ItemCheck, Sub(s, e)
                                             If Not _baut Then DirectCast(_liste.Items(e.Index), CheckedListBoxItem).Zustand = e.NewValue
                                         End Sub
        End Sub

        Public ReadOnly Property Items As New CheckedListBoxItemCollection()
        Public ReadOnly Property Appearance As New Utils.AppearanceObject()
        Public Property StyleController As Object

        Public ReadOnly Property CheckedItems As List(Of CheckedListBoxItem)
            Get
                Return Items.Where(Function(i) i.CheckState = CheckState.Checked).ToList()
            End Get
        End Property

        Public Sub UnCheckAll()
            For Each i In Items
                i.CheckState = CheckState.Unchecked
            Next
        End Sub

        Public Sub SetItemChecked(index As Integer, value As Boolean)
            Items(index).CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
        End Sub

        Friend Sub ZustandZeigen(i As CheckedListBoxItem)
            Dim nr = _liste.Items.IndexOf(i)
            If nr < 0 Then Return
            _baut = True
            _liste.SetItemCheckState(nr, i.CheckState)
            _baut = False
        End Sub

        Private Sub ListeNeu()
            _baut = True
            _liste.Items.Clear()
            For Each i In Items
                _liste.Items.Add(i, i.CheckState)
            Next
            _baut = False
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _liste.BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _liste.EndUpdate()
            If Appearance.Options.UseBackColor Then _liste.BackColor = Appearance.BackColor
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label

        Public Sub New()
            AutoSize = True
        End Sub

        Public Property StyleController As Object
    End Class

    Public Class SimpleButton
        Inherits Button

        Public Sub New()
            ImageOptions = New SimpleButtonImageOptions(Me)
        End Sub

        Public ReadOnly Property ImageOptions As SimpleButtonImageOptions
        Public Property StyleController As Object

        ''' <summary>Raises Click while the button is enabled, even when it is not on screen (e.g. on a hidden tab page).</summary>
        Public Shadows Sub PerformClick()
            If Enabled Then OnClick(EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The button's image: left of the text, or above it with ImageToTextAlignment TopCenter.</summary>
    Public Class SimpleButtonImageOptions
        Private ReadOnly _knopf As SimpleButton
        Private _ausrichtung As ImageAlignToText

        Friend Sub New(knopf As SimpleButton)
            _knopf = knopf
        End Sub

        ''' <summary>
        ''' This stores the value, but Anwenden never reads it, so it does not move the image. In
        ''' DevExpress, ImageOptions.Location decides where the image is drawn on the button.
        ''' </summary>
        Public Property Location As ImageLocation

        Public Property Image As Image
            Get
                Return _knopf.Image
            End Get
            Set(value As Image)
                _knopf.Image = value
                Anwenden()
            End Set
        End Property

        Public Property ImageToTextAlignment As ImageAlignToText
            Get
                Return _ausrichtung
            End Get
            Set(value As ImageAlignToText)
                _ausrichtung = value
                Anwenden()
            End Set
        End Property

        Private Sub Anwenden()
            Dim oben = _ausrichtung = ImageAlignToText.TopCenter
            _knopf.TextImageRelation = If(_knopf.Image Is Nothing, TextImageRelation.Overlay, If(oben, TextImageRelation.ImageAboveText, TextImageRelation.ImageBeforeText))
            _knopf.ImageAlign = If(oben, ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft)
        End Sub
    End Class

End Namespace
