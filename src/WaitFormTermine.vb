''' <summary>
''' Warteformular, das angezeigt wird, während die Termine geladen werden
''' </summary>
Public Class WaitFormTermine
    Inherits DevExpress.XtraWaitForm.WaitForm

    Private ReadOnly lblÜberschrift As New Label With {.Text = "Bitte warten", .Font = New Font("Tahoma", 10, FontStyle.Bold), .AutoSize = True, .Location = New Point(16, 14)}
    Private ReadOnly lblBeschreibung As New Label With {.Text = "Termine werden geladen …", .AutoSize = True, .Location = New Point(16, 40)}

    Public Sub New()
        Me.ClientSize = New Size(260, 72)
        Me.Controls.Add(lblÜberschrift)
        Me.Controls.Add(lblBeschreibung)
    End Sub

    ''' <summary>
    ''' Setzt die Überschrift
    ''' </summary>
    Public Overrides Sub SetCaption(caption As String)
        MyBase.SetCaption(caption)
        lblÜberschrift.Text = caption
    End Sub

    ''' <summary>
    ''' Setzt die Beschreibung
    ''' </summary>
    Public Overrides Sub SetDescription(description As String)
        MyBase.SetDescription(description)
        lblBeschreibung.Text = description
    End Sub

End Class
