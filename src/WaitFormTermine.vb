''' <summary>
''' Warteformular, das angezeigt wird, während die Termine geladen werden
''' </summary>
Public Class WaitFormTermine
    Inherits DevExpress.XtraWaitForm.WaitForm

    Public Sub New()
        SetCaption("Bitte warten")
        SetDescription("Termine werden geladen …")
    End Sub

End Class
