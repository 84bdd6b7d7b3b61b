' Stand-in for the DevExpress scheduler controls: own code on top of WinForms, written from the calls in src/frmMain*.vb; only the members the program uses.

Namespace DevExpress.XtraScheduler

    Public Enum SchedulerViewType
        Day
        Week
        Month
        WorkWeek
        FullWeek
    End Enum

    Public Enum UsedAppointmentType
        None
        All
    End Enum

    Public Enum AllowDisplayAppointmentForm
        Auto
        Never
    End Enum

    Public Enum AllowDisplayAppointmentDependencyForm
        Auto
        Never
    End Enum

    ' A span of time; End is exclusive.
    Public Class TimeInterval
        Public Sub New(start As Date, [end] As Date)
            Me.Start = start : Me.End = [end]
        End Sub
        Public ReadOnly Property Start As Date
        Public ReadOnly Property [End] As Date
        Public ReadOnly Property Duration As TimeSpan
            Get
                Return [End] - Start
            End Get
        End Property
    End Class

    ' Values of an appointment's custom fields by mapping name (Nothing for unknown names and empty cells).
    Public Class CustomFieldCollection
        Friend ReadOnly Werte As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Dim v As Object = Nothing
                Werte.TryGetValue(name, v)
                Return v
            End Get
        End Property
    End Class

    Public Class Appointment
        Public Property Start As Date
        Public Property [End] As Date
        Public Property Subject As String
        Public Property Description As String
        Public ReadOnly Property CustomFields As New CustomFieldCollection()
        Public ReadOnly Property Duration As TimeSpan
            Get
                Return [End] - Start
            End Get
        End Property
        Friend Schlüssel As String ' all mapped values: finds the appointment again after a reload
    End Class

    Public Class AppointmentBaseCollection
        Inherits Collection(Of Appointment)
    End Class

    ' Column names of the data source; changing one rebuilds the appointments.
    Public Class AppointmentMappingInfo
        Friend Owner As AppointmentStorage
        Private _start, _ende, _betreff, _text As String
        Private Sub Setze(ByRef feld As String, wert As String)
            feld = wert : If Owner IsNot Nothing Then Owner.Aufbauen()
        End Sub
        Public Property Start As String
            Get
                Return _start
            End Get
            Set(value As String)
                Setze(_start, value)
            End Set
        End Property
        Public Property [End] As String
            Get
                Return _ende
            End Get
            Set(value As String)
                Setze(_ende, value)
            End Set
        End Property
        Public Property Subject As String
            Get
                Return _betreff
            End Get
            Set(value As String)
                Setze(_betreff, value)
            End Set
        End Property
        Public Property Description As String
            Get
                Return _text
            End Get
            Set(value As String)
                Setze(_text, value)
            End Set
        End Property
    End Class

    Public Class AppointmentCustomFieldMapping
        Friend Owner As AppointmentStorage
        Private _name, _member As String
        Public Sub New(name As String, member As String)
            _name = name : _member = member
        End Sub
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value : If Owner IsNot Nothing Then Owner.Aufbauen()
            End Set
        End Property
        ' Column whose value the custom field gets.
        Public Property Member As String
            Get
                Return _member
            End Get
            Set(value As String)
                _member = value : If Owner IsNot Nothing Then Owner.Aufbauen()
            End Set
        End Property
    End Class

    Public Class AppointmentCustomFieldMappingCollection
        Inherits ObservableCollection(Of AppointmentCustomFieldMapping)
        Private ReadOnly _owner As AppointmentStorage
        Friend Sub New(owner As AppointmentStorage)
            _owner = owner
        End Sub
        Protected Overrides Sub OnCollectionChanged(e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            For Each m In Me : m.Owner = _owner : Next
            MyBase.OnCollectionChanged(e) : _owner.Aufbauen()
        End Sub
    End Class

    ' Builds Items from the rows of DataSource through the mappings, anew whenever either is set.
    Public Class AppointmentStorage
        Private _quelle As Object
        Friend Event Geändert As EventHandler

        Friend Sub New()
            Mappings = New AppointmentMappingInfo() With {.Owner = Me}
            CustomFieldMappings = New AppointmentCustomFieldMappingCollection(Me)
        End Sub

        Public ReadOnly Property Mappings As AppointmentMappingInfo
        Public ReadOnly Property CustomFieldMappings As AppointmentCustomFieldMappingCollection
        Public ReadOnly Property Items As New AppointmentBaseCollection()

        ' A DataTable or Nothing.
        Public Property DataSource As Object
            Get
                Return _quelle
            End Get
            Set(value As Object)
                ' Only a DataTable is read, and its DataMember-less rows are used directly; any
                ' other source, such as a BindingSource or a list of objects, leaves Items empty
                ' here, whereas DevExpress also binds those.
                _quelle = value : Aufbauen()
            End Set
        End Property

        Friend Sub Aufbauen()
            Items.Clear()
            Dim t = TryCast(_quelle, DataTable)
            If t IsNot Nothing AndAlso CustomFieldMappings IsNot Nothing Then
                For Each r As DataRow In t.Rows
                    If r.RowState = DataRowState.Deleted Then Continue For
                    Dim s = Wert(r, Mappings.Start), e = Wert(r, Mappings.End)
                    If s Is Nothing OrElse Not IsDate(s) Then Continue For
                    Dim a As New Appointment() With {.Start = CDate(s), .Subject = Convert.ToString(Wert(r, Mappings.Subject)),
                        .Description = Convert.ToString(Wert(r, Mappings.Description))}
                    a.End = If(e IsNot Nothing AndAlso IsDate(e) AndAlso CDate(e) > a.Start, CDate(e), a.Start)
                    Dim k As New StringBuilder(a.Start.Ticks & "|" & a.End.Ticks & "|" & a.Subject & "|" & a.Description)
                    For Each m In CustomFieldMappings
                        Dim v = Wert(r, m.Member)
                        a.CustomFields.Werte(If(m.Name, "")) = v : k.Append("|").Append(v)
                    Next
                    a.Schlüssel = k.ToString() : Items.Add(a)
                Next
            End If
            RaiseEvent Geändert(Me, EventArgs.Empty)
        End Sub

        Private Shared Function Wert(r As DataRow, spalte As String) As Object
            If String.IsNullOrEmpty(spalte) OrElse Not r.Table.Columns.Contains(spalte) OrElse IsDBNull(r(spalte)) Then Return Nothing
            Return r(spalte)
        End Function
    End Class

    Public Class SchedulerStorage
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public ReadOnly Property Appointments As New AppointmentStorage()
        ''' <summary>
        ''' Both bodies are empty, so a change made between BeginInit and EndInit, such as setting
        ''' DataSource or a mapping, rebuilds the appointments at once; DevExpress defers that work
        ''' until EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class TimeRuler
    End Class

    ' Settings only: this scheduler never edits appointments itself.
    Public Class SchedulerOptionsCustomization
        Public Property AllowAppointmentCopy As UsedAppointmentType
        Public Property AllowAppointmentCreate As UsedAppointmentType
        Public Property AllowAppointmentDelete As UsedAppointmentType
        Public Property AllowAppointmentDrag As UsedAppointmentType
        Public Property AllowAppointmentDragBetweenResources As UsedAppointmentType
        Public Property AllowAppointmentEdit As UsedAppointmentType
        Public Property AllowAppointmentMultiSelect As Boolean
        Public Property AllowAppointmentResize As UsedAppointmentType
        Public Property AllowDisplayAppointmentDependencyForm As AllowDisplayAppointmentDependencyForm
        Public Property AllowDisplayAppointmentForm As AllowDisplayAppointmentForm
        Public Property AllowInplaceEditor As UsedAppointmentType
    End Class

    Public MustInherit Class SchedulerViewBase
        ' A disabled view cannot be made the active one.
        Public Property Enabled As Boolean = True
    End Class

    Public MustInherit Class TimeViewBase
        Inherits SchedulerViewBase
        ' One ruler column is drawn per entry (at least one).
        Public ReadOnly Property TimeRulers As New List(Of TimeRuler)
    End Class

    Public Class DayView
        Inherits TimeViewBase
        Private ReadOnly _owner As SchedulerControl
        Private _skala As TimeSpan = TimeSpan.FromMinutes(30)
        Friend Sub New(owner As SchedulerControl)
            _owner = owner
        End Sub
        ' Length of one time cell, used by all time views.
        Public Property TimeScale As TimeSpan
            Get
                Return _skala
            End Get
            Set(value As TimeSpan)
                If value >= TimeSpan.FromMinutes(1) AndAlso value <= TimeSpan.FromHours(24) Then _skala = value : _owner.Rollbalken()
            End Set
        End Property
    End Class

    Public Class WorkWeekView
        Inherits TimeViewBase
    End Class

    Public Class FullWeekView
        Inherits TimeViewBase
        Friend Sub New()
            Enabled = False
        End Sub
    End Class

    Public Class WeekView
        Inherits SchedulerViewBase
    End Class

    Public Class MonthView
        Inherits SchedulerViewBase
    End Class

    Public Class SchedulerViewRepository
        Friend Sub New(o As SchedulerControl)
            DayView = New DayView(o)
        End Sub
        Public ReadOnly Property DayView As DayView
        Public ReadOnly Property WorkWeekView As New WorkWeekView()
        Public ReadOnly Property FullWeekView As New FullWeekView()
        Public ReadOnly Property WeekView As New WeekView()
        Public ReadOnly Property MonthView As New MonthView()
    End Class

    Public Class AppointmentAppearance
        Public Property BackColor As Color
    End Class

    Public Class AppointmentViewInfo
        Friend Sub New(a As Appointment, farbe As Color)
            Appointment = a : Appearance.BackColor = farbe
        End Sub
        Public ReadOnly Property Appointment As Appointment
        Public ReadOnly Property Appearance As New AppointmentAppearance()
    End Class

    Public Class AppointmentViewInfoCustomizingEventArgs
        Inherits EventArgs
        Public Sub New(viewInfo As AppointmentViewInfo)
            Me.ViewInfo = viewInfo
        End Sub
        Public ReadOnly Property ViewInfo As AppointmentViewInfo
    End Class

    ' Shows the appointments of DataStorage in a day, week or month view; the user selects one or a time span.
    Public Class SchedulerControl
        Inherits Control
        Implements ISupportInitialize

        Private _storage As SchedulerStorage, _typ As SchedulerViewType = SchedulerViewType.Day
        Friend Datum As Date = Date.Today ' the day the views are built around (the navigator shows it)
        Private _auswahl, _anker As TimeInterval
        Private _ersteZeile As Integer, _rollt As Boolean
        Private _oben As TimeSpan = TimeSpan.FromHours(7) ' wished top of the time views, kept across scale changes
        Private ReadOnly _sb As New VScrollBar() With {.Dock = DockStyle.Right, .Minimum = 0, .SmallChange = 1}
        Private ReadOnly _treffer As New List(Of KeyValuePair(Of RectangleF, Appointment))
        Private Const LinealBreite As Integer = 56
        Private Shared ReadOnly TerminFarbe As Color = Color.FromArgb(214, 228, 247), AuswahlFarbe As Color = Color.FromArgb(255, 226, 150)

        Public Event SelectionChanged As EventHandler
        Public Event AppointmentViewInfoCustomizing(sender As Object, e As AppointmentViewInfoCustomizingEventArgs)
        Friend Event DatumGeändert As EventHandler ' for a linked DateNavigator
        Friend Event DatenGeändert As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = Color.White
            Views = New SchedulerViewRepository(Me)
            _auswahl = New TimeInterval(Datum, Datum + Skala)
            Controls.Add(_sb)
            AddHandler _sb.ValueChanged, Sub()
                                             If Not _rollt Then Rollbalken(_sb.Value)
                                         End Sub
            Rollbalken()
        End Sub

        Public ReadOnly Property Views As SchedulerViewRepository
        Public ReadOnly Property OptionsCustomization As New SchedulerOptionsCustomization()
        Public ReadOnly Property SelectedAppointments As New AppointmentBaseCollection()

        Public Property DataStorage As SchedulerStorage
            Get
                Return _storage
            End Get
            Set(value As SchedulerStorage)
                If _storage IsNot Nothing Then RemoveHandler _storage.Appointments.Geändert, AddressOf StorageGeändert
                _storage = value
                If _storage IsNot Nothing Then AddHandler _storage.Appointments.Geändert, AddressOf StorageGeändert
                StorageGeändert(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ActiveViewType As SchedulerViewType
            Get
                Return _typ
            End Get
            Set(value As SchedulerViewType)
                If Ansicht(value).Enabled Then _typ = value : Rollbalken()
            End Set
        End Property

        ' First day shown by the active view; setting it is GoToDate.
        Public Property Start As Date
            Get
                Return ErsterTag()
            End Get
            Set(value As Date)
                GoToDate(value)
            End Set
        End Property

        Public ReadOnly Property SelectedInterval As TimeInterval
            Get
                Return _auswahl
            End Get
        End Property

        ' Shows the day d; the selected interval moves to that day keeping its time of day.
        Public Sub GoToDate(d As Date)
            Dim alt = Datum, s = _auswahl.Start.TimeOfDay
            Datum = d.Date : Invalidate()
            Auswählen(Nothing, New TimeInterval(Datum + s, Datum + s + _auswahl.Duration), False)
            If alt <> Datum Then RaiseEvent DatumGeändert(Me, EventArgs.Empty)
        End Sub

        Public Sub SelectAppointment(apt As Appointment)
            Auswählen(apt, Nothing, True, True)
        End Sub

        ' ---- selection ----
        Private Sub Auswählen(a As Appointment, iv As TimeInterval, termineSetzen As Boolean, Optional geändert As Boolean = False)
            If termineSetzen AndAlso (SelectedAppointments.Count <> If(a Is Nothing, 0, 1) OrElse (a IsNot Nothing AndAlso SelectedAppointments(0) IsNot a)) Then
                SelectedAppointments.Clear() : If a IsNot Nothing Then SelectedAppointments.Add(a)
                geändert = True
            End If
            If iv IsNot Nothing AndAlso (iv.Start <> _auswahl.Start OrElse iv.End <> _auswahl.End) Then _auswahl = iv : geändert = True
            If geändert Then Invalidate() : RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        ' After a reload the selected appointments are looked up among the new ones.
        Private Sub StorageGeändert(sender As Object, e As EventArgs)
            Dim neu As New List(Of Appointment)
            For Each s In SelectedAppointments
                For Each a In If(_storage IsNot Nothing, _storage.Appointments.Items, New AppointmentBaseCollection())
                    If a.Schlüssel = s.Schlüssel AndAlso Not neu.Contains(a) Then neu.Add(a) : Exit For
                Next
            Next
            Dim weniger = neu.Count <> SelectedAppointments.Count
            SelectedAppointments.Clear()
            For Each a In neu : SelectedAppointments.Add(a) : Next
            If weniger Then RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            RaiseEvent DatenGeändert(Me, EventArgs.Empty)
            Invalidate()
        End Sub

        ' ---- geometry ----
        Private Function Ansicht(t As SchedulerViewType) As SchedulerViewBase
            Return New SchedulerViewBase() {Views.DayView, Views.WeekView, Views.MonthView, Views.WorkWeekView, Views.FullWeekView}(t)
        End Function

        Private Function IstZeitAnsicht() As Boolean
            Return TypeOf Ansicht(_typ) Is TimeViewBase
        End Function

        Private Shared Function Montag(d As Date) As Date
            Return d.Date.AddDays(-((CInt(d.DayOfWeek) + 6) Mod 7))
        End Function

        Private Function ErsterTag() As Date
            Return If(_typ = SchedulerViewType.Day, Datum, Montag(If(_typ = SchedulerViewType.Month, Datum.AddDays(1 - Datum.Day), Datum)))
        End Function

        Private Function AnzahlTage() As Integer
            Select Case _typ
                Case SchedulerViewType.Day : Return 1
                Case SchedulerViewType.WorkWeek : Return 5
                Case SchedulerViewType.Month : Return CInt(Math.Ceiling((Datum.AddDays(1 - Datum.Day).AddMonths(1) - ErsterTag()).TotalDays / 7)) * 7
                Case Else : Return 7
            End Select
        End Function

        Private ReadOnly Property Skala As TimeSpan
            Get
                Return Views.DayView.TimeScale
            End Get
        End Property
        Private Function Zeilen() As Integer
            Return CInt(Math.Ceiling(1440 / Skala.TotalMinutes))
        End Function
        Private Function Zh() As Integer ' row height
            Return Font.Height + 6
        End Function
        Private Function Kh() As Integer ' header height
            Return Font.Height + 10
        End Function
        Private Function LinealX() As Integer
            Return If(IstZeitAnsicht(), Math.Max(1, DirectCast(Ansicht(_typ), TimeViewBase).TimeRulers.Count) * LinealBreite, 0)
        End Function
        Private Function InhaltBreite() As Integer
            Return ClientSize.Width - If(IstZeitAnsicht(), _sb.Width, 0)
        End Function

        ' Fits the scroll bar to view, scale and size; with a row number, scrolls there first.
        Friend Sub Rollbalken(Optional zeile As Integer = -1)
            Dim sichtbar = Math.Max(1, (ClientSize.Height - Kh()) \ Zh())
            If zeile >= 0 Then _oben = TimeSpan.FromTicks(Skala.Ticks * Math.Min(zeile, Math.Max(0, Zeilen() - sichtbar)))
            Dim z = Math.Max(0, Math.Min(CInt(_oben.Ticks \ Skala.Ticks), Zeilen() - sichtbar))
            _rollt = True : _sb.Visible = IstZeitAnsicht()
            _sb.Maximum = Zeilen() - 1 : _sb.LargeChange = sichtbar : _sb.Value = z : _ersteZeile = z : _rollt = False
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e) : Rollbalken()
        End Sub

        Private Function TermineIm(von As Date) As List(Of Appointment)
            Dim l As New List(Of Appointment), bis = von.AddDays(1)
            If _storage IsNot Nothing Then l.AddRange(_storage.Appointments.Items)
            l.RemoveAll(Function(a) a.Start >= bis OrElse (a.End <= von AndAlso Not (a.End = a.Start AndAlso a.Start >= von)))
            l.Sort(Function(x, y) If(x.Start = y.Start, y.End.CompareTo(x.End), x.Start.CompareTo(y.Start)))
            Return l
        End Function

        Private Function Markiert(von As Date, bis As Date) As Boolean
            Return _auswahl.Start < bis AndAlso (_auswahl.End > von OrElse _auswahl.Start >= von)
        End Function

        ' ---- painting ----
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(BackColor) : _treffer.Clear()
            If IstZeitAnsicht() Then ZeichneZeit(e.Graphics) Else ZeichneTage(e.Graphics)
        End Sub

        Private Sub Füllen(g As Graphics, farbe As Color, rc As RectangleF)
            Using b As New SolidBrush(farbe)
                g.FillRectangle(b, rc)
            End Using
        End Sub

        Private Sub ZeichneZeit(g As Graphics)
            Dim n = AnzahlTage(), x0 = LinealX(), zh = Me.Zh(), y0 = Kh(), sw = CSng(InhaltBreite() - x0) / n, tag0 = ErsterTag(), sk = Skala
            For r = _ersteZeile To Math.Min(Zeilen() - 1, _ersteZeile + (ClientSize.Height - y0) \ zh)
                Dim y = y0 + (r - _ersteZeile) * zh, zeit = TimeSpan.FromTicks(sk.Ticks * r), volle = zeit.Ticks Mod TimeSpan.TicksPerHour < sk.Ticks
                For c = 0 To n - 1
                    Dim von = tag0.AddDays(c) + zeit
                    Füllen(g, If(Markiert(von, von + sk), AuswahlFarbe, If(zeit.Hours < 8 OrElse zeit.Hours >= 17, Color.FromArgb(246, 246, 238), Color.White)), New RectangleF(x0 + c * sw, y, sw, zh))
                    g.DrawLine(If(volle, Pens.Silver, Pens.Gainsboro), x0 + c * sw, y, x0 + (c + 1) * sw, y)
                    g.DrawLine(Pens.Silver, x0 + c * sw, y, x0 + c * sw, y + zh)
                Next
                g.FillRectangle(SystemBrushes.Control, 0, y, x0, zh)
                If Not volle Then Continue For
                g.DrawLine(Pens.Gray, 0, y, x0, y)
                For k = 0 To x0 \ LinealBreite - 1
                    g.DrawString(New Date(zeit.Ticks).ToString("HH:mm"), Font, Brushes.Black, k * LinealBreite + 4, y + 2)
                Next
            Next
            ' Overlapping appointments of a day share its width in lanes.
            For c = 0 To n - 1
                Dim tag = tag0.AddDays(c), spurEnde As New List(Of Date), ende = Date.MinValue, spuren As New List(Of Integer), liste As New List(Of Tuple(Of Appointment, Integer, Integer))
                For Each a In TermineIm(tag)
                    Dim bis = If(a.End > a.Start + sk, a.End, a.Start + sk)
                    If a.Start >= ende Then spurEnde.Clear() : spuren.Add(0)
                    Dim i = spurEnde.FindIndex(Function(x) x <= a.Start)
                    If i < 0 Then spurEnde.Add(bis) : i = spurEnde.Count - 1 Else spurEnde(i) = bis
                    spuren(spuren.Count - 1) = spurEnde.Count : liste.Add(Tuple.Create(a, i, spuren.Count - 1))
                    If bis > ende Then ende = bis
                Next
                For Each t In liste
                    Dim a = t.Item1, bw = (sw - 6) / spuren(t.Item3), b = tag.AddDays(1)
                    Dim oben = y0 + CSng(((If(a.Start < tag, tag, a.Start) - tag).TotalMinutes / sk.TotalMinutes - _ersteZeile) * zh)
                    Dim unten = y0 + CSng(((If(a.End > b, b, a.End) - tag).TotalMinutes / sk.TotalMinutes - _ersteZeile) * zh)
                    ZeichneTermin(g, a, New RectangleF(x0 + c * sw + 2 + t.Item2 * bw, oben + 1, bw - 2, Math.Max(unten - oben, zh) - 2),
                                  a.Subject & If(String.IsNullOrEmpty(a.Description), "", vbLf & a.Description), y0)
                Next
            Next
            g.FillRectangle(SystemBrushes.Control, 0, 0, ClientSize.Width, y0)
            For c = 0 To n - 1
                Kopf(g, tag0.AddDays(c).ToString("ddd dd.MM.yyyy"), New RectangleF(x0 + c * sw, 0, sw, y0), tag0.AddDays(c) = Date.Today)
            Next
        End Sub

        Private Sub ZeichneTage(g As Graphics)
            Dim n = AnzahlTage(), wochen = n \ 7, kh = Me.Kh(), zh = Me.Zh(), cw = ClientSize.Width / 7.0F, ch = (ClientSize.Height - kh) / CSng(wochen), tag0 = ErsterTag()
            For i = 0 To 6
                Kopf(g, tag0.AddDays(i).ToString("dddd"), New RectangleF(i * cw, 0, cw, kh), False)
            Next
            For i = 0 To n - 1
                Dim tag = tag0.AddDays(i), rc As New RectangleF((i Mod 7) * cw, kh + (i \ 7) * ch, cw, ch)
                Füllen(g, If(Markiert(tag, tag.AddDays(1)), AuswahlFarbe, If(wochen > 1 AndAlso tag.Month <> Datum.Month, Color.FromArgb(240, 240, 240), Color.White)), rc)
                g.DrawRectangle(Pens.Silver, rc.X, rc.Y, rc.Width, rc.Height)
                Using f As New Font(Font, If(tag = Date.Today, FontStyle.Bold, FontStyle.Regular))
                    g.DrawString(If(wochen = 1, tag.ToString("D"), If(tag.Day = 1 OrElse i = 0, tag.ToString("d. MMM"), tag.Day.ToString())), f, Brushes.Black, rc.X + 3, rc.Y + 2)
                End Using
                Dim y = rc.Top + zh
                For Each a In TermineIm(tag)
                    If y + 2 * zh > rc.Bottom + 2 Then g.DrawString("…", Font, Brushes.Black, rc.Right - 16, rc.Bottom - zh) : Exit For
                    ZeichneTermin(g, a, New RectangleF(rc.X + 2, y, rc.Width - 4, zh - 2), If(a.Start.Date = tag, a.Start.ToString("HH:mm "), "") & a.Subject, kh)
                    y += zh
                Next
            Next
        End Sub

        Private Sub Kopf(g As Graphics, text As String, rc As RectangleF, heute As Boolean)
            g.FillRectangle(If(heute, Brushes.LightSteelBlue, SystemBrushes.Control), rc)
            g.DrawRectangle(Pens.Gray, rc.X, rc.Y, rc.Width, rc.Height - 1)
            Using f As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
                g.DrawString(text, Font, Brushes.Black, rc, f)
            End Using
        End Sub

        ' One appointment box, in the colour the AppointmentViewInfoCustomizing handler picks; remembered for hit tests.
        Private Sub ZeichneTermin(g As Graphics, a As Appointment, rc As RectangleF, text As String, oben As Single)
            Dim e As New AppointmentViewInfoCustomizingEventArgs(New AppointmentViewInfo(a, TerminFarbe))
            RaiseEvent AppointmentViewInfoCustomizing(Me, e)
            Dim farbe = If(e.ViewInfo.Appearance.BackColor.IsEmpty, TerminFarbe, e.ViewInfo.Appearance.BackColor), gewählt = SelectedAppointments.Contains(a)
            Füllen(g, farbe, rc)
            Using p As New Pen(If(gewählt, Color.Black, Color.SteelBlue), If(gewählt, 3, 1)), f As New StringFormat() With {.Trimming = StringTrimming.EllipsisCharacter}
                g.DrawRectangle(p, rc.X, rc.Y, rc.Width, rc.Height)
                g.DrawString(text, Font, If(farbe.GetBrightness() < 0.45, Brushes.White, Brushes.Black), RectangleF.FromLTRB(rc.X + 3, Math.Max(rc.Y, oben) + 2, rc.Right - 2, rc.Bottom - 1), f)
            End Using
            Dim sichtbar = RectangleF.FromLTRB(rc.Left, Math.Max(rc.Top, oben), rc.Right, rc.Bottom)
            If sichtbar.Height > 0 Then _treffer.Add(New KeyValuePair(Of RectangleF, Appointment)(sichtbar, a))
        End Sub

        ' ---- mouse ----
        Private Function ZelleBei(p As Point) As TimeInterval
            If p.Y < Kh() Then Return Nothing
            If Not IstZeitAnsicht() Then
                Dim w = AnzahlTage() \ 7, zeile = Math.Min(w - 1, CInt(Math.Floor((p.Y - Kh()) * w / CSng(ClientSize.Height - Kh()))))
                Dim t = ErsterTag().AddDays(zeile * 7 + Math.Min(6, Math.Max(0, p.X * 7 \ Math.Max(1, ClientSize.Width))))
                Return New TimeInterval(t, t.AddDays(1))
            End If
            Dim x0 = LinealX(), r = (p.Y - Kh()) \ Zh() + _ersteZeile, n = AnzahlTage()
            If p.X < x0 OrElse p.X >= InhaltBreite() OrElse r >= Zeilen() Then Return Nothing
            Dim tag = ErsterTag().AddDays(Math.Min(n - 1, CInt(Math.Floor((p.X - x0) * n / CSng(InhaltBreite() - x0)))))
            Dim von = tag + TimeSpan.FromTicks(Skala.Ticks * r)
            Return New TimeInterval(von, If(von + Skala > tag.AddDays(1), tag.AddDays(1), von + Skala))
        End Function

        ' Left or right button: selects the appointment under the mouse, else the cell (right: unless already selected).
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If Not Focused Then Focus()
            If e.Button <> MouseButtons.Left AndAlso e.Button <> MouseButtons.Right Then Return
            Dim i = _treffer.FindLastIndex(Function(t) t.Key.Contains(e.Location))
            If i >= 0 Then Auswählen(_treffer(i).Value, Nothing, True) : Return
            Dim z = ZelleBei(e.Location)
            If z Is Nothing Then Return
            If e.Button = MouseButtons.Left Then _anker = z
            Auswählen(Nothing, If(e.Button = MouseButtons.Right AndAlso Markiert(z.Start, z.End), Nothing, z), True)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim z = If(_anker IsNot Nothing AndAlso e.Button = MouseButtons.Left, ZelleBei(e.Location), Nothing)
            If z IsNot Nothing Then Auswählen(Nothing, New TimeInterval(If(z.Start < _anker.Start, z.Start, _anker.Start), If(z.End > _anker.End, z.End, _anker.End)), False)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e) : _anker = Nothing
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If IstZeitAnsicht() Then Rollbalken(Math.Max(0, _ersteZeile - e.Delta \ 40)) ' 3 rows per notch
        End Sub

        ' ---- layout: view type and time scale ----
        Public Sub SaveLayoutToStream(stream As Stream)
            Dim d As New XmlDocument(), r = d.CreateElement("SchedulerLayout")
            r.SetAttribute("ActiveViewType", _typ.ToString())
            r.SetAttribute("TimeScale", Skala.ToString("c", CultureInfo.InvariantCulture))
            d.AppendChild(r) : d.Save(stream)
        End Sub

        Public Sub RestoreLayoutFromStream(stream As Stream)
            Dim d As New XmlDocument() : d.Load(stream)
            Dim r = d.DocumentElement, t As TimeSpan, v As SchedulerViewType
            If TimeSpan.TryParse(r.GetAttribute("TimeScale"), CultureInfo.InvariantCulture, t) Then Views.DayView.TimeScale = t
            If [Enum].TryParse(r.GetAttribute("ActiveViewType"), v) AndAlso [Enum].IsDefined(GetType(SchedulerViewType), v) Then ActiveViewType = v
        End Sub

        Public Sub SaveLayoutToXml(xmlFile As String)
            Using f = File.Create(xmlFile) : SaveLayoutToStream(f) : End Using
        End Sub

        Public Sub RestoreLayoutFromXml(xmlFile As String)
            Using f = File.OpenRead(xmlFile) : RestoreLayoutFromStream(f) : End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' ---- DateNavigator ----
    Public Class AppearanceOptions
        Public Property UseFont As Boolean
    End Class

    Public Class DayCellAppearance
        Public Property FontStyleDelta As FontStyle
        Public ReadOnly Property Options As New AppearanceOptions()
    End Class

    Public Class NavigatorAppearance
        ' Days that have appointments: bold when Options.UseFont and FontStyleDelta has Bold.
        Public ReadOnly Property DayCellSpecial As New DayCellAppearance()
    End Class

    Public Class NavigatorTimeProperties
        Implements ISupportInitialize
        Public ReadOnly Property Buttons As New List(Of Global.DevExpress.XtraEditors.Controls.EditorButton)
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' Month calendar (as many months as fit, one under the other) linked to a SchedulerControl:
    ' a picked date moves the scheduler there, and the scheduler's date is shown here.
    Public Class DateNavigator
        Inherits Control
        Implements ISupportInitialize

        Private _sc As SchedulerControl, _wert As Date = Date.Today, _monat As Date = Date.Today.AddDays(1 - Date.Today.Day)
        Private ReadOnly _fett As New HashSet(Of Date), _tage As New List(Of KeyValuePair(Of RectangleF, Date))

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property CalendarAppearance As New NavigatorAppearance()
        Public ReadOnly Property CalendarTimeProperties As New NavigatorTimeProperties()
        ''' <summary>
        ''' Stored but never read in this stub, so a style controller changes nothing about how the
        ''' calendar looks, unlike DevExpress, where it applies the shared appearance to the
        ''' control.
        ''' </summary>
        Public Property StyleController As Object
        Public Property FirstDayOfWeek As DayOfWeek = CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek

        Public Property SchedulerControl As SchedulerControl
            Get
                Return _sc
            End Get
            Set(value As SchedulerControl)
                If _sc IsNot Nothing Then RemoveHandler _sc.DatumGeändert, AddressOf SchedulerDatum : RemoveHandler _sc.DatenGeändert, AddressOf Markieren
                _sc = value
                If _sc Is Nothing Then Return
                AddHandler _sc.DatumGeändert, AddressOf SchedulerDatum : AddHandler _sc.DatenGeändert, AddressOf Markieren
                SchedulerDatum(Nothing, EventArgs.Empty) : Markieren(Nothing, EventArgs.Empty)
            End Set
        End Property

        ' The picked date; setting it moves the linked scheduler there.
        Public Property DateTime As Date
            Get
                Return _wert
            End Get
            Set(value As Date)
                Zeigen(value)
                If _sc IsNot Nothing AndAlso _sc.Datum <> value.Date Then _sc.GoToDate(value)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return _wert
            End Get
            Set(value As Object)
                If value IsNot Nothing AndAlso IsDate(value) Then DateTime = CDate(value)
            End Set
        End Property

        Private Sub Zeigen(d As Date)
            _wert = d
            If d.Date < _monat OrElse d.Date >= _monat.AddMonths(Monate()) Then _monat = d.Date.AddDays(1 - d.Day)
            Invalidate()
        End Sub

        Private Sub SchedulerDatum(sender As Object, e As EventArgs)
            If _sc.Datum <> _wert.Date Then Zeigen(_sc.Datum)
        End Sub

        Private Sub Markieren(sender As Object, e As EventArgs)
            Dim z = CalendarAppearance.DayCellSpecial
            _fett.Clear()
            If _sc IsNot Nothing AndAlso _sc.DataStorage IsNot Nothing AndAlso z.Options.UseFont AndAlso (z.FontStyleDelta And FontStyle.Bold) <> 0 Then
                For Each a In _sc.DataStorage.Appointments.Items
                    Dim d = a.Start.Date
                    Do
                        _fett.Add(d) : d = d.AddDays(1)
                    Loop While d < a.End AndAlso d < a.Start.AddDays(62)
                Next
            End If
            Invalidate()
        End Sub

        Private Function Zh() As Integer
            Return Font.Height + 4
        End Function
        Private Function Monate() As Integer
            Return Math.Max(1, ClientSize.Height \ (Zh() * 9))
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics, zh = Me.Zh(), b = ClientSize.Width, cw = b / 7.0F
            g.Clear(BackColor) : _tage.Clear()
            Using fett As New Font(Font, FontStyle.Bold), mitte As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                For m = 0 To Monate() - 1
                    Dim monat = _monat.AddMonths(m), y = m * zh * 9, tag0 = monat.AddDays(-((monat.DayOfWeek - FirstDayOfWeek + 7) Mod 7))
                    g.FillRectangle(SystemBrushes.Control, 0, y, b, zh + 2)
                    g.DrawString(monat.ToString("MMMM yyyy"), fett, Brushes.Black, New RectangleF(0, y, b, zh + 2), mitte)
                    If m = 0 Then g.DrawString("◄", Font, Brushes.Black, New RectangleF(0, y, 24, zh + 2), mitte) : g.DrawString("►", Font, Brushes.Black, New RectangleF(b - 24, y, 24, zh + 2), mitte)
                    For i = 0 To 6
                        g.DrawString(CultureInfo.CurrentCulture.DateTimeFormat.GetAbbreviatedDayName(tag0.AddDays(i).DayOfWeek).PadRight(2).Substring(0, 2), Font, Brushes.Gray, New RectangleF(i * cw, y + zh + 2, cw, zh), mitte)
                    Next
                    g.DrawLine(Pens.Silver, 0, y + 2 * zh + 2, b, y + 2 * zh + 2)
                    For i = 0 To 41
                        Dim t = tag0.AddDays(i), rc As New RectangleF((i Mod 7) * cw, y + (2 + i \ 7) * zh + 4, cw, zh), gewählt = t = _wert.Date
                        If t.Month <> monat.Month Then Continue For
                        If gewählt Then g.FillRectangle(SystemBrushes.Highlight, rc)
                        If t = Date.Today Then g.DrawRectangle(Pens.Red, rc.X + 1, rc.Y, rc.Width - 2, rc.Height - 1)
                        g.DrawString(t.Day.ToString(), If(_fett.Contains(t), fett, Font), If(gewählt, SystemBrushes.HighlightText, Brushes.Black), rc, mitte)
                        _tage.Add(New KeyValuePair(Of RectangleF, Date)(rc, t))
                    Next
                Next
            End Using
        End Sub

        ' The arrows in the top header page the months; a day picks it.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            If e.Y < Zh() + 2 AndAlso (e.X < 24 OrElse e.X >= ClientSize.Width - 24) Then _monat = _monat.AddMonths(If(e.X < 24, -1, 1)) : Invalidate() : Return
            Dim i = _tage.FindIndex(Function(p) p.Key.Contains(e.Location))
            If i >= 0 Then DateTime = _tage(i).Value
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraScheduler.iCalendar

    ' Writes appointments as an RFC 5545 calendar file (UTF-8 without BOM, CRLF, lines folded at 75 octets).
    Public Class iCalendarExporter
        Private ReadOnly _storage As SchedulerStorage, _termine As AppointmentBaseCollection

        ' appointments Nothing: all of the storage.
        Public Sub New(storage As SchedulerStorage, appointments As AppointmentBaseCollection)
            _storage = storage : _termine = appointments
        End Sub

        Public Sub Export(path As String)
            Dim sb As New StringBuilder(), ic = CultureInfo.InvariantCulture, stempel = Date.UtcNow.ToString("yyyyMMdd'T'HHmmss'Z'", ic)
            Dim zeile = Sub(s As String) sb.Append(Falten(s)).Append(vbCrLf)
            zeile("BEGIN:VCALENDAR") : zeile("VERSION:2.0") : zeile("PRODID:-//Terminplaner//Terminexport//DE") : zeile("CALSCALE:GREGORIAN")
            Using md5 = Global.System.Security.Cryptography.MD5.Create()
                For Each a In If(_termine, If(_storage IsNot Nothing, _storage.Appointments.Items, New AppointmentBaseCollection()))
                    zeile("BEGIN:VEVENT")
                    ' The same appointment gets the same UID in every export, so calendars update it instead of adding it twice.
                    zeile("UID:" & New Guid(md5.ComputeHash(Encoding.UTF8.GetBytes(If(a.Schlüssel, a.Start.Ticks & a.Subject)))).ToString() & "@terminplaner")
                    zeile("DTSTAMP:" & stempel)
                    zeile("DTSTART:" & a.Start.ToString("yyyyMMdd'T'HHmmss", ic))
                    If a.End > a.Start Then zeile("DTEND:" & a.End.ToString("yyyyMMdd'T'HHmmss", ic))
                    zeile("SUMMARY:" & Text(a.Subject))
                    zeile("DESCRIPTION:" & Text(a.Description))
                    zeile("END:VEVENT")
                Next
            End Using
            zeile("END:VCALENDAR")
            File.WriteAllText(path, sb.ToString(), New UTF8Encoding(False))
        End Sub

        Private Shared Function Text(s As String) As String
            Return If(s, "").Replace("\", "\\").Replace(";", "\;").Replace(",", "\,").Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n")
        End Function

        ' A line longer than 75 octets goes on in lines that start with one space; characters stay whole.
        Private Shared Function Falten(s As String) As String
            Dim sb As New StringBuilder(), n = 0, i = 0
            While i < s.Length
                Dim l = If(Char.IsHighSurrogate(s(i)) AndAlso i + 1 < s.Length, 2, 1), teil = s.Substring(i, l), b = Encoding.UTF8.GetByteCount(teil)
                If n + b > 75 Then sb.Append(vbCrLf & " ") : n = 1
                sb.Append(teil) : n += b : i += l
            End While
            Return sb.ToString()
        End Function
    End Class

End Namespace
