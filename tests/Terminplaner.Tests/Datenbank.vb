' Alle Tests teilen sich eine Datenbank: nacheinander ausführen
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Legt die Testdatenbank an und liest/schreibt Testdaten (Verbindung aus App.config)
''' </summary>
Module TestDatenbank

    ''' <summary>
    ''' Verbindungsstring zum Server, mit oder ohne Datenbank
    ''' </summary>
    Private Function Verbindung(Optional mitDatenbank As Boolean = True) As MySqlConnector.MySqlConnection
        Dim cs As New MySqlConnector.MySqlConnectionStringBuilder With {
            .Server = System.Configuration.ConfigurationManager.AppSettings("Server"),
            .UserID = System.Configuration.ConfigurationManager.AppSettings("Benutzer"),
            .Password = System.Configuration.ConfigurationManager.AppSettings("Passwort"),
            .Database = If(mitDatenbank, System.Configuration.ConfigurationManager.AppSettings("Tabelle"), "")}
        Dim con As New MySqlConnector.MySqlConnection(cs.ConnectionString)
        con.Open()
        Return con
    End Function

    ''' <summary>
    ''' Legt die Testdatenbank neu und leer aus schema.sql an
    ''' </summary>
    Sub Neu()
        Dim name = System.Configuration.ConfigurationManager.AppSettings("Tabelle")
        Using con = Verbindung(False)
            Dim sql = $"DROP DATABASE IF EXISTS `{name}`; CREATE DATABASE `{name}` CHARACTER SET utf8mb4; USE `{name}`;" &
                IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql"))
            Using cmd As New MySqlConnector.MySqlCommand(sql, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Baut einen Befehl mit den Parametern @p0, @p1 …
    ''' </summary>
    Private Function Befehl(con As MySqlConnector.MySqlConnection, sql As String, werte() As Object) As MySqlConnector.MySqlCommand
        Dim cmd As New MySqlConnector.MySqlCommand(sql, con)
        For i = 0 To werte.Length - 1
            cmd.Parameters.AddWithValue($"@p{i}", If(werte(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Führt einen Befehl in der Testdatenbank aus
    ''' </summary>
    Sub Ausführen(sql As String, ParamArray werte() As Object)
        Using con = Verbindung(), cmd = Befehl(con, sql, werte)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Liest den ersten Wert eines Befehls aus der Testdatenbank
    ''' </summary>
    Function Wert(sql As String, ParamArray werte() As Object) As Object
        Using con = Verbindung(), cmd = Befehl(con, sql, werte)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Legt die Testdatenbank neu an und füllt sie: Anna (alle Rechte), Hans (ohne Passwort und Rechte),
    ''' Eva (sieht fremde Termine, darf sie nicht bearbeiten), einen Auftrag mit Position und zwei Kunden
    ''' </summary>
    Sub Füllen()
        Neu()
        Ausführen("INSERT INTO mitarbeiter (mitarbeiter, anmeldename, passwort, vorname, NAME, `e-mail`, art, Sysop, `Fremde Termine einsehen`, `Fremde Termine bearbeiten`, Einstellungen, farbe) VALUES " &
                  "(1, 'admin', 'geheim', 'Anna', 'Admin', 'anna@firma.test', 0, 1, 1, 1, 1, 255), (2, 'hans', NULL, 'Hans', 'Huber', 'hans@firma.test', 0, 0, 0, 0, 0, NULL), " &
                  "(3, 'eva', 'eva', 'Eva', 'Engel', NULL, 0, 0, 1, 0, 0, NULL), (4, 'alt', 'alt', 'Alter', 'Zugang', NULL, 1, 0, 0, 0, 0, NULL)")
        Ausführen("INSERT INTO adressen (adresse, nummer, firma1, name, vorname, strasse, plz, ort) VALUES (10, 'K100', 'Müller GmbH', 'Müller', 'Max', 'Hauptstraße 1', '10115', 'Berlin'), (11, 'K200', 'Schulz AG', 'Schulz', 'Sara', 'Ring 2', '20095', 'Hamburg')")
        Ausführen("INSERT INTO auftrag_art (art, bezeichnung) VALUES (1, 'Rechnung')")
        Ausführen("INSERT INTO pos_art (art, bezeichnung) VALUES (1, 'Artikel')")
        Ausführen("INSERT INTO auftrag (auftrag, vorgangsnummer, vorgangsdatum, betrag, netto, art, adresse1) VALUES (1001, 'R-1001', '2026-12-01', 119, 100, 1, 10), (1002, 'R-1002', '2026-12-02', 238, 200, 1, 11)")
        Ausführen("INSERT INTO artikel (artikel, Artikelnummer, Bezeichnung, Einheit) VALUES (500, 'A-500', 'Schraube', 'Stk')")
        Ausführen("INSERT INTO positionen (zaehler, auftrag, Pos, adresse, art, artikel, pbezeichnung, bezeichnung, anzahl, Preis) VALUES (7001, 1001, 1, 10, 1, 500, 'Schrauben', 'Schrauben', 10, 1.5)")
    End Sub

    ''' <summary>
    ''' Trägt einen Termin ein und gibt seine ID zurück
    ''' </summary>
    Function Termin(Mitarbeiter As Integer, Ersteller As Integer, Anfang As Date, Ende As Date, Überschrift As String, Optional Auftrag As Object = Nothing, Optional Position As Object = Nothing, Optional Adresse As Object = Nothing) As Integer
        Ausführen("INSERT INTO ntermin (Starttime, Endtime, Subject, Notes, Mitarbeiter, XMitarbeiter, Auftrag, Position, Adresse) VALUES (@p0, @p1, @p2, 'Notiz', @p3, @p4, @p5, @p6, @p7)",
                  Anfang, Ende, Überschrift, Mitarbeiter, Ersteller.ToString(), Auftrag, Position, Adresse)
        Return Convert.ToInt32(Wert("SELECT MAX(ID) FROM ntermin"))
    End Function

End Module
