''' <summary>
''' Öffnet das echte Hauptfenster angemeldet und beantwortet seine Dialoge
''' </summary>
Module Oberflaeche

    ''' <summary>
    ''' Die Texte aller Meldungen des Fensters
    ''' </summary>
    Public Meldungen As New List(Of String)
    ''' <summary>
    ''' Die Antwort auf Ja/Nein-Fragen
    ''' </summary>
    Public Bestätigen As Boolean = True
    ''' <summary>
    ''' Die Antwort auf Eingaben außer der Anmeldung
    ''' </summary>
    Public Eingabe As String

    ''' <summary>
    ''' Meldet sich mit Anmeldename und Passwort an (das Fenster fragt danach), führt die Aktion aus und schließt das Fenster
    ''' </summary>
    Sub MitFenster(Anmeldename As String, Passwort As String, Aktion As Action(Of frmMain))
        Meldungen.Clear()
        XtraMessageBox.Antwort = Function(Text)
                                     Meldungen.Add(Text)
                                     Return If(Bestätigen, DialogResult.Yes, DialogResult.No)
                                 End Function
        XtraInputBox.Antwort = Function(Frage) If(Frage.StartsWith("Anmeldename"), Anmeldename, If(Frage.StartsWith("Passwort"), Passwort, Eingabe))
        Dim Fenster As New frmMain
        Try
            Fenster.Show()
            Aktion(Fenster)
        Finally
            Fenster.Close()
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Setzt die persönlichen Einstellungen und die Layouts des Benutzers zurück
    ''' </summary>
    Sub Zurücksetzen(ParamArray Persönlich() As String)
        Registry.CurrentUser.DeleteSubKeyTree("Software\Terminplaner", False)
        Using Schlüssel = Registry.CurrentUser.CreateSubKey("Software\Terminplaner")
            For i = 0 To Persönlich.Length - 1 Step 2
                Schlüssel.SetValue(Persönlich(i), Persönlich(i + 1))
            Next
        End Using
        Dim Layouts = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Terminplaner", "Layout")
        If IO.Directory.Exists(Layouts) Then IO.Directory.Delete(Layouts, True)
    End Sub

    ''' <summary>
    ''' Liest ein privates Feld des Fensters
    ''' </summary>
    Function Feld(Fenster As frmMain, Name As String) As Object
        Return GetType(frmMain).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Fenster)
    End Function

    ''' <summary>
    ''' Ruft eine private Methode des Fensters auf (Ereignisse, die nur die Maus oder der Timer auslösen)
    ''' </summary>
    Sub Rufe(Fenster As frmMain, Name As String, ParamArray Argumente() As Object)
        GetType(frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Fenster, Argumente)
    End Sub

    ''' <summary>
    ''' Wählt im Scheduler den Termin mit der ID aus
    ''' </summary>
    Sub WähleTermin(Fenster As frmMain, TerminID As Object)
        Dim Termine = Fenster.SchedulerStorage.Appointments.Items
        For i = 0 To Termine.Count - 1
            If Convert.ToString(Termine(i).CustomFields("TerminID")) = Convert.ToString(TerminID) Then
                Fenster.SchedulerControl.SelectAppointment(Termine(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Öffnet das Kontextmenü auf dem gewählten Termin und wählt einen Eintrag
    ''' </summary>
    Sub Kontextmenü(Fenster As frmMain, Eintrag As ToolStripMenuItem)
        Rufe(Fenster, "cmsFunktionen_Opening", Fenster.cmsFunktionen, New ComponentModel.CancelEventArgs())
        Eintrag.PerformClick()
    End Sub

End Module
