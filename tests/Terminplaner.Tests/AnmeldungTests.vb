''' <summary>
''' Start und Anmeldung, Wahl des Datenmoduls
''' </summary>
Public Class AnmeldungTests

    ''' <summary>
    ''' Each test starts from a freshly rebuilt and seeded test database and from an empty per-user
    ''' registry key with no saved layouts, so nothing one test saves can leak into the next.
    ''' </summary>
    Public Sub New()
        TestDatenbank.Füllen()
        Oberflaeche.Zurücksetzen()
    End Sub

    <Fact>
    Sub Anmeldung_SetztBenutzerRechteUndEinstellungen()
        ' The admin seed row has every rights column set to 1, so all four private permission
        ' flags (read by reflection through Feld) must be true. The business hours and reminder
        ' lead times are the configured defaults: 07:00 start, 18:00 end, second reminder 30
        ' minutes.
        MitFenster("admin", "geheim", Sub(Fenster)
                                          Assert.Empty(Meldungen)
                                          Assert.Equal(1, Feld(Fenster, "_Benutzer"))
                                          Assert.True(CBool(Feld(Fenster, "_istAdmin")))
                                          Assert.True(CBool(Feld(Fenster, "_FremdeTermineEinsehen")))
                                          Assert.True(CBool(Feld(Fenster, "_FremdeTermineBearbeiten")))
                                          Assert.True(CBool(Feld(Fenster, "_EinstellungenÄndern")))
                                          Assert.Equal(New TimeSpan(7, 0, 0), CDate(Feld(Fenster, "_GeschäftAnfang")).TimeOfDay)
                                          Assert.Equal(New TimeSpan(18, 0, 0), Fenster.teGeschäftEnde.Time.TimeOfDay)
                                          Assert.Equal(New TimeSpan(0, 30, 0), Fenster.teHinweis2.Time.TimeOfDay)
                                          Assert.Equal("Manager", Fenster.txtManagerPfad.Text)
                                          Assert.Equal("Version 1.0.0.0", Fenster.lblVersion.Text)
                                          'Nur Mitarbeiter der Art 0 mit Vor- und Nachnamen
                                          Assert.Equal(3, Fenster.chkMitarbeiter.Items.Count)
                                      End Sub)
    End Sub

    <Fact>
    Sub FalschesPasswort_WirdGemeldetUndBeendet()
        ' A wrong password must produce exactly one message, leave the window hidden and keep the
        ' user id at 0, meaning no user was ever logged in.
        MitFenster("admin", "falsch", Sub(Fenster)
                                          Assert.Equal("Anmeldename oder Passwort ist falsch.", Assert.Single(Meldungen))
                                          Assert.False(Fenster.Visible)
                                          Assert.Equal(0, Feld(Fenster, "_Benutzer"))
                                      End Sub)
    End Sub

    <Fact>
    Sub OhnePasswort_MeldetNurMitLeeremPasswortAn_OhneRechte()
        ' The seed row for this login has a NULL password and no rights, so an empty answer to the
        ' password prompt logs in as user 2 with every permission flag false.
        MitFenster("hans", "", Sub(Fenster)
                                   Assert.Empty(Meldungen)
                                   Assert.Equal(2, Feld(Fenster, "_Benutzer"))
                                   Assert.False(CBool(Feld(Fenster, "_istAdmin")))
                                   Assert.False(CBool(Feld(Fenster, "_FremdeTermineEinsehen")))
                                   Assert.False(CBool(Feld(Fenster, "_FremdeTermineBearbeiten")))
                                   Assert.False(CBool(Feld(Fenster, "_EinstellungenÄndern")))
                               End Sub)
        ' For that same account any non-empty password is refused, so a NULL password admits only
        ' the empty answer.
        MitFenster("hans", "irgendwas", Sub(Fenster) Assert.Equal("Anmeldename oder Passwort ist falsch.", Assert.Single(Meldungen)))
    End Sub

    <Fact>
    Sub DatenbankMSSQL_SchicktDieAnmeldungAnMSSQL()
        ' This switches the data module in App.config to MSSQL. The Finally block restores MySQL
        ' because every later test reads the same config file.
        AppConfigHelfer.WriteConfigValue("Datenbank", "MSSQL")
        Try
            MitFenster("admin", "geheim", Sub(Fenster)
                                              'Hier läuft kein SQL Server: MSSQL.vb meldet den Fehler, die Anmeldung scheitert
                                              Assert.Equal("Anmeldename oder Passwort ist falsch.", Assert.Single(Meldungen))
                                          End Sub)
            ' The log file is named after today's date (yyyy-MM-dd) under Logs in the application
            ' folder. The last login-error line must mention MSSQL, which shows that the MSSQL
            ' module handled the attempt.
            Dim Log = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logs", $"{Date.Today:yyyy-MM-dd}.log")
            Assert.Contains("MSSQL", IO.File.ReadAllLines(Log).Last(Function(Zeile) Zeile.Contains("Fehler beim einloggen")))
        Finally
            AppConfigHelfer.WriteConfigValue("Datenbank", "MySQL")
        End Try
    End Sub

End Class
