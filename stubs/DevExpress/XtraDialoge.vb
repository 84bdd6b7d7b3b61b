' Stand-in for the DevExpress forms and dialogs (XtraForm, XtraMessageBox, XtraInputBox, file dialogs, WaitForm,
' SplashScreenManager): own code on top of WinForms, written from the calls in src/frmMain*.vb; only the members the
' program uses. Test seam of each dialog: while the Shared field Antwort is set, it answers instead of the dialog.

Namespace DevExpress.XtraEditors

    ''' <summary>Form that takes the current skin when it loads.</summary>
    Public Class XtraForm
        Inherits Form

        Protected Overrides Sub OnLoad(e As EventArgs)
            Global.DevExpress.LookAndFeel.UserLookAndFeel.Default.Anwenden(Me)
            MyBase.OnLoad(e)
        End Sub
    End Class

    Public NotInheritable Class XtraMessageBox
        ''' <summary>Gets the message text and returns the button "pressed".</summary>
        Public Shared Antwort As Func(Of String, DialogResult)

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            If Antwort IsNot Nothing Then Return Antwort(text)
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function

        Public Shared Function Show(text As String, caption As String) As DialogResult
            Return Show(text, caption, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Function
    End Class

    Public NotInheritable Class XtraInputBox
        ''' <summary>Gets the prompt and returns the text entered (Nothing = cancelled).</summary>
        Public Shared Antwort As Func(Of String, String)

        Public Shared Function Show(prompt As String, title As String, defaultResponse As String) As String
            If Antwort IsNot Nothing Then Return Antwort(prompt)
            Using f As New XtraForm With {.Text = title, .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False, .MaximizeBox = False,
                                          .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(340, 108)}
                Dim eingabe As New TextBox With {.Text = defaultResponse, .Location = New Point(12, 36), .Width = 316}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(172, 72), .Size = New Size(75, 25)}
                Dim abbrechen As New Button With {.Text = "Abbrechen", .DialogResult = DialogResult.Cancel, .Location = New Point(253, 72), .Size = New Size(75, 25)}
                f.Controls.AddRange({New Label With {.Text = prompt, .AutoSize = True, .Location = New Point(12, 12)}, eingabe, ok, abbrechen})
                f.AcceptButton = ok
                f.CancelButton = abbrechen
                Return If(f.ShowDialog() = DialogResult.OK, eingabe.Text, Nothing)
            End Using
        End Function
    End Class

    ''' <summary>A WinForms file dialog; Antwort (one per dialog class) gets the Title and returns the file name or Nothing.</summary>
    Public MustInherit Class XtraFileDialogBase(Of TDialog As {FileDialog, New})
        Inherits Component
        Public Shared Antwort As Func(Of String, String)

        Public Property Filter As String
        Public Property FileName As String
        Public Property Title As String

        Public Function ShowDialog() As DialogResult
            If Antwort IsNot Nothing Then
                Dim gewählt = Antwort(Title)
                If gewählt Is Nothing Then Return DialogResult.Cancel
                FileName = gewählt
                Return DialogResult.OK
            End If
            Using dialog As New TDialog With {.Filter = If(Filter, ""), .FileName = If(FileName, ""), .Title = If(Title, "")}
                Dim ergebnis = dialog.ShowDialog()
                If ergebnis = DialogResult.OK Then FileName = dialog.FileName
                Return ergebnis
            End Using
        End Function
    End Class

    Public Class XtraSaveFileDialog
        Inherits XtraFileDialogBase(Of SaveFileDialog)
    End Class

    Public Class XtraOpenFileDialog
        Inherits XtraFileDialogBase(Of OpenFileDialog)
    End Class

End Namespace

Namespace DevExpress.XtraWaitForm

    ''' <summary>Small borderless form shown while the program works.</summary>
    Public Class WaitForm
        Inherits XtraEditors.XtraForm
        Private ReadOnly _titel As New Label With {.Text = "Bitte warten", .AutoSize = True, .Location = New Point(12, 10)}
        Private ReadOnly _beschreibung As New Label With {.Text = "Wird geladen …", .AutoSize = True, .Location = New Point(12, 30)}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            ClientSize = New Size(246, 73)
        End Sub

        ''' <summary>Shows caption, description and a running bar.</summary>
        Protected Overrides Sub OnLoad(e As EventArgs)
            _titel.Font = New Font(Font, FontStyle.Bold)
            Controls.AddRange({_titel, _beschreibung, New ProgressBar With {.Style = ProgressBarStyle.Marquee, .Bounds = New Rectangle(12, 52, ClientSize.Width - 24, 10)}})
            MyBase.OnLoad(e)
        End Sub

        Public Overridable Sub SetCaption(caption As String)
            _titel.Text = caption
        End Sub

        Public Overridable Sub SetDescription(description As String)
            _beschreibung.Text = description
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraSplashScreen

    ''' <summary>Shows a wait form of the given type (modeless, centred over the parent form) and closes it again.</summary>
    Public Class SplashScreenManager
        Inherits Component
        Private ReadOnly _eltern As Form, _typ As Type
        Private _form As Form

        ''' <summary>useFadeIn/useFadeOut are accepted; the form appears and goes without fading.</summary>
        Public Sub New(parentForm As Form, waitFormType As Type, useFadeIn As Boolean, useFadeOut As Boolean)
            _eltern = parentForm
            _typ = waitFormType
        End Sub

        ''' <summary>Milliseconds the wait form stays after CloseWaitForm.</summary>
        Public Property ClosingDelay As Integer

        Public ReadOnly Property IsSplashFormVisible As Boolean
            Get
                Return _form IsNot Nothing AndAlso Not _form.IsDisposed AndAlso _form.Visible
            End Get
        End Property

        Public Sub ShowWaitForm()
            If IsSplashFormVisible Then Return
            _form = DirectCast(Activator.CreateInstance(_typ), Form)
            If _eltern IsNot Nothing AndAlso _eltern.Visible Then
                _form.StartPosition = FormStartPosition.Manual
                _form.Location = New Point(_eltern.Left + (_eltern.Width - _form.Width) \ 2, _eltern.Top + (_eltern.Height - _form.Height) \ 2)
                _form.Show(_eltern)
            Else
                _form.StartPosition = FormStartPosition.CenterScreen
                _form.Show()
            End If
            _form.Refresh()
        End Sub

        ''' <summary>Closes the wait form, after ClosingDelay milliseconds if that is set.</summary>
        Public Sub CloseWaitForm()
            Dim f = _form
            _form = Nothing
            If f Is Nothing OrElse f.IsDisposed Then Return
            If ClosingDelay <= 0 Then
                f.Close()
                Return
            End If
            Dim uhr As New Timer With {.Interval = ClosingDelay}
            AddHandler uhr.Tick, Sub()
                                     uhr.Dispose()
                                     f.Close()
                                 End Sub
            uhr.Start()
        End Sub
    End Class

End Namespace
