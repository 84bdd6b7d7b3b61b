Imports Devart.Data.MySql
Imports NLog

Friend Module MySQL

    ''' <summary>
    ''' Speichert einen Logger
    ''' </summary>
    Private logger As Logger

    ''' <summary>
    ''' Startet das Logging
    ''' </summary>
    Private Sub Logging()
        LogManager.Configuration = LoggingHelfer.BekommeKonfiguration
        logger = LogManager.GetLogger("MySQL")
    End Sub

    ''' <summary>
    ''' Baut den Verbindungsstring zusammen
    ''' </summary>
    Private Function BekommeConnectionString() As String
        Return (New MySqlConnectionStringBuilder With {
            .Host = AppConfigHelfer.ReadConfigValue("Server"),
            .Database = AppConfigHelfer.ReadConfigValue("Tabelle"),
            .UserId = AppConfigHelfer.ReadConfigValue("Benutzer"),
            .Password = AppConfigHelfer.ReadConfigValue("Passwort"),
            .Charset = "UTF8"
    }).ConnectionString
    End Function

#Region "Einstellungen"

    ''' <summary>
    ''' Bekommt die Tabellennamen aller Datenbanken des angegeben Benutzers
    ''' </summary>
    ''' <remarks>Einstellungen</remarks>
    Public Function GetTables(conString As String) As DataTable
        Logging()
        Try
            Using con As New MySqlConnection(conString)
                Using cmd As New MySqlDataAdapter("SHOW DATABASES", con)
                    Using dstable As New DataTable
                        cmd.Fill(dstable)
                        Return FunktionenHelfer.PrüfeDatatable(dstable)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Die Datenbanktabellen konnten nicht abgerufen werden.{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

#End Region

#Region "Anmeldung"

    ''' <summary>
    ''' Holt alle Mitarbeiter aus der Datenbank
    ''' </summary>
    ''' <remarks>Einstellungen</remarks>
    Public Function BekommeMitarbeiter() As DataTable
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlDataAdapter("SELECT mit.anmeldename AS Anmeldename, mit.vorname AS Vorname, mit.NAME AS Nachname, mit.mitarbeiter AS Mitarbeiter, mit.`e-mail` AS 'E-Mail', mit.UserGruppe FROM mitarbeiter mit WHERE NOT mit.vorname = '' AND NOT mit.NAME = '' AND art = 0 ORDER BY anmeldename ASC ", con)
                    Using dt As New DataTable
                        cmd.Fill(dt)
                        Return FunktionenHelfer.PrüfeDatatable(dt)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Die Mitarbeiter konnten nicht abgerufen werden.{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loggt einen Mitarbeiter ein
    ''' </summary>
    ''' <param name="Name">Name des Mitarbeiters</param>
    ''' <remarks>Einstellungen</remarks>
    Public Function Einloggen(Name As String, Passwort As String) As Boolean
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("select mitarbeiter, anmeldename, passwort from mitarbeiter where BINARY anmeldename = @Anmeldename and (BINARY passwort = @Passwort or (passwort is null and CHAR_LENGTH(@Passwort) = 0)) AND Art = 0", con)
                    cmd.Parameters.Add("@Anmeldename", MySqlType.VarChar).Value = Name
                    cmd.Parameters.Add("@Passwort", MySqlType.Text).Value = Passwort
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            If dt.Rows.Count = 1 Then
                                Return True
                            Else
                                Return False
                            End If
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim einloggen.{Environment.NewLine}{ex.Message}")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Sucht nach einem Auftrag
    ''' </summary>
    ''' <param name="Suchtext">Suchtext</param>
    ''' <remarks>Einstellungen</remarks>
    Public Function SucheAuftrag(Suchtext As String, GenaueSuche As String) As DataTable

        Logging()
        Dim Select_String = String.Empty
        Dim Suchtext_Var = " "
        Select Case GenaueSuche
            Case Nothing
                Suchtext_Var = $"%{If(Suchtext.Equals(""), " ", Suchtext)}%"
                Select_String = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE ( auftrag.auftrag LIKE @Suchtext OR auftrag.vorgangsnummer LIKE @Suchtext OR auftrag.betrag LIKE @Suchtext OR adressen.firma1 LIKE @Suchtext OR adressen.nummer LIKE @Suchtext ) ORDER BY auftrag.auftrag ASC "
            Case "Auftrag"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, auftrag.netto AS Netto, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE ( auftrag.auftrag like @Suchtext) ORDER BY auftrag.auftrag ASC "
            Case "Vorgangsnummer"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, auftrag.netto AS Netto, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE ( auftrag.Vorgangsnummer like @Suchtext) ORDER BY auftrag.Vorgangsnummer ASC "
            Case "Datum"
                Suchtext_Var = Suchtext
                Select_String = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, auftrag.netto AS Netto, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE Datediff(auftrag.vorgangsdatum, @Suchtext) = 0  ORDER BY auftrag.Auftrag ASC "
            Case "Firma"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, auftrag.netto AS Netto, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE ( adressen.firma1 like @Suchtext) ORDER BY adressen.firma1 ASC"
            Case "Kundennummer"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, auftrag.netto AS Netto, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE ( adressen.nummer like @Suchtext) ORDER BY adressen.nummer ASC"
        End Select

        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand(Select_String, con)
                    cmd.Parameters.Add("@Suchtext", MySqlType.Text).Value = Suchtext_Var
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Suchen eines Auftrages{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' sucht nach einer Position
    ''' </summary>
    ''' <param name="Suchtext">Suchtext</param>
    ''' <remarks>Einstellungen</remarks>
    Public Function SuchePositionen(Suchtext As String, GenaueSuche As String) As DataTable

        Logging()
        Dim Select_String = String.Empty
        Dim Suchtext_Var = " "
        Select Case GenaueSuche
            Case Nothing
                Suchtext_Var = $"%{If(Suchtext.Equals(""), " ", Suchtext)}%"
                Select_String = "SELECT auf.Auftrag as Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter FROM positionen pos INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag INNER JOIN auftrag_art aufa ON auf.art = aufa.art INNER JOIN adressen ad ON pos.adresse = ad.adresse INNER JOIN pos_art pa ON pos.art = pa.art WHERE (pos.auftrag LIKE @Suchtext OR aufa.bezeichnung LIKE @Suchtext OR ad.firma1 LIKE @Suchtext OR ad.nummer LIKE @Suchtext OR ad.plz LIKE @Suchtext OR pos.pbezeichnung LIKE @Suchtext OR pos.zaehler LIKE @Suchtext) ORDER BY pos.Zaehler ASC"
            Case "Auftrag"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT auf.Auftrag AS Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter FROM positionen pos INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag INNER JOIN auftrag_art aufa ON auf.art = aufa.art INNER JOIN adressen ad ON pos.adresse = ad.adresse INNER JOIN pos_art pa ON pos.art = pa.art WHERE (pos.auftrag LIKE @Suchtext ) ORDER BY auf.Auftrag ASC"
            Case "Firma"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT auf.Auftrag AS Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter FROM positionen pos INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag INNER JOIN auftrag_art aufa ON auf.art = aufa.art INNER JOIN adressen ad ON pos.adresse = ad.adresse INNER JOIN pos_art pa ON pos.art = pa.art WHERE (ad.Firma1 LIKE @Suchtext ) ORDER BY ad.Firma1 ASC"
            Case "Kundennummer"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT auf.Auftrag AS Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter FROM positionen pos INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag INNER JOIN auftrag_art aufa ON auf.art = aufa.art INNER JOIN adressen ad ON pos.adresse = ad.adresse INNER JOIN pos_art pa ON pos.art = pa.art WHERE (ad.Nummer LIKE @Suchtext ) ORDER BY ad.Nummer ASC "
            Case "Bezeichnung"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT auf.Auftrag AS Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter FROM positionen pos INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag INNER JOIN auftrag_art aufa ON auf.art = aufa.art INNER JOIN adressen ad ON pos.adresse = ad.adresse INNER JOIN pos_art pa ON pos.art = pa.art WHERE (pos.pbezeichnung LIKE @Suchtext ) ORDER BY pos.pbezeichnung ASC"
            Case "Pos-Bezeichnung"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT auf.Auftrag AS Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter FROM positionen pos INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag INNER JOIN auftrag_art aufa ON auf.art = aufa.art INNER JOIN adressen ad ON pos.adresse = ad.adresse INNER JOIN pos_art pa ON pos.art = pa.art WHERE (pa.Bezeichnung LIKE @Suchtext ) ORDER BY pa.Bezeichnung ASC"
        End Select

        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand(Select_String, con)
                    cmd.Parameters.Add("@Suchtext", MySqlType.Text).Value = Suchtext_Var
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Suchen einer Position{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Sucht nach einem Kunden
    ''' </summary>
    ''' <param name="Suchtext">Suchtext</param>
    ''' <remarks>Einstellungen</remarks>
    Public Function SucheKunde(Suchtext As String, GenaueSuche As String) As DataTable

        Logging()
        Dim Select_String = String.Empty
        Dim Suchtext_Var = " "
        Select Case GenaueSuche
            Case Nothing
                Suchtext_Var = $"%{If(Suchtext.Equals(""), " ", Suchtext)}%"
                Select_String = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer FROM adressen WHERE ( name LIKE @Suchtext OR adresse LIKE @Suchtext OR vorname LIKE @Suchtext OR firma1 LIKE @Suchtext OR strasse LIKE @Suchtext OR plz LIKE @Suchtext OR ort LIKE @Suchtext OR nummer LIKE @Suchtext ) AND art = 0 AND mandant = 1"
            Case "Adresse"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer FROM adressen WHERE ( adresse LIKE @Suchtext) AND art = 0 AND mandant = 1"
            Case "Name"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer FROM adressen WHERE ( NAME LIKE @Suchtext ) AND art = 0 AND mandant = 1"
            Case "Vorname"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer FROM adressen WHERE ( vorname LIKE @Suchtext ) AND art = 0 AND mandant = 1"
            Case "Firma"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer FROM adressen WHERE ( firma1 LIKE @Suchtext) AND art = 0 AND mandant = 1"
            Case "Straße"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer FROM adressen WHERE ( strasse LIKE @Suchtext ) AND art = 0 AND mandant = 1"
            Case "PLZ"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer FROM adressen WHERE ( plz LIKE @Suchtext) AND art = 0 AND mandant = 1"
            Case "Ort"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer FROM adressen WHERE ( ort LIKE @Suchtext ) AND art = 0 AND mandant = 1"
            Case "Kundennummer"
                Suchtext_Var = $"%{Suchtext}%"
                Select_String = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer FROM adressen WHERE ( nummer LIKE @Suchtext ) AND art = 0 AND mandant = 1"
        End Select

        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand(Select_String, con)
                    cmd.Parameters.Add("@Suchtext", MySqlType.Text).Value = Suchtext_Var
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Suchen eines Kunden.{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Holt die ID eines Mitarbeiters
    ''' </summary>
    ''' <param name="Anmeldename">Anmeldename des Mitarbeiters</param>
    ''' <param name="Passwort">Passwort des Mitarbeiters</param>
    Public Function BekommeMitarbeiterID(Anmeldename As String, Passwort As String) As DataTable
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("select mit.mitarbeiter from mitarbeiter mit where mit.Anmeldename = @Anmeldename AND ((mit.Passwort is null AND CHAR_LENGTH(@Passwort) = 0) OR mit.passwort = @Passwort ) AND mit.Art = 0", con)
                    cmd.Parameters.Add("@Anmeldename", MySqlType.VarChar).Value = Anmeldename
                    cmd.Parameters.Add("@Passwort", MySqlType.Text).Value = Passwort
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen der MitarbeiterID.{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

#End Region

#Region "Termine"

    ''' <summary>
    ''' Lädt die Termine eines Mitarbeiters in einem Zeitraum
    ''' </summary>
    Public Function LadeTermine(MitarbeiterID As Integer, Optional dateVon As DateTime = Nothing, Optional dateBis As DateTime = Nothing) As DataTable
        Logging()
        Try
            Dim SELECT_String As String = String.Empty
            If dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                SELECT_String = "SELECT n.id as ID, n.starttime as Beginn, n.endtime as Ende, n.subject as Überschrift, n.notes as Notiz, n.XMitarbeiter as Ersteller, auf.auftrag as Auftrag, aa.bezeichnung as AufArt, pos.zaehler as Zähler, posa.bezeichnung as PosArt, pos.pbezeichnung as PosBezeichnung, n.Adresse as Adresse, Concat(mit.vorname, ' ', mit.NAME) AS Name, mit.Mitarbeiter as MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE mit.Mitarbeiter = @Mitarbeiter"
            ElseIf Not dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                SELECT_String = "SELECT n.id as ID, n.starttime as Beginn, n.endtime as Ende, n.subject as Überschrift, n.notes as Notiz, n.XMitarbeiter as Ersteller, auf.auftrag as Auftrag, aa.bezeichnung as AufArt, pos.zaehler as Zähler, posa.bezeichnung as PosArt, pos.pbezeichnung as PosBezeichnung, n.Adresse as Adresse, Concat(mit.vorname, ' ', mit.NAME) AS Name, mit.Mitarbeiter as MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE mit.Mitarbeiter = @Mitarbeiter AND n.Starttime > @DatumVon"
            ElseIf dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                SELECT_String = "SELECT n.id as ID, n.starttime as Beginn, n.endtime as Ende, n.subject as Überschrift, n.notes as Notiz, n.XMitarbeiter as Ersteller, auf.auftrag as Auftrag, aa.bezeichnung as AufArt, pos.zaehler as Zähler, posa.bezeichnung as PosArt, pos.pbezeichnung as PosBezeichnung, n.Adresse as Adresse, Concat(mit.vorname, ' ', mit.NAME) AS Name, mit.Mitarbeiter as MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE mit.Mitarbeiter = @Mitarbeiter AND n.Starttime < @DatumBis"
            ElseIf Not dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                SELECT_String = "SELECT n.id as ID, n.starttime as Beginn, n.endtime as Ende, n.subject as Überschrift, n.notes as Notiz, n.XMitarbeiter as Ersteller, auf.auftrag as Auftrag, aa.bezeichnung as AufArt, pos.zaehler as Zähler, posa.bezeichnung as PosArt, pos.pbezeichnung as PosBezeichnung, n.Adresse as Adresse, Concat(mit.vorname, ' ', mit.NAME) AS Name, mit.Mitarbeiter as MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE mit.Mitarbeiter = @Mitarbeiter AND n.Starttime BETWEEN @DatumVon AND @DatumBis"
            End If

            Using con As New MySqlConnection(BekommeConnectionString())
                con.Open()
                Using cmd As New MySqlCommand(SELECT_String, con)
                    cmd.Parameters.Add("@Mitarbeiter", MySqlType.Int).Value = MitarbeiterID
                    cmd.Parameters.Add("@DatumVon", MySqlType.Date).Value = dateVon
                    cmd.Parameters.Add("@DatumBis", MySqlType.Date).Value = dateBis
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Laden der Termine für MitarbeiterID:{MitarbeiterID}{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    Public Function LadeTermine(Optional dateVon As DateTime = Nothing, Optional dateBis As DateTime = Nothing) As DataTable
        Logging()
        Try
            Dim SELECT_String As String = String.Empty
            If dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                SELECT_String = "SELECT n.id as ID, n.starttime AS Beginn, n.endtime AS Ende, n.subject AS Überschrift, n.notes AS Notiz, n.XMitarbeiter as Ersteller, auf.auftrag AS Auftrag, aa.bezeichnung AS AufArt, pos.zaehler AS Zähler, posa.bezeichnung AS PosArt, pos.pbezeichnung AS PosBezeichnung, n.adresse AS Adresse, Concat(mit.vorname, ' ', mit.name) AS Name, mit.Mitarbeiter AS MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.adresse = adr.adresse"
            ElseIf Not dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                SELECT_String = "SELECT n.id as ID, n.starttime AS Beginn, n.endtime AS Ende, n.subject AS Überschrift, n.notes AS Notiz, n.XMitarbeiter as Ersteller, auf.auftrag AS Auftrag, aa.bezeichnung AS AufArt, pos.zaehler AS Zähler, posa.bezeichnung AS PosArt, pos.pbezeichnung AS PosBezeichnung, n.adresse AS Adresse, Concat(mit.vorname, ' ', mit.name) AS Name, mit.Mitarbeiter AS MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.adresse = adr.adresse WHERE n.Starttime > @DatumVon"
            ElseIf dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                SELECT_String = "SELECT n.id as ID, n.starttime AS Beginn, n.endtime AS Ende, n.subject AS Überschrift, n.notes AS Notiz, n.XMitarbeiter as Ersteller, auf.auftrag AS Auftrag, aa.bezeichnung AS AufArt, pos.zaehler AS Zähler, posa.bezeichnung AS PosArt, pos.pbezeichnung AS PosBezeichnung, n.adresse AS Adresse, Concat(mit.vorname, ' ', mit.name) AS Name, mit.Mitarbeiter AS MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.adresse = adr.adresse WHERE n.Starttime < @DatumBis"
            ElseIf Not dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                SELECT_String = "SELECT n.id as ID, n.starttime AS Beginn, n.endtime AS Ende, n.subject AS Überschrift, n.notes AS Notiz, n.XMitarbeiter as Ersteller, auf.auftrag AS Auftrag, aa.bezeichnung AS AufArt, pos.zaehler AS Zähler, posa.bezeichnung AS PosArt, pos.pbezeichnung AS PosBezeichnung, n.adresse AS Adresse, Concat(mit.vorname, ' ', mit.name) AS Name, mit.Mitarbeiter AS MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.adresse = adr.adresse WHERE n.Starttime BETWEEN @DatumVon AND @DatumBis"
            End If

            Using con As New MySqlConnection(BekommeConnectionString())
                con.Open()
                Using cmd As New MySqlCommand(SELECT_String, con)
                    cmd.Parameters.Add("@DatumVon", MySqlType.Date).Value = dateVon
                    cmd.Parameters.Add("@DatumBis", MySqlType.Date).Value = dateBis
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Laden der Termine für Alle:{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fragt eine Farbe ab (wird als Integer abgespeichert)
    ''' </summary>
    Public Function BekommeFarbeBeiID(MitarbeiterID As String) As Color
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("select farbe from mitarbeiter where mitarbeiter.mitarbeiter = @MitarbeiterID", con)
                    cmd.Parameters.Add("@MitarbeiterID", MySqlType.Int).Value = Convert.ToInt32(MitarbeiterID)
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Dim FarbeasInteger As Integer = 0
                            If Integer.TryParse(Convert.ToString(dt.Rows(0)(0)), FarbeasInteger) Then
                                Return System.Drawing.ColorTranslator.FromOle(FarbeasInteger)
                            Else
                                Return Nothing
                            End If
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Laden der Farbe für MitarbeiterID:{MitarbeiterID}{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Schreibt einen Termin in die Datenbank
    ''' </summary>
    ''' <param name="Art">Art des Termines, falls ein Auftrag, Kunde oder ähnliches im Termin hinterlegt werden soll</param>
    ''' <param name="Starttime">Terminanfang</param>
    ''' <param name="Endtime">Terminende</param>
    ''' <param name="Subject">Überschrift</param>
    ''' <param name="MitarbeiterIDErsteller">Ersteller des Termines</param>
    ''' <param name="MitarbeiterID">Mitarbeiter dem der Termin zugewiesen ist</param>
    ''' <param name="Notes">Notizen zum Termin</param>
    ''' <param name="Auftrag">Auftragsnummer</param>
    ''' <param name="Position">Positionnummer</param>
    ''' <param name="Adresse">Adresse</param>
    Public Sub SchreibeTerminInDatenbank(Art As frmMain.Art, Starttime As DateTime, Endtime As DateTime, Subject As String, MitarbeiterIDErsteller As Integer, MitarbeiterID As Integer, Notes As String, Auftrag As Integer, Position As Integer, Adresse As Integer)
        Logging()
        Try
            Dim INSERT_String As String = ""
            Select Case Art
                Case frmMain.Art.Auftrag
                    INSERT_String = "insert into ntermin (Keyfield, Starttime, Endtime, Subject, XMitarbeiter, Mitarbeiter, Notes, Auftrag, AFS_CHANGE_LOG) VALUES (@Keyfield, @Starttime, @Endtime, @Subject, @Mitarbeiter2, @Mitarbeiter, @Notes, @Auftrag, @Changelog)"
                Case frmMain.Art.Kunde
                    INSERT_String = "insert into ntermin (Keyfield, Starttime, Endtime, Subject, XMitarbeiter, Mitarbeiter, Notes, Adresse, AFS_CHANGE_LOG) VALUES (@Keyfield, @Starttime, @Endtime, @Subject, @Mitarbeiter2, @Mitarbeiter, @Notes, @Adresse, @Changelog)"
                Case frmMain.Art.Position
                    INSERT_String = "insert into ntermin (Keyfield, Starttime, Endtime, Subject, XMitarbeiter, Mitarbeiter, Notes, Position, AFS_CHANGE_LOG) VALUES (@Keyfield, @Starttime, @Endtime, @Subject, @Mitarbeiter2, @Mitarbeiter, @Notes, @Position, @Changelog)"
                Case Else
                    INSERT_String = "insert into ntermin (Keyfield, Starttime, Endtime, Subject, XMitarbeiter, Mitarbeiter, Notes, AFS_CHANGE_LOG) VALUES (@Keyfield, @Starttime, @Endtime, @Subject, @Mitarbeiter2, @Mitarbeiter, @Notes, @Changelog)"
            End Select


            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand(INSERT_String, con)
                    cmd.Parameters.Add("@Keyfield", MySqlType.VarChar).Value = Convert.ToString(Guid.NewGuid)
                    cmd.Parameters.Add("@Starttime", MySqlType.DateTime).Value = Starttime
                    cmd.Parameters.Add("@Endtime", MySqlType.DateTime).Value = Endtime
                    cmd.Parameters.Add("@Subject", MySqlType.VarChar).Value = Subject
                    cmd.Parameters.Add("@Mitarbeiter2", MySqlType.Text).Value = Convert.ToString(MitarbeiterIDErsteller)
                    cmd.Parameters.Add("@Mitarbeiter", MySqlType.Int).Value = MitarbeiterID
                    cmd.Parameters.Add("@Notes", MySqlType.Text).Value = Notes
                    cmd.Parameters.Add("@Changelog", MySqlType.Text).Value = $"{DateTime.Now.ToString("dd.MM.yyyy")} create by {Environment.UserName} on {Environment.MachineName}"
                    Select Case Art
                        Case frmMain.Art.Auftrag
                            cmd.Parameters.Add("@Auftrag", MySqlType.Int).Value = Auftrag
                        Case frmMain.Art.Kunde
                            cmd.Parameters.Add("@Adresse", MySqlType.Int).Value = Adresse
                        Case frmMain.Art.Position
                            cmd.Parameters.Add("@Position", MySqlType.Int).Value = Position
                    End Select

                    con.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            Select Case Art
                Case frmMain.Art.Auftrag
                    logger.Error($"Fehler beim Schreiben eines Termines mit Auftrag in die Datenbank.{Environment.NewLine}{ex.Message}")
                Case frmMain.Art.Kunde
                    logger.Error($"Fehler beim Schreiben eines Termines mit Kunde in die Datenbank.{Environment.NewLine}{ex.Message}")
                Case frmMain.Art.Position
                    logger.Error($"Fehler beim Schreiben eines Termines mit Position in die Datenbank.{Environment.NewLine}{ex.Message}")
                Case Else
                    logger.Error($"Fehler beim Schreiben eines Termines in die Datenbank.{Environment.NewLine}{ex.Message}")
            End Select
        End Try
    End Sub

    ''' <summary>
    ''' Holt zu einer Position den Auftrag
    ''' </summary>
    Public Function BekommeAuftragVonPosition(Zähler As String) As DataTable
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("select a.auftrag from auftrag a inner join positionen p on a.Auftrag = p.Auftrag where p.Zaehler = @Zähler", con)
                    cmd.Parameters.Add("@Zähler", MySqlType.Int).Value = Convert.ToInt32(Zähler)
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Aufrufen eines Auftrages von einer Position:{Zähler}{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Holt die Daten des letzten Termines
    ''' </summary>
    Public Function BekommeLetztenTermin(MitarbeiterID As Integer) As DataRow
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("SELECT n.ID, n.Starttime, n.Subject, n.Notes FROM ntermin n WHERE n.Starttime > CURRENT_TIMESTAMP() AND n.Mitarbeiter = @MitarbeiterID ORDER BY n.Starttime LIMIT 1", con)
                    cmd.Parameters.Add("@MitarbeiterID", MySqlType.Int).Value = MitarbeiterID
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            'Wenn keine Ergebnise zurück kommen, dann wird Nothing zurückgegeben
                            If dt.Rows.Count = 0 Then
                                Return Nothing
                            End If
                            Return FunktionenHelfer.PrüfeDatatable(dt).Rows(0)

                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen des letzten Termines von MitarbeiterID:{MitarbeiterID}{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' updatet einen gegebenen Termin
    ''' </summary>
    ''' <param name="TerminID">ID des Termines</param>
    ''' <param name="Subject">Überschrift des Termines</param>
    ''' <param name="Anfang">Beginn des Termines</param>
    ''' <param name="Notes">Notiz des Termines</param>
    ''' <param name="Dauer">Dauer des Termines</param>
    ''' <param name="Auftrag">Auftrag des Termines</param>
    ''' <param name="Adresse">Adresse des Termines</param>
    ''' <param name="Zähler">die Positionsnummer des Termines</param>
    ''' <param name="MitarbeiterID">ID des zugewiesenen Mitarbeiters</param>
    Public Sub UpdateTermin(TerminID As String, Subject As String, Anfang As DateTime, Notes As String, Dauer As TimeSpan, Auftrag As String, Adresse As String, Zähler As String, MitarbeiterID As String, MitarbeiterIDErsteller As Integer)
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("UPDATE ntermin SET Starttime = @Anfang, Endtime = @Ende, Subject = @Überschrift, Notes = @Notes, XMitarbeiter = @MitarbeiterID2, Mitarbeiter = @MitarbeiterID, Auftrag = @Auftrag, Position = @Position, Adresse = @Adresse, AFS_CHANGE_LOG = @Changelog WHERE ID = @TerminID", con)

                    cmd.Parameters.Add("@Anfang", MySqlType.DateTime).Value = Anfang
                    cmd.Parameters.Add("@Ende", MySqlType.DateTime).Value = Anfang.AddDays(Dauer.Days).AddHours(Dauer.Hours).AddMinutes(Dauer.Minutes).AddSeconds(Dauer.Seconds)
                    cmd.Parameters.Add("@Überschrift", MySqlType.VarChar).Value = Subject
                    cmd.Parameters.Add("@Notes", MySqlType.Text).Value = Notes
                    cmd.Parameters.Add("@MitarbeiterID2", MySqlType.Text).Value = MitarbeiterIDErsteller
                    cmd.Parameters.Add("@MitarbeiterID", MySqlType.Int).Value = Convert.ToInt32(MitarbeiterID)

                    If Auftrag IsNot Nothing Then
                        cmd.Parameters.Add("@Auftrag", MySqlType.Int).Value = Convert.ToInt32(Auftrag)
                    Else
                        cmd.Parameters.Add("@Auftrag", MySqlType.Int).Value = DBNull.Value
                    End If

                    If Zähler IsNot Nothing Then
                        cmd.Parameters.Add("@Position", MySqlType.Int).Value = Convert.ToInt32(Zähler)
                    Else
                        cmd.Parameters.Add("@Position", MySqlType.Int).Value = DBNull.Value
                    End If

                    If Adresse IsNot Nothing Then
                        cmd.Parameters.Add("@Adresse", MySqlType.Int).Value = Convert.ToInt32(Adresse)
                    Else
                        cmd.Parameters.Add("@Adresse", MySqlType.Int).Value = DBNull.Value
                    End If

                    cmd.Parameters.Add("@TerminID", MySqlType.Int).Value = Convert.ToInt32(TerminID)
                    cmd.Parameters.Add("@Changelog", MySqlType.Text).Value = String.Format("{0} create by {1} on {2}", DateTime.Now.ToString("dd.MM.yyyy"), Environment.UserName, Environment.MachineName)

                    con.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Updaten eines Termines:{TerminID}{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' löscht einen Termin
    ''' </summary>
    ''' <param name="TerminID">ID des Termines der gelöscht werden soll</param>
    Public Sub LöscheTermin(TerminID As String)
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("DELETE FROM ntermin WHERE ID=@Id", con)
                    cmd.Parameters.Add("@Id", MySqlType.Int).Value = Convert.ToInt32(TerminID)
                    con.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim löschen eines Termines:{TerminID}{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

#Region "Globale Termine"

    ''' <summary>
    ''' Bekommt die Usergruppe des angegebenen Mitarbeiters
    ''' </summary>
    Public Function BekommeUserGruppe(MitarbeiterID As Integer) As DataTable
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("select m.Sysop, m.`Fremde Termine einsehen`, m.`Fremde Termine bearbeiten`, m.Einstellungen from mitarbeiter m  where Mitarbeiter = @MitarbeiterID", con)
                    cmd.Parameters.Add("@MitarbeiterID", MySqlType.Int).Value = MitarbeiterID
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen der Usergruppe von MitarbeiterID:{MitarbeiterID}{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Bekommt den Mitarbeitername bei gegebener ID
    ''' </summary>
    ''' <param name="ID">ID des Mitarbeiters</param>
    ''' <remarks>Globale Termine</remarks>
    Public Function BekommeMitarbeiterVonID(ID As String) As String
        Logging()
        Try

            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("select CONCAT(Name, ' ', Vorname) as Name from mitarbeiter where mitarbeiter = @ID", con)
                    cmd.Parameters.Add("@ID", MySqlType.Int).Value = Convert.ToInt32(ID)
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return Convert.ToString(FunktionenHelfer.PrüfeDatatable(dt).Rows(0)(0))
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen des Mitarbeiters von ID:{ID}{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Bekommt den genauen Auftrag anhand der Nummer
    ''' </summary>
    ''' <param name="Auftrag">Nummer des Auftrag</param>
    ''' <remarks>Globale Termine</remarks>
    Public Function BekommeGenauenAuftrag(Auftrag As Integer) As DataTable
        Logging()
        Try

            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("SELECT pos.Pos AS Position, art.Artikelnummer AS Artikelnummer, art.Bezeichnung AS Bezeichnung, art.Einheit AS Einheit, pos.Anzahl AS Anzahl, pos.Preis AS Preis, IFNULL(pos.Rabatt, 0) AS Rabatt FROM positionen pos INNER JOIN artikel art ON pos.artikel = art.artikel WHERE pos.auftrag = @Auftrag ", con)
                    cmd.Parameters.Add("@Auftrag", MySqlType.Int).Value = Auftrag
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen eines Auftrages:{Auftrag}{Environment.NewLine}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Bekommt die genau Adresse anhand der Nummer
    ''' </summary>
    ''' <param name="Adresse">Nummer der Adresse</param>
    ''' <remarks>Globale Termine</remarks>
    Public Function BekommeGenaueAdresse(Adresse As Integer) As DataRow
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand("select Anrede, Firma1, Firma2, Vorname, Name, Titel, Strasse, Plz, Ort, Land, Telefon, Telefon2, Handy, adressen.`E-Mail` from adressen where Adresse = @Nummer", con)
                    cmd.Parameters.Add("@Nummer", MySqlType.Int).Value = Adresse
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt).Rows(0)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen einer Adresse:{Adresse}{Environment.NewLine}")
            Return Nothing
        End Try
    End Function

#End Region

#Region "Anzahl Termine"

    ''' <summary>
    ''' Bekommt die Anzahl der Termine in einem Zeitraum
    ''' </summary>
    Public Function AnzahlTermine(dateVon As DateTime, dateBis As DateTime, Optional MitarbeiterID As Integer = 0) As Integer
        Logging()
        Try
            Dim SELECT_String As String = String.Empty
            If MitarbeiterID = 0 Then
                If dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                    SELECT_String = "SELECT count(*) FROM ntermin "
                ElseIf Not dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                    SELECT_String = "SELECT count(*) FROM ntermin WHERE starttime > @DatumVon"
                ElseIf dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                    SELECT_String = "SELECT count(*) FROM ntermin WHERE starttime < @DatumBis"
                ElseIf Not dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                    SELECT_String = "SELECT count(*) FROM ntermin WHERE starttime BETWEEN @DatumVon AND @DatumBis"
                End If
            Else
                If dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                    SELECT_String = "SELECT count(*) FROM ntermin WHERE mitarbeiter = @Mitarbeiter "
                ElseIf Not dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                    SELECT_String = "SELECT count(*) FROM ntermin WHERE starttime > @DatumVon AND mitarbeiter = @Mitarbeiter"
                ElseIf dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                    SELECT_String = "SELECT count(*) FROM ntermin WHERE starttime < @DatumBis AND mitarbeiter = @Mitarbeiter"
                ElseIf Not dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                    SELECT_String = "SELECT count(*) FROM ntermin WHERE starttime BETWEEN @DatumVon AND @DatumBis AND mitarbeiter = @Mitarbeiter"
                End If
            End If

            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand(SELECT_String, con)
                    cmd.Parameters.Add("@Mitarbeiter", MySqlType.Int).Value = MitarbeiterID
                    cmd.Parameters.Add("@DatumVon", MySqlType.Date).Value = dateVon
                    cmd.Parameters.Add("@DatumBis", MySqlType.Date).Value = dateBis
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return Convert.ToInt32(FunktionenHelfer.PrüfeDatatable(dt).Rows(0)(0))
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen der Anzahl der Termine{Environment.NewLine}{ex.Message}")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Bekommt die Anzahl der Termine zu einem Suchtext
    ''' </summary>
    ''' <param name="Suchtext">Suchtext</param>
    Public Function AnzahlTermine(Suchtext As String, Was As String) As Integer
        Logging()
        Try
            Dim SELECT_String As String = String.Empty
            Dim Suchtext_Var = $"%{If(Suchtext.Equals(""), " ", Suchtext)}%"
            Select Case Was
                Case Nothing 'Suche nach allem
                    SELECT_String = "SELECT count(*) FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE (adr.Firma1 LIKE @Suchtext OR CONCAT(mit.vorname, ' ', mit.NAME) LIKE @Suchtext OR n.Subject LIKE @Suchtext OR n.Notes LIKE @Suchtext)"
                Case "Firma"
                    SELECT_String = "SELECT count(*) FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE adr.Firma1 LIKE @Suchtext"
                Case "Mitarbeiter"
                    SELECT_String = "SELECT count(*) FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE  CONCAT(mit.vorname, ' ', mit.NAME) LIKE @Suchtext "
                Case "Titel"
                    SELECT_String = "SELECT count(*) FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE  n.Subject LIKE @Suchtext "
                Case "Beschreibung"
                    SELECT_String = "SELECT count(*) FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE  n.Notes LIKE @Suchtext "
            End Select
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand(SELECT_String, con)
                    cmd.Parameters.Add("@Suchtext", MySqlType.VarChar).Value = Suchtext_Var
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return Convert.ToInt32(FunktionenHelfer.PrüfeDatatable(dt).Rows(0)(0))
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen der Anzahl der Termine{Environment.NewLine}{ex.Message}")
            Return 0
        End Try
    End Function

#End Region

#Region "Suche"

    ''' <summary>
    ''' Lädt einen Termin anhand seiner ID
    ''' </summary>
    ''' <param name="TerminID">ID des Termines</param>
    ''' <remarks>Suche</remarks>
    Public Function BekommeTerminBeiID(TerminID As Integer) As DataTable
        Logging()
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                con.Open()
                Using cmd As New MySqlCommand("SELECT n.id as ID, n.starttime as Beginn, n.endtime as Ende, n.subject as Überschrift, n.notes as Notiz, n.XMitarbeiter as Ersteller, auf.auftrag as Auftrag, aa.bezeichnung as AufArt, pos.zaehler as Zähler, posa.bezeichnung as PosArt, pos.pbezeichnung as PosBezeichnung, n.Adresse as Adresse, Concat(mit.vorname, ' ', mit.NAME) AS Name, mit.Mitarbeiter as MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE n.ID = @TerminID", con)
                    cmd.Parameters.Add("@TerminID", MySqlType.Int).Value = TerminID
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Laden des Termines{TerminID}{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sucht Termine anhand eines Suchtextes in möglichen Spalten
    ''' </summary>
    ''' <param name="Suchtext">Suchtext</param>
    ''' <param name="Was">Wonach gesucht werden (wird nach einem Limit gesucht werden alle möglichen Spalten durchsucht)</param>
    ''' <remarks>Suche</remarks>
    Public Function SucheTermine(Suchtext As String, Was As String) As DataTable
        Logging()
        Dim SELECT_String As String = String.Empty
        Dim Suchtext_Var = $"%{If(Suchtext.Equals(""), " ", Suchtext)}%"
        Select Case Was
            Case Nothing 'Suche nach allem
                SELECT_String = "SELECT n.id as ID, n.starttime as Beginn, n.endtime as Ende, n.subject as Überschrift, n.notes as Notiz, n.XMitarbeiter as Ersteller, auf.auftrag as Auftrag, aa.bezeichnung as AufArt, pos.zaehler as Zähler, posa.bezeichnung as PosArt, pos.pbezeichnung as PosBezeichnung, n.Adresse as Adresse, Concat(mit.vorname, ' ', mit.NAME) AS Name, mit.Mitarbeiter as MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE (adr.Firma1 LIKE @Suchtext OR CONCAT(mit.vorname, ' ', mit.NAME) LIKE @Suchtext OR n.Subject LIKE @Suchtext OR n.Notes LIKE @Suchtext)"
            Case "Firma"
                SELECT_String = "SELECT n.id as ID, n.starttime as Beginn, n.endtime as Ende, n.subject as Überschrift, n.notes as Notiz, n.XMitarbeiter as Ersteller, auf.auftrag as Auftrag, aa.bezeichnung as AufArt, pos.zaehler as Zähler, posa.bezeichnung as PosArt, pos.pbezeichnung as PosBezeichnung, n.Adresse as Adresse, Concat(mit.vorname, ' ', mit.NAME) AS Name, mit.Mitarbeiter as MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE adr.Firma1 LIKE @Suchtext"
            Case "Mitarbeiter"
                SELECT_String = "SELECT n.id as ID, n.starttime as Beginn, n.endtime as Ende, n.subject as Überschrift, n.notes as Notiz, n.XMitarbeiter as Ersteller, auf.auftrag as Auftrag, aa.bezeichnung as AufArt, pos.zaehler as Zähler, posa.bezeichnung as PosArt, pos.pbezeichnung as PosBezeichnung, n.Adresse as Adresse, Concat(mit.vorname, ' ', mit.NAME) AS Name, mit.Mitarbeiter as MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE  CONCAT(mit.vorname, ' ', mit.NAME) LIKE @Suchtext "
            Case "Titel"
                SELECT_String = "SELECT n.id as ID, n.starttime as Beginn, n.endtime as Ende, n.subject as Überschrift, n.notes as Notiz, n.XMitarbeiter as Ersteller, auf.auftrag as Auftrag, aa.bezeichnung as AufArt, pos.zaehler as Zähler, posa.bezeichnung as PosArt, pos.pbezeichnung as PosBezeichnung, n.Adresse as Adresse, Concat(mit.vorname, ' ', mit.NAME) AS Name, mit.Mitarbeiter as MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE  n.Subject LIKE @Suchtext "
            Case "Beschreibung"
                SELECT_String = "SELECT n.id as ID, n.starttime as Beginn, n.endtime as Ende, n.subject as Überschrift, n.notes as Notiz, n.XMitarbeiter as Ersteller, auf.auftrag as Auftrag, aa.bezeichnung as AufArt, pos.zaehler as Zähler, posa.bezeichnung as PosArt, pos.pbezeichnung as PosBezeichnung, n.Adresse as Adresse, Concat(mit.vorname, ' ', mit.NAME) AS Name, mit.Mitarbeiter as MitarbeiterID FROM ntermin n LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag LEFT JOIN positionen pos ON n.position = pos.zaehler LEFT JOIN auftrag_art aa ON auf.art = aa.art LEFT JOIN pos_art posa ON pos.art = posa.art LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter LEFT JOIN adressen adr ON n.Adresse = adr.Adresse WHERE  n.Notes LIKE @Suchtext "
        End Select
        Try
            Using con As New MySqlConnection(BekommeConnectionString())
                Using cmd As New MySqlCommand(SELECT_String, con)
                    cmd.Parameters.Add("@Suchtext", MySqlType.VarChar).Value = Suchtext_Var
                    Using da As New MySqlDataAdapter(cmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return FunktionenHelfer.PrüfeDatatable(dt)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Suchen der Termine{String.Format("{0}:{1}", Was, Suchtext)}{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

#End Region

#End Region

End Module
