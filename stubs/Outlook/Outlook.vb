' Plain stand-in for Outlook (a host program): Send writes the mail as a text file into the folder named by appSetting "OutlookPostausgang".
Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>
    ''' Arten von Outlook-Elementen
    ''' </summary>
    Public Enum OlItemType
        olMailItem = 0
    End Enum

    ''' <summary>
    ''' Die Outlook-Anwendung
    ''' </summary>
    Public Class Application
        Public Function CreateItem(ItemType As OlItemType) As Object
            Return New MailItem
        End Function
    End Class

    ''' <summary>
    ''' Eine E-Mail
    ''' </summary>
    Public Class MailItem
        Public Property [To] As String
        Public Property Subject As String
        Public Property Body As String

        ''' <summary>
        ''' Schreibt die Mail als Textdatei in den Postausgang
        ''' </summary>
        Public Sub Send()
            Dim ordner As String = If(System.Configuration.ConfigurationManager.AppSettings("OutlookPostausgang"), "Postausgang")
            ordner = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ordner)
            System.IO.Directory.CreateDirectory(ordner)
            Dim datei As String = System.IO.Path.Combine(ordner, $"{DateTime.Now:yyyyMMdd-HHmmss}-{Guid.NewGuid():N}.txt")
            System.IO.File.WriteAllText(datei, $"To: {[To]}{Environment.NewLine}Subject: {Subject}{Environment.NewLine}{Environment.NewLine}{Body}", New System.Text.UTF8Encoding(False))
        End Sub
    End Class

End Namespace
