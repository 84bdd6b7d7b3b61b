Imports System.Data.SqlClient
Module MSSQL
    ''' <summary>
    ''' Shared NLog logger named "MSSQL". It stays Nothing until Logging has run, which is why every
    ''' public method calls Logging before any path that can reach logger.Error.
    ''' </summary>
    Dim logger As NLog.Logger

    ''' <summary>
    ''' Reassigns the logging setup on every call: it replaces the NLog configuration with the one
    ''' returned by LoggingHelfer.BekommeKonfiguration, then fetches the "MSSQL" logger into the
    ''' shared field. It runs at the start of every public method, so the configuration is set again
    ''' before each database call.
    ''' </summary>
    Private Sub Logging()
        ' Assigning LogManager.Configuration affects all NLog loggers in the process, not only the
        ' one fetched on the next line.
        NLog.LogManager.Configuration = LoggingHelfer.BekommeKonfiguration()
        logger = NLog.LogManager.GetLogger("MSSQL")
    End Sub

    ''' <summary>
    ''' Gibt den Connectionstring zurück
    ''' </summary>
    ''' <returns>Connectionstring</returns>
    Private Function BekommeConnectionString() As String
        ' Builds the connection string anew on each call from four settings read through
        ' AppConfigHelfer; the setting named "Tabelle" supplies the Database keyword. User Id and
        ' Password select SQL Server authentication. The collection initializer calls the
        ' builder's Add for each pair, so an unrecognised keyword would throw ArgumentException
        ' here. Callers create their SqlConnection inside their own Try, so such an exception is
        ' logged by the calling method.
        Dim Connectionstringbuilder As New SqlConnectionStringBuilder From {
                {"Server", AppConfigHelfer.ReadConfigValue("Server")},
                {"Database", AppConfigHelfer.ReadConfigValue("Tabelle")},
                {"User Id", AppConfigHelfer.ReadConfigValue("Benutzer")},
                {"Password", AppConfigHelfer.ReadConfigValue("Passwort")}
            }

        ' ConnectionString renders the four pairs as one keyword=value text, ready to hand to New
        ' SqlConnection.
        Return Connectionstringbuilder.ConnectionString
    End Function

    ''' <summary>
    ''' Maskiert die Platzhalterzeichen eines LIKE-Vergleichs
    ''' </summary>
    ''' <param name="Wert">Wert</param>
    ''' <returns>Maskierter Wert</returns>
    Private Function MaskiereLikeZeichen(Wert As String) As String
        ' Makes a value match literally inside a SQL Server LIKE by wrapping each special
        ' character in brackets, which LIKE reads as a one-character set. Nothing is passed back
        ' unchanged so the Replace chain below is never called on a null reference.
        If Wert Is Nothing Then
            Return Nothing
        End If
        ' The order matters: "[" is replaced first, because the later replacements insert brackets
        ' of their own. Trace for "a%b_": the first step changes nothing, "%" then becomes "[%]"
        ' giving "a[%]b_", and "_" becomes "[_]" giving "a[%]b[_]". Were "[" handled last, the
        ' brackets just added would be escaped again; "[%]" would turn into "[[]%]", which LIKE no
        ' longer reads as a literal percent sign.
        Return Wert.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
    End Function

    ''' <summary>
    ''' Ruft die Tabellen ab
    ''' </summary>
    ''' <param name="conString">Connectionstring</param>
    ''' <returns>Datatable</returns>
    Public Function GetTables(conString As String) As DataTable
        ' Lists the names of the databases on the server reached by the given connection string,
        ' read from master.dbo.sysdatabases, so the rows are databases rather than tables. Server
        ' and credentials come entirely from the argument, not from BekommeConnectionString.
        Logging()
        Try
            Using connection As New SqlConnection(conString)
                ' The connection is opened explicitly here. SqlDataAdapter.Fill leaves an already
                ' open connection open, so it is closed only when the Using block disposes it.
                ' Most other query methods skip Open and let Fill open and close the connection
                ' itself.
                connection.Open()

                ' sysdatabases holds one row per database on the server, and only its name column
                ' is read.
                Using adapter As New SqlDataAdapter("SELECT name FROM master.dbo.sysdatabases", connection)
                    Using table As New DataTable
                        adapter.Fill(table)

                        ' Returning from inside the nested Using blocks still runs each Dispose on
                        ' the way out, so the connection is released on this path too.
                        Return FunktionenHelfer.PrüfeDatatable(table)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Only ex.Message is logged. The caller receives just Nothing and cannot tell a failed
            ' connection from any other error.
            logger.Error($"Die Datenbanktabellen konnten nicht abgerufen werden.{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gibt alle Mitarbeiter zurück
    ''' </summary>
    ''' <returns>Datatable</returns>
    Public Function BekommeMitarbeiter() As DataTable
        ' Loads employees from the mitarbeiter table with columns renamed for display. Rows are
        ' kept only when art is 0 and both first and last name are non-empty. Because NOT (x = '')
        ' is unknown rather than true when x is NULL, rows with a NULL first or last name are
        ' dropped as well. The list is sorted by login name.
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                ' Fixed text with no parameters. The pieces joined with & form one statement, and
                ' the trailing space of each piece keeps the keywords apart.
                Using adapter As New SqlDataAdapter("SELECT mit.Anmeldename as Anmeldename, mit.Vorname as Vorname, mit.Name as Nachname, mit.mitarbeiter, mit.[E-Mail], mit.UserGruppe " & "FROM mitarbeiter mit " & "WHERE NOT mit.vorname = '' AND NOT mit.Name = '' " & "AND art = 0 " & "ORDER BY anmeldename ASC", connection)

                    Using table As New DataTable
                        adapter.Fill(table)
                        Return FunktionenHelfer.PrüfeDatatable(table)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Die Mitarbeiter konnten nicht abgerufen werden.{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    Public Function Einloggen(Name As String, Passwort As String) As Boolean
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                ' COLLATE latin1_general_cs_as makes both comparisons case- and accent-sensitive
                ' whatever the column collation is, so "Meier" and "meier" are different login
                ' names, and the same holds for passwords. An explicit COLLATE on one LIKE operand
                ' decides the collation of the whole comparison.
                Using sqlcommand As New SqlCommand("SELECT mit.mitarbeiter, mit.anmeldename, mit.passwort FROM mitarbeiter mit WHERE mit.anmeldename = @Anmeldename COLLATE latin1_general_cs_as AND ((mit.passwort is null AND DATALENGTH(@Passwort) = 0) OR mit.passwort like @Passwort COLLATE latin1_general_cs_as) and mit.Art = 0", connection)
                    sqlcommand.Parameters.Add("@Anmeldename", SqlDbType.VarChar).Value = Name
                    ' The password goes through MaskiereLikeZeichen before binding. Without it, an
                    ' input of "%" would match any non-NULL stored password.
                    sqlcommand.Parameters.Add("@Passwort", SqlDbType.Text).Value = MaskiereLikeZeichen(Passwort)

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            ' Exactly one row is required, so a login name that appears twice
                            ' among active employees with the same password is refused rather than
                            ' admitted.
                            If table.Rows.Count = 1 Then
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
    ''' Searches orders joined with their order type and their address through adresse1. Both joins
    ''' are INNER, so an order missing either is not found. GenaueSuche names the single column to
    ''' search, and Nothing searches order number, process number, amount, company and customer
    ''' number at once. Select Case compares strings with VB's =, where Nothing and "" are equal, so
    ''' an empty GenaueSuche also takes the Case Nothing branch. Any other unlisted value leaves
    ''' Abfrage empty, so running the command fails and the method logs and returns Nothing.
    ''' </summary>
    Public Function SucheAuftrag(Suchtext As String, GenaueSuche As String) As DataTable
        Logging()

        Dim Abfrage As String = String.Empty
        Dim Suchbegriff As String = " "
        Select Case GenaueSuche
            Case Nothing
                ' This line runs before the Try, so in this branch a Nothing Suchtext throws
                ' NullReferenceException to the caller instead of being logged. An empty text is
                ' replaced by a space, giving the pattern "% %", which matches only values
                ' containing a space; any other text t becomes "%t%", a contains-match. The text
                ' does not go through MaskiereLikeZeichen, so % and _ typed by the user still act
                ' as wildcards.
                Suchbegriff = $"%{If(Suchtext.Equals(""), " ", Suchtext)}%"
                ' The broad query has no Netto column, unlike the single-column variants, so
                ' callers get a different column set depending on GenaueSuche.
                Abfrage = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE ( auftrag.auftrag LIKE @Suchtext OR auftrag.vorgangsnummer LIKE @Suchtext OR auftrag.betrag LIKE @Suchtext OR adressen.firma1 LIKE @Suchtext OR adressen.nummer LIKE @Suchtext ) ORDER BY auftrag.auftrag ASC "
            Case "Auftrag"
                ' The single-column branches wrap the text in % without the empty-text
                ' substitution. An empty or Nothing Suchtext yields "%%", which matches every
                ' non-NULL value of the column.
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, auftrag.netto AS Netto, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE ( auftrag.auftrag like @Suchtext) ORDER BY auftrag.auftrag ASC "
            Case "Vorgangsnummer"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, auftrag.netto AS Netto, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE ( auftrag.Vorgangsnummer like @Suchtext) ORDER BY auftrag.Vorgangsnummer ASC "
            Case "Datum"
                ' The date search binds the raw text rather than a pattern. It is sent below as a
                ' DateTime parameter, so the text must convert to a date, or the command fails and
                ' the method returns Nothing.
                Suchbegriff = Suchtext
                ' DATEDIFF(day, ...) = 0 holds when the order date falls on the same calendar day
                ' as the given value, whatever the times of day.
                Abfrage = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, auftrag.netto AS Netto, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE Datediff(day, auftrag.vorgangsdatum, @Suchtext) = 0  ORDER BY auftrag.Auftrag ASC "
            Case "Firma"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, auftrag.netto AS Netto, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE ( adressen.firma1 like @Suchtext) ORDER BY adressen.firma1 ASC"
            Case "Kundennummer"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT auftrag.auftrag AS Auftrag, auftrag.vorgangsnummer AS Vorgangsnummer, auftrag.vorgangsdatum AS Datum, auftrag.betrag AS Betrag, auftrag.netto AS Netto, adressen.firma1 AS Firma, adressen.nummer AS Kundennummer FROM auftrag INNER JOIN auftrag_art ON auftrag.art = auftrag_art.art INNER JOIN adressen ON auftrag.adresse1 = adressen.adresse WHERE ( adressen.nummer like @Suchtext) ORDER BY adressen.nummer ASC"
        End Select

        Try
            Using connection As New SqlConnection(BekommeConnectionString())
                Using sqlcommand As New SqlCommand(Abfrage, connection)
                    ' The parameter type must follow the branch chosen above: the date query needs
                    ' DateTime for DATEDIFF, and every LIKE query gets Text. The Is Nothing test
                    ' comes first because calling Equals on a Nothing reference would throw. An
                    ' empty GenaueSuche falls to the final Else and also gets Text.
                    If GenaueSuche Is Nothing Then
                        sqlcommand.Parameters.Add("@Suchtext", SqlDbType.Text).Value = Suchbegriff
                    ElseIf GenaueSuche.Equals("Datum") Then
                        sqlcommand.Parameters.Add("@Suchtext", SqlDbType.DateTime).Value = Suchbegriff
                    Else
                        sqlcommand.Parameters.Add("@Suchtext", SqlDbType.Text).Value = Suchbegriff
                    End If

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)
                            Return FunktionenHelfer.PrüfeDatatable(table)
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
    ''' Searches order positions together with their order, order type, address and position type.
    ''' All four joins are INNER, so a position missing any of them is not found, and the address
    ''' comes from the position's own adresse column, not from the order. GenaueSuche selects the
    ''' column as in SucheAuftrag. Nothing or "" searches order number, order type name, company,
    ''' customer number, postcode, position text and the position counter together. An unlisted
    ''' value ends in a logged failure and Nothing.
    ''' </summary>
    Public Function SuchePositionen(Suchtext As String, GenaueSuche As String) As DataTable
        Logging()

        Dim Abfrage As String = String.Empty
        Dim Suchbegriff As String = " "
        Select Case GenaueSuche
            Case Nothing
                ' As in SucheAuftrag, Suchtext must not be Nothing in this branch because the
                ' check runs before the Try, and an empty text becomes "% %", which matches only
                ' values containing a space.
                Suchbegriff = $"%{If(Suchtext.Equals(""), " ", Suchtext)}%"
                Abfrage = "SELECT auf.Auftrag as Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter" & " FROM positionen pos" & " INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag" & " INNER JOIN auftrag_art aufa ON auf.art = aufa.art" & " INNER JOIN adressen ad ON pos.adresse = ad.adresse" & " INNER JOIN pos_art pa ON pos.art = pa.art" & " WHERE " & "(pos.auftrag LIKE @Suchtext OR aufa.bezeichnung LIKE @Suchtext OR ad.firma1 LIKE @Suchtext OR ad.nummer LIKE @Suchtext OR ad.plz LIKE @Suchtext OR pos.pbezeichnung LIKE @Suchtext OR pos.zaehler LIKE @Suchtext)" & " ORDER BY pos.Zaehler ASC"
            Case "Auftrag"
                Suchbegriff = $"%{Suchtext}%"
                ' In the single-column branches a Nothing or empty Suchtext gives "%%", so every
                ' position with a non-NULL value in that column comes back.
                Abfrage = "SELECT auf.Auftrag AS Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter" & " FROM positionen pos" & " INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag" & " INNER JOIN auftrag_art aufa ON auf.art = aufa.art" & " INNER JOIN adressen ad ON pos.adresse = ad.adresse" & " INNER JOIN pos_art pa ON pos.art = pa.art" & " WHERE " & "(pos.auftrag LIKE @Suchtext )" & " ORDER BY auf.Auftrag ASC"
            Case "Firma"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT auf.Auftrag AS Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter" & " FROM positionen pos" & " INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag" & " INNER JOIN auftrag_art aufa ON auf.art = aufa.art" & " INNER JOIN adressen ad ON pos.adresse = ad.adresse" & " INNER JOIN pos_art pa ON pos.art = pa.art" & " WHERE " & "(ad.Firma1 LIKE @Suchtext )" & " ORDER BY ad.Firma1 ASC"
            Case "Kundennummer"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT auf.Auftrag AS Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter" & " FROM positionen pos" & " INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag" & " INNER JOIN auftrag_art aufa ON auf.art = aufa.art" & " INNER JOIN adressen ad ON pos.adresse = ad.adresse" & " INNER JOIN pos_art pa ON pos.art = pa.art" & " WHERE " & "(ad.Nummer LIKE @Suchtext )" & " ORDER BY ad.Nummer ASC "
            Case "Bezeichnung"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT auf.Auftrag AS Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter" & " FROM positionen pos" & " INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag" & " INNER JOIN auftrag_art aufa ON auf.art = aufa.art" & " INNER JOIN adressen ad ON pos.adresse = ad.adresse" & " INNER JOIN pos_art pa ON pos.art = pa.art" & " WHERE " & "(pos.pbezeichnung LIKE @Suchtext )" & " ORDER BY pos.pbezeichnung ASC"
            Case "Pos-Bezeichnung"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT auf.Auftrag AS Auftrag, aufa.bezeichnung AS Art, ad.firma1 AS Firma, ad.nummer AS Kundennummer, pos.pbezeichnung AS Bezeichnung, pa.bezeichnung AS 'Pos-Bezeichnung', pos.anzahl AS Anzahl, pos.Preis, pos.zaehler AS Counter" & " FROM positionen pos" & " INNER JOIN auftrag auf ON pos.auftrag = auf.auftrag" & " INNER JOIN auftrag_art aufa ON auf.art = aufa.art" & " INNER JOIN adressen ad ON pos.adresse = ad.adresse" & " INNER JOIN pos_art pa ON pos.art = pa.art" & " WHERE " & "(pa.Bezeichnung LIKE @Suchtext )" & " ORDER BY pa.Bezeichnung ASC"
        End Select

        Try
            Using connection As New SqlConnection(BekommeConnectionString())
                Using sqlcommand As New SqlCommand(Abfrage, connection)
                    ' Every branch binds @Suchtext as Text. There is no date search for positions,
                    ' so no type switch is needed as in SucheAuftrag.
                    sqlcommand.Parameters.Add("@Suchtext", SqlDbType.Text).Value = Suchbegriff

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            Return FunktionenHelfer.PrüfeDatatable(table)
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
    ''' Searches the adressen table only, and every variant restricts it to art = 0 and mandant = 1.
    ''' GenaueSuche picks one column. Nothing or "" searches all eight listed columns at once, and
    ''' an unlisted value ends in a logged failure and Nothing. The queries have no ORDER BY, so row
    ''' order is left to the server.
    ''' </summary>
    Public Function SucheKunde(Suchtext As String, GenaueSuche As String) As DataTable
        Logging()
        Dim Abfrage As String = String.Empty
        Dim Suchbegriff As String = " "
        Select Case GenaueSuche
            Case Nothing
                ' As in the other searches, Suchtext must not be Nothing in this branch and an
                ' empty text becomes "% %". The single-column branches below accept Nothing and
                ' then match every non-NULL value.
                Suchbegriff = $"%{If(Suchtext.Equals(""), " ", Suchtext)}%"
                ' The OR list is bracketed so that the art and mandant filters apply to every
                ' alternative. Without the parentheses AND would bind tighter, and those filters
                ' would cover only the last OR term.
                Abfrage = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer " & "FROM adressen " & "WHERE" & " ( name LIKE @Suchtext " & "OR adresse LIKE @Suchtext " & "OR vorname LIKE @Suchtext " & "OR firma1 LIKE @Suchtext " & "OR strasse LIKE @Suchtext " & "OR plz LIKE @Suchtext " & "OR ort LIKE @Suchtext " & "OR nummer LIKE @Suchtext " & ") " & "AND art = 0 " & "AND mandant = 1"
            Case "Adresse"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer " & "FROM adressen " & "WHERE" & " ( adresse LIKE @Suchtext) " & "AND art = 0 " & "AND mandant = 1"
            Case "Name"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer " & "FROM adressen " & "WHERE" & " ( NAME LIKE @Suchtext ) " & "AND art = 0 " & "AND mandant = 1"
            Case "Vorname"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer " & "FROM adressen " & "WHERE" & " ( vorname LIKE @Suchtext ) " & "AND art = 0 " & "AND mandant = 1"
            Case "Firma"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer " & "FROM adressen " & "WHERE" & " ( firma1 LIKE @Suchtext) " & "AND art = 0 " & "AND mandant = 1"
            ' The GenaueSuche key is "Straße" with ß, the same as the result alias, while the
            ' column searched is strasse.
            Case "Straße"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer " & "FROM adressen " & "WHERE" & " ( strasse LIKE @Suchtext ) " & "AND art = 0 " & "AND mandant = 1"
            Case "PLZ"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer " & "FROM adressen " & "WHERE" & " ( plz LIKE @Suchtext) " & "AND art = 0 " & "AND mandant = 1"
            Case "Ort"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer " & "FROM adressen " & "WHERE" & " ( ort LIKE @Suchtext ) " & "AND art = 0 " & "AND mandant = 1"
            ' The key "Kundennummer" searches the nummer column, which the result shows under the
            ' alias Nummer.
            Case "Kundennummer"
                Suchbegriff = $"%{Suchtext}%"
                Abfrage = "SELECT adresse AS Adresse, name AS Name, vorname AS Vorname, firma1 AS Firma, strasse AS Straße, plz AS PLZ, ort AS Ort, nummer AS Nummer " & "FROM adressen " & "WHERE" & " ( nummer LIKE @Suchtext ) " & "AND art = 0 " & "AND mandant = 1"
        End Select

        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand(Abfrage, connection)
                    sqlcommand.Parameters.Add("@Suchtext", SqlDbType.Text).Value = Suchbegriff

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)
                            Return FunktionenHelfer.PrüfeDatatable(table)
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
    ''' Returns the mitarbeiter ID for a login name and password as a one-column table, applying the
    ''' same NULL-password and escaped-LIKE rules as Einloggen. Unlike Einloggen, it sets no
    ''' COLLATE, so both comparisons follow the columns' own collation. It also does not check the
    ''' row count: every matching row goes to FunktionenHelfer.PrüfeDatatable.
    ''' </summary>
    Public Function BekommeMitarbeiterID(Anmeldename As String, Passwort As String) As DataTable
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString())
                Using sqlcommand As New SqlCommand("select mit.mitarbeiter from mitarbeiter mit where mit.Anmeldename = @Anmeldename AND ((mit.Passwort is null AND DATALENGTH(@Passwort) = 0) or mit.passwort like @Passwort) AND mit.Art = 0", connection)
                    sqlcommand.Parameters.Add("@Anmeldename", SqlDbType.VarChar).Value = Anmeldename
                    sqlcommand.Parameters.Add("@Passwort", SqlDbType.Text).Value = MaskiereLikeZeichen(Passwort)
                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            Return FunktionenHelfer.PrüfeDatatable(table)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen der MitarbeiterID.{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads one employee's appointments with order, order type, position, position type, employee
    ''' name and address joined in. Every join is LEFT, so appointments without an order, position
    ''' or address still appear with NULLs in those columns. The WHERE on mit.Mitarbeiter still
    ''' drops appointments whose employee row is missing, because the LEFT JOIN leaves that column
    ''' NULL for them. Four query texts cover no date bound, only a start, only an end, and both.
    ''' </summary>
    Public Function LadeTermine(MitarbeiterID As Integer, Optional dateVon As Date = Nothing, Optional dateBis As Date = Nothing) As DataTable
        Logging()
        Try
            Dim Abfrage As String = ""
            ' Date's Nothing is DateTime.MinValue, so Equals(Nothing) tests for that exact value.
            ' A caller therefore cannot pass it as a real bound; it always means the bound is
            ' absent.
            If dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE mit.Mitarbeiter = @Mitarbeiter"
            ElseIf Not dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                ' With only a start, the comparison is strict. @DatumVon is bound as
                ' SqlDbType.Date, so the bound is midnight at the start of dateVon: an appointment
                ' starting exactly at that midnight is excluded, and one later that day is
                ' included.
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE mit.Mitarbeiter = @Mitarbeiter AND n.Starttime > @DatumVon"
            ElseIf dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                ' With only an end, n.Starttime < @DatumBis is strict too, and the bound is
                ' midnight at the start of dateBis, so appointments on the end day itself are not
                ' returned.
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE mit.Mitarbeiter = @Mitarbeiter AND n.Starttime < @DatumBis"
            ElseIf Not dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                ' BETWEEN includes both ends, but with Date-typed bounds the upper end is midnight
                ' at the start of dateBis. An appointment at any later time on that day falls
                ' outside the range.
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE mit.Mitarbeiter = @Mitarbeiter AND n.Starttime BETWEEN @DatumVon AND @DatumBis"
            End If

            Using connection As New SqlConnection(BekommeConnectionString())
                ' Opened explicitly, so Fill uses the open connection as it is and the Using block
                ' closes it.
                connection.Open()
                Using sqlcommand As New SqlCommand(Abfrage, connection)
                    If Not MitarbeiterID.Equals("Alle") Then
                        sqlcommand.Parameters.Add("@Mitarbeiter", SqlDbType.Int).Value = MitarbeiterID
                    End If
                    ' Both date parameters are added in every case, including branches whose SQL
                    ' does not mention them. SQL Server accepts unused parameters in a
                    ' parameterized batch, so one binding block serves all four query texts.
                    sqlcommand.Parameters.Add("@DatumVon", SqlDbType.Date).Value = dateVon
                    sqlcommand.Parameters.Add("@DatumBis", SqlDbType.Date).Value = dateBis

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            Return FunktionenHelfer.PrüfeDatatable(table)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Laden der Termine für MitarbeiterID:{MitarbeiterID}{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads the appointments of all employees with the same columns, joins and date-bound rules as
    ''' the overload taking MitarbeiterID. Only the employee filter is absent, so appointments
    ''' without a matching employee row are included here with NULL name and ID. A call with no
    ''' arguments resolves to this overload, because the other one requires MitarbeiterID.
    ''' </summary>
    Public Function LadeTermine(Optional dateVon As Date = Nothing, Optional dateBis As Date = Nothing) As DataTable
        Logging()
        Try
            Dim Abfrage As String = ""
            If dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                ' No WHERE clause at all: without bounds, every appointment in ntermin is
                ' returned.
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse"
            ElseIf Not dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE n.Starttime > @DatumVon"
            ElseIf dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE n.Starttime < @DatumBis"
            ElseIf Not dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE n.Starttime BETWEEN @DatumVon AND @DatumBis"
            End If

            Using connection As New SqlConnection(BekommeConnectionString())
                connection.Open()
                Using sqlcommand As New SqlCommand(Abfrage, connection)
                    ' As in the other overload, both date parameters are always bound, and the
                    ' Date type drops any time of day from dateVon and dateBis.
                    sqlcommand.Parameters.Add("@DatumVon", SqlDbType.Date).Value = dateVon
                    sqlcommand.Parameters.Add("@DatumBis", SqlDbType.Date).Value = dateBis

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            Return FunktionenHelfer.PrüfeDatatable(table)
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
    ''' Gibt eine Farbe zurück welche für die ID festlegt ist
    ''' </summary>
    ''' <param name="MitarbeiterID">MitarbeiterID aus unserer Mitarbeitertabelle</param>
    ''' <returns>Falls festgelegt Farbig, sonst Weiß</returns>
    Public Function BekommeFarbeBeiID(MitarbeiterID As String) As Color
        ' Reads the farbe column of one employee and turns it into a Color. Convert.ToInt32 on the
        ' text ID runs inside the Try, as does table.Rows(0). A non-numeric ID, an ID with no row
        ' and any database error therefore all end in the Catch and give Color.White.
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString())
                Using sqlcommand As New SqlCommand("select farbe from mitarbeiter where mitarbeiter.mitarbeiter = @MitarbeiterID", connection)
                    sqlcommand.Parameters.Add("@MitarbeiterID", SqlDbType.Int).Value = Convert.ToInt32(MitarbeiterID)
                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            Dim Farbe As Integer = 0
                            ' A NULL farbe arrives as DBNull, which Convert.ToString turns into
                            ' "". TryParse then fails, and White is returned.
                            If Integer.TryParse(Convert.ToString(table.Rows(0).Item(0)), Farbe) Then
                                ' ColorTranslator.FromOle reads the integer as an OLE color with
                                ' red in the lowest byte. A stored 255 gives red, and 16711680
                                ' (hex FF0000) gives blue.
                                Return ColorTranslator.FromOle(Farbe)
                            Else
                                Return Color.White
                            End If
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Laden der Farbe für MitarbeiterID:{MitarbeiterID}{Environment.NewLine}{ex.Message}")
            Return Color.White
        End Try
    End Function

    ''' <summary>
    ''' Inserts one appointment into ntermin. Art decides which link column is written: Auftrag,
    ''' Adresse or Position, while any other value writes the appointment without a link. The
    ''' matching parameter is added later by a second Select Case on the same Art, so the two Select
    ''' blocks must stay in step. Failures are only logged, so the caller cannot tell whether the
    ''' row was written.
    ''' </summary>
    Public Sub SchreibeTerminInDatenbank(Art As frmMain.Art, Starttime As DateTime, Endtime As DateTime,
                                     Subject As String, MitarbeiterIDErsteller As Integer, MitarbeiterID As Integer,
                                     Notes As String, Auftrag As Integer, Position As Integer, Adresse As Integer)
        Logging()
        Try
            Dim Abfrage As String = ""
            Select Case Art
                Case frmMain.Art.Auftrag
                    ' @Mitarbeiter2 fills XMitarbeiter, the creator, and @Mitarbeiter fills the
                    ' assigned employee. The column list and the VALUES list must pair up one to
                    ' one in this order.
                    Abfrage = "insert into ntermin (Keyfield, Starttime, Endtime, Subject, XMitarbeiter, Mitarbeiter, Notes, Auftrag, AFS_CHANGE_LOG) " &
                                              "VALUES (@Keyfield, @Starttime, @Endtime, @Subject, @Mitarbeiter2, @Mitarbeiter, @Notes, @Auftrag, @Changelog)"
                Case frmMain.Art.Kunde
                    Abfrage = "insert into ntermin (Keyfield, Starttime, Endtime, Subject, XMitarbeiter, Mitarbeiter, Notes, Adresse, AFS_CHANGE_LOG) " &
                                              "VALUES (@Keyfield, @Starttime, @Endtime, @Subject, @Mitarbeiter2, @Mitarbeiter, @Notes, @Adresse, @Changelog)"
                Case frmMain.Art.Position
                    Abfrage = "insert into ntermin (Keyfield, Starttime, Endtime, Subject, XMitarbeiter, Mitarbeiter, Notes, Position, AFS_CHANGE_LOG) " &
                                              "VALUES (@Keyfield, @Starttime, @Endtime, @Subject, @Mitarbeiter2, @Mitarbeiter, @Notes, @Position, @Changelog)"
                Case Else
                    Abfrage = "insert into ntermin (Keyfield, Starttime, Endtime, Subject, XMitarbeiter, Mitarbeiter, Notes, AFS_CHANGE_LOG) " &
                                              "VALUES (@Keyfield, @Starttime, @Endtime, @Subject, @Mitarbeiter2, @Mitarbeiter, @Notes, @Changelog)"
            End Select

            Using connection As New SqlConnection(BekommeConnectionString())
                Using sqlcommand As New SqlCommand(Abfrage, connection)
                    ' Keyfield gets a fresh GUID in text form on each insert, so two calls with
                    ' identical data still write different Keyfield values.
                    sqlcommand.Parameters.Add("@Keyfield", SqlDbType.VarChar).Value = Convert.ToString(Guid.NewGuid)
                    sqlcommand.Parameters.Add("@Starttime", SqlDbType.DateTime).Value = Starttime
                    sqlcommand.Parameters.Add("@Endtime", SqlDbType.DateTime).Value = Endtime
                    sqlcommand.Parameters.Add("@Subject", SqlDbType.VarChar).Value = Subject
                    ' The creator ID is bound as text, while the assigned employee below is bound
                    ' as Int; UpdateTermin binds the two the same way.
                    sqlcommand.Parameters.Add("@Mitarbeiter2", SqlDbType.Text).Value = Convert.ToString(MitarbeiterIDErsteller)
                    sqlcommand.Parameters.Add("@Mitarbeiter", SqlDbType.Int).Value = MitarbeiterID
                    sqlcommand.Parameters.Add("@Notes", SqlDbType.Text).Value = Notes
                    ' The change-log entry is today's date as dd.MM.yyyy, the Windows user name
                    ' and the machine name, in the form "<day>.<month>.<year> create by <user> on
                    ' <machine>". UpdateTermin writes the same pattern.
                    sqlcommand.Parameters.Add("@Changelog", SqlDbType.Text).Value = String.Format("{0} create by {1} on {2}", DateTime.Now.ToString("dd.MM.yyyy"), Environment.UserName, Environment.MachineName)
                    ' Only the parameter that the chosen SQL text refers to is added. For an
                    ' unlisted Art none is added, which fits the fourth insert text.
                    Select Case Art
                        Case frmMain.Art.Auftrag
                            sqlcommand.Parameters.Add("@Auftrag", SqlDbType.Int).Value = Auftrag
                        Case frmMain.Art.Kunde
                            sqlcommand.Parameters.Add("@Adresse", SqlDbType.Int).Value = Adresse
                        Case frmMain.Art.Position
                            sqlcommand.Parameters.Add("@Position", SqlDbType.Int).Value = Position
                    End Select

                    ' The connection is opened only after every parameter is set. ExecuteNonQuery,
                    ' unlike Fill, does not open a closed connection itself.
                    connection.Open()
                    sqlcommand.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            ' The log text repeats the link type, so failed inserts can be told apart by Art in
            ' the log.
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
    ''' Finds the order a position belongs to through its counter zaehler. The text argument is
    ''' converted with Convert.ToInt32 inside the Try, so a non-numeric counter is logged and gives
    ''' Nothing. A counter with no position gives an empty table, which goes to
    ''' FunktionenHelfer.PrüfeDatatable like any other result.
    ''' </summary>
    Public Function BekommeAuftragVonPosition(Zähler As String) As DataTable
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand("select a.auftrag from auftrag a inner join positionen p on a.Auftrag = p.Auftrag where p.Zaehler = @Zähler", connection)
                    sqlcommand.Parameters.Add("@Zähler", SqlDbType.Int).Value = Convert.ToInt32(Zähler)
                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)
                            Return FunktionenHelfer.PrüfeDatatable(table)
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
    ''' Returns the next appointment of an employee. Among appointments starting after
    ''' CURRENT_TIMESTAMP, TOP 1 with ascending Starttime picks the earliest. CURRENT_TIMESTAMP is
    ''' the database server's clock, not the client's. Nothing comes back both when there is no
    ''' future appointment and after a logged error, so callers cannot tell the two apart.
    ''' </summary>
    Public Function BekommeLetztenTermin(MitarbeiterID As Integer) As DataRow
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand("SELECT TOP 1 n.ID, n.Starttime, n.Subject, n.Notes FROM ntermin n WHERE n.Starttime > CURRENT_TIMESTAMP AND n.Mitarbeiter = @Mitarbeiter ORDER BY n.Starttime", connection)
                    sqlcommand.Parameters.Add("@Mitarbeiter", SqlDbType.Int).Value = MitarbeiterID
                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)
                            ' The check comes before FunktionenHelfer.PrüfeDatatable, so Rows(0)
                            ' is never read from an empty result.
                            If table.Rows.Count = 0 Then
                                Return Nothing
                            Else
                                Return FunktionenHelfer.PrüfeDatatable(table).Rows(0)
                            End If
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen des letzten Termines von MitarbeiterID:{MitarbeiterID}{Environment.NewLine}Möglicherweise gibt es keinen Termin{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rewrites every editable column of one appointment identified by TerminID. Auftrag, Zähler
    ''' and Adresse are optional links: Nothing stores NULL and clears that link, while any other
    ''' text must convert with Convert.ToInt32. MitarbeiterID is handed to an Int parameter as a
    ''' string, so it too must be numeric text. Any conversion or database error is logged and
    ''' swallowed, and nothing is updated.
    ''' </summary>
    Public Sub UpdateTermin(TerminID As String, Subject As String, Anfang As Date, Notes As String, Dauer As TimeSpan,
                        Auftrag As String, Adresse As String, Zähler As String, MitarbeiterID As String, MitarbeiterIDErsteller As Integer)
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand("UPDATE ntermin SET Starttime = @Anfang, Endtime = @Ende, Subject = @Überschrift, Notes = @Notes, XMitarbeiter = @MitarbeiterID2, Mitarbeiter = @MitarbeiterID, Auftrag = @Auftrag, Position = @Position, Adresse = @Adresse, AFS_CHANGE_LOG = @Changelog WHERE ID = @TerminID", connection)
                    sqlcommand.Parameters.Add("@Anfang", SqlDbType.DateTime).Value = Anfang
                    ' The end is the start plus the duration's days, hours, minutes and seconds;
                    ' milliseconds are dropped. For a TimeSpan of 1 day 2 hours 30 minutes, the
                    ' end is Anfang moved forward by 26.5 hours.
                    sqlcommand.Parameters.Add("@Ende", SqlDbType.DateTime).Value = (Anfang.AddDays(Dauer.Days).AddHours(Dauer.Hours).AddMinutes(Dauer.Minutes).AddSeconds(Dauer.Seconds))
                    sqlcommand.Parameters.Add("@Überschrift", SqlDbType.VarChar).Value = Subject
                    sqlcommand.Parameters.Add("@Notes", SqlDbType.Text).Value = Notes
                    sqlcommand.Parameters.Add("@MitarbeiterID2", SqlDbType.Text).Value = Convert.ToString(MitarbeiterIDErsteller)
                    sqlcommand.Parameters.Add("@MitarbeiterID", SqlDbType.Int).Value = MitarbeiterID
                    ' IsNot Nothing is a reference test, so "" counts as a value here. It reaches
                    ' Convert.ToInt32, which throws FormatException, and the whole update is
                    ' skipped and logged.
                    If Auftrag IsNot Nothing Then
                        sqlcommand.Parameters.Add("@Auftrag", SqlDbType.Int).Value = Convert.ToInt32(Auftrag)
                    Else
                        sqlcommand.Parameters.Add("@Auftrag", SqlDbType.Int).Value = DBNull.Value
                    End If
                    If Zähler IsNot Nothing Then
                        sqlcommand.Parameters.Add("@Position", SqlDbType.Int).Value = Convert.ToInt32(Zähler)
                    Else
                        sqlcommand.Parameters.Add("@Position", SqlDbType.Int).Value = DBNull.Value
                    End If
                    If Adresse IsNot Nothing Then
                        sqlcommand.Parameters.Add("@Adresse", SqlDbType.Int).Value = Convert.ToInt32(Adresse)
                    Else
                        sqlcommand.Parameters.Add("@Adresse", SqlDbType.Int).Value = DBNull.Value
                    End If

                    sqlcommand.Parameters.Add("@TerminID", SqlDbType.Int).Value = Convert.ToInt32(TerminID)
                    ' Uses the same text pattern as the insert, and it overwrites the column on
                    ' each update.
                    sqlcommand.Parameters.Add("@Changelog", SqlDbType.Text).Value = (String.Format("{0} create by {1} on {2}", DateTime.Now.ToString("dd.MM.yyyy"), Environment.UserName, Environment.MachineName))
                    connection.Open()
                    sqlcommand.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Updaten eines Termines:{TerminID}{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one appointment by ID, with the text ID converted inside the Try. The row count from
    ''' ExecuteNonQuery is not checked, so deleting an ID that no longer exists still writes the
    ''' info log entry.
    ''' </summary>
    Public Sub LöscheTermin(TerminID As String)
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand("DELETE FROM ntermin WHERE ID=@Id", connection)
                    sqlcommand.Parameters.Add("@Id", SqlDbType.Int).Value = Convert.ToInt32(TerminID)

                    connection.Open()
                    sqlcommand.ExecuteNonQuery()
                End Using
            End Using
            ' Reached only when the delete command ran without an exception.
            logger.Log(NLog.LogLevel.Info, $"Termin wurde gelöscht. ID:{TerminID}")
        Catch ex As Exception
            logger.Error($"Fehler beim löschen eines Termines:{TerminID}{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the permission flags of one employee: Sysop, [Fremde Termine einsehen], [Fremde
    ''' Termine bearbeiten] and Einstellungen. The brackets are needed because those column names
    ''' contain spaces. An unknown ID gives an empty table to FunktionenHelfer.PrüfeDatatable, while
    ''' Nothing means the query failed.
    ''' </summary>
    Public Function BekommeUserGruppe(MitarbeiterID As Integer) As DataTable
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand("select m.Sysop, m.[Fremde Termine einsehen], m.[Fremde Termine bearbeiten], m.Einstellungen from mitarbeiter m where m.Mitarbeiter = @MitarbeiterID", connection)
                    sqlcommand.Parameters.Add("@MitarbeiterID", SqlDbType.Int).Value = MitarbeiterID

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)
                            Return FunktionenHelfer.PrüfeDatatable(table)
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
    ''' Bekommt den Namen des Mitarbeiters von der ID
    ''' </summary>
    ''' <param name="ID">ID des Mitarbeiters</param>
    ''' <returns>Name des Mitarbeiters</returns>
    Public Function BekommeMitarbeiterVonID(ID As String) As String
        ' Returns first and last name joined with a space. CONCAT turns NULL parts into empty
        ' text, so a missing first name gives a leading space rather than NULL. When the table
        ' handed back has no row, Rows(0) throws, and the Catch logs and returns Nothing.
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand("select CONCAT(Vorname, ' ', Name) as Name from mitarbeiter where mitarbeiter = @MitarbeiterID", connection)
                    sqlcommand.Parameters.Add("@MitarbeiterID", SqlDbType.Int).Value = Convert.ToInt32(ID)
                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)
                            Return Convert.ToString(FunktionenHelfer.PrüfeDatatable(table).Rows(0).Item(0))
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
    ''' Bekommt die Positionen eines Auftrages
    ''' </summary>
    ''' <param name="Auftrag">Auftrag</param>
    ''' <returns>Datatable</returns>
    Public Function BekommeGenauenAuftrag(Auftrag As Integer) As DataTable
        ' Lists the positions of one order with article number, text and unit taken from artikel.
        ' The INNER JOIN leaves out positions whose artikel has no matching article row. ISNULL
        ' turns a missing discount into 0, so Rabatt is never NULL in the result. There is no
        ' ORDER BY, so positions come in the order the server returns them.
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand("SELECT pos.Pos AS Position, art.Artikelnummer AS Artikelnummer, art.Bezeichnung AS Bezeichnung, art.Einheit AS Einheit, pos.Anzahl AS Anzahl, pos.Preis AS Preis, ISNULL(pos.Rabatt, 0) AS Rabatt FROM positionen pos INNER JOIN artikel art ON pos.artikel = art.artikel WHERE pos.auftrag = @Auftrag ", connection)
                    sqlcommand.Parameters.Add("@Auftrag", SqlDbType.Int).Value = Auftrag

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            Return FunktionenHelfer.PrüfeDatatable(table)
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
    ''' Bekommt eine genaue Adresse
    ''' </summary>
    ''' <param name="Adresse">Adresse</param>
    ''' <returns>DataRow</returns>
    Public Function BekommeGenaueAdresse(Adresse As Integer) As DataRow
        ' Returns the contact fields of one address as a single DataRow, looked up by the adressen
        ' key Adresse, which is bound as @Nummer. The first row of the checked table is returned.
        ' With no matching address Rows(0) throws, and the Catch logs and returns Nothing.
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand("select Anrede, Firma1, Firma2, Vorname, Name, Titel, Strasse, Plz, Ort, Land, Telefon, Telefon2, Handy, [E-Mail] from adressen where Adresse = @Nummer", connection)
                    sqlcommand.Parameters.Add("@Nummer", SqlDbType.Int).Value = Adresse

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            Return FunktionenHelfer.PrüfeDatatable(table).Rows(0)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen einer Adresse:{Adresse}{Environment.NewLine}")
            Return Nothing
        End Try
    End Function

    Public Function AnzahlTermine(dateVon As Date, dateBis As Date, Optional MitarbeiterID As Integer = 0) As Integer
        Logging()
        Try
            Dim Abfrage As String = String.Empty

            If MitarbeiterID = 0 Then
                If dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                    Abfrage = "SELECT count(*) FROM ntermin "
                ElseIf Not dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                    Abfrage = "SELECT count(*) FROM ntermin WHERE starttime > @DatumVon"
                ElseIf dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                    Abfrage = "SELECT count(*) FROM ntermin WHERE starttime < @DatumBis"
                ElseIf Not dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                    Abfrage = "SELECT count(*) FROM ntermin WHERE starttime BETWEEN @DatumVon AND @DatumBis"
                End If
            Else
                If dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                    Abfrage = "SELECT count(*) FROM ntermin WHERE mitarbeiter = @Mitarbeiter "
                ElseIf Not dateVon.Equals(Nothing) AndAlso dateBis.Equals(Nothing) Then
                    Abfrage = "SELECT count(*) FROM ntermin WHERE starttime > @DatumVon AND mitarbeiter = @Mitarbeiter"
                ElseIf dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                    Abfrage = "SELECT count(*) FROM ntermin WHERE starttime < @DatumBis AND mitarbeiter = @Mitarbeiter"
                ElseIf Not dateVon.Equals(Nothing) AndAlso Not dateBis.Equals(Nothing) Then
                    Abfrage = "SELECT count(*) FROM ntermin WHERE starttime BETWEEN @DatumVon AND @DatumBis AND mitarbeiter = @Mitarbeiter"
                End If
            End If

            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand(Abfrage, connection)
                    sqlcommand.Parameters.Add("@Mitarbeiter", SqlDbType.Int).Value = MitarbeiterID
                    sqlcommand.Parameters.Add("@DatumVon", SqlDbType.Date).Value = dateVon
                    sqlcommand.Parameters.Add("@DatumBis", SqlDbType.Date).Value = dateBis

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            ' count(*) without GROUP BY returns exactly one row that holds the
                            ' number.
                            Return Convert.ToInt32(FunktionenHelfer.PrüfeDatatable(table).Rows(0).Item(0))
                        End Using
                    End Using
                End Using
            End Using

        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen der Anzahl der Termine{Environment.NewLine}{ex.Message}")
            ' Nothing converts to 0 for an Integer return, so a failed count reads as zero
            ' appointments to the caller.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Counts the rows SucheTermine returns for the same Suchtext and Was: the joins and WHERE
    ''' clauses are the same, and only the column list is replaced by count(*). Here the pattern is
    ''' built inside the Try, so a Nothing Suchtext is logged and gives 0 instead of reaching the
    ''' caller. An unlisted Was leaves Abfrage empty, so the command fails and the result is again
    ''' 0.
    ''' </summary>
    Public Function AnzahlTermine(Suchtext As String, Was As String) As Integer
        Logging()
        Try
            Dim Abfrage As String = String.Empty
            ' An empty text becomes "% %". CONCAT always puts a space between first and last name
            ' and treats NULL as empty, so the joined name is never NULL and always contains a
            ' space. With "% %", the broad and Mitarbeiter searches therefore count every
            ' appointment.
            Dim Suchbegriff As String = $"%{If(Suchtext.Equals(""), " ", Suchtext)}%"

            Select Case Was
                Case Nothing
                    Abfrage = "SELECT count(*) " &
                    "FROM ntermin n " &
                    "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
                    "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
                    "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
                    "LEFT JOIN pos_art posa ON pos.art = posa.art " &
                    "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
                    "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
                    "WHERE (adr.Firma1 LIKE @Suchtext OR CONCAT(mit.vorname, ' ', mit.NAME) LIKE @Suchtext OR n.Subject LIKE @Suchtext OR n.Notes LIKE @Suchtext)"
                ' Under Firma, an appointment without an address gets adr.Firma1 NULL from the
                ' LEFT JOIN. NULL LIKE anything is not true, so such appointments are never
                ' counted here.
                Case "Firma"
                    Abfrage = "SELECT count(*) " &
                    "FROM ntermin n " &
                    "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
                    "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
                    "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
                    "LEFT JOIN pos_art posa ON pos.art = posa.art " &
                    "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
                    "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
                    "WHERE adr.Firma1 LIKE @Suchtext"
                Case "Mitarbeiter"
                    Abfrage = "SELECT count(*) " &
                    "FROM ntermin n " &
                    "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
                    "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
                    "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
                    "LEFT JOIN pos_art posa ON pos.art = posa.art " &
                    "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
                    "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
                    "WHERE  CONCAT(mit.vorname, ' ', mit.NAME) LIKE @Suchtext "
                Case "Titel"
                    Abfrage = "SELECT count(*) " &
                    "FROM ntermin n " &
                    "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
                    "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
                    "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
                    "LEFT JOIN pos_art posa ON pos.art = posa.art " &
                    "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
                    "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
                    "WHERE  n.Subject LIKE @Suchtext "
                Case "Beschreibung"
                    Abfrage = "SELECT count(*) " &
                    "FROM ntermin n " &
                    "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
                    "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
                    "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
                    "LEFT JOIN pos_art posa ON pos.art = posa.art " &
                    "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
                    "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
                    "WHERE  n.Notes LIKE @Suchtext "
            End Select

            Using connection As New SqlConnection(BekommeConnectionString)
                Using sqlcommand As New SqlCommand(Abfrage, connection)
                    ' Bound as VarChar, as in SucheTermine, so the count and the list use the same
                    ' comparison.
                    sqlcommand.Parameters.Add("@Suchtext", SqlDbType.VarChar).Value = Suchbegriff

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            Return Convert.ToInt32(FunktionenHelfer.PrüfeDatatable(table).Rows(0).Item(0))
                        End Using
                    End Using
                End Using
            End Using

        Catch ex As Exception
            logger.Error($"Fehler beim Abrufen der Anzahl der Termine{Environment.NewLine}{ex.Message}")
            ' As in the other overload, Nothing becomes 0 for the Integer result, so an error and
            ' an empty match look alike.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Bekommt alle Termine bei der ID
    ''' </summary>
    ''' <param name="TerminID">Primary Key</param>
    ''' <returns>Datatable</returns>
    Public Function BekommeTerminBeiID(TerminID As Integer) As DataTable
        ' Loads one appointment by its ID with the same columns and LEFT JOINs as LadeTermine, so
        ' its table has the same shape as that result.
        Logging()
        Try
            Using connection As New SqlConnection(BekommeConnectionString)
                ' Opened before the command is built. Fill then leaves the connection open, and
                ' the Using block closes it.
                connection.Open()
                Using sqlcommand As New SqlCommand("SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE n.ID = @TerminID", connection)
                    sqlcommand.Parameters.Add("@TerminID", SqlDbType.Int).Value = TerminID
                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            Return FunktionenHelfer.PrüfeDatatable(table)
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
    ''' Searches appointments for a text in one area chosen by Was. Nothing or "" searches company,
    ''' employee name, title and notes together, while "Firma", "Mitarbeiter", "Titel" and
    ''' "Beschreibung" each search one of them. Columns and joins are those of LadeTermine, and
    ''' AnzahlTermine(Suchtext, Was) counts the same rows. An unlisted Was leaves Abfrage empty, so
    ''' the command fails and Nothing is returned after logging.
    ''' </summary>
    Public Function SucheTermine(Suchtext As String, Was As String) As DataTable
        Logging()
        Dim Abfrage As String = String.Empty
        ' The pattern is built before the Try, so here a Nothing Suchtext throws
        ' NullReferenceException to the caller, while AnzahlTermine catches the same case. An
        ' empty text gives "% %", and every CONCAT employee name contains a space, so the broad
        ' and Mitarbeiter searches then return all appointments.
        Dim Suchbegriff As String = $"%{If(Suchtext.Equals(""), " ", Suchtext)}%"
        Select Case Was
            Case Nothing
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE (adr.Firma1 LIKE @Suchtext OR CONCAT(mit.vorname, ' ', mit.NAME) LIKE @Suchtext OR n.Subject LIKE @Suchtext OR n.Notes LIKE @Suchtext)"
            Case "Firma"
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE adr.Firma1 LIKE @Suchtext"
            Case "Mitarbeiter"
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE  CONCAT(mit.vorname, ' ', mit.NAME) LIKE @Suchtext "
            ' Titel searches n.Subject and Beschreibung searches n.Notes. These keys differ both
            ' from the column names and from the result aliases Überschrift and Notiz.
            Case "Titel"
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE  n.Subject LIKE @Suchtext "
            Case "Beschreibung"
                Abfrage = "SELECT " &
                "n.id as ID, " &
                "n.starttime as Beginn, " &
                "n.endtime as Ende, " &
                "n.subject as Überschrift, " &
                "n.notes as Notiz, " &
                "n.XMitarbeiter as Ersteller, " &
                "auf.auftrag as Auftrag, " &
                "aa.bezeichnung as AufArt, " &
                "pos.zaehler as Zähler, " &
                "posa.bezeichnung as PosArt, " &
                "pos.pbezeichnung as PosBezeichnung, " &
                "n.Adresse as Adresse, " &
                "Concat(mit.vorname, ' ', mit.NAME) AS Name, " &
                "mit.Mitarbeiter as MitarbeiterID " &
            "FROM ntermin n " &
            "LEFT JOIN auftrag auf ON n.auftrag = auf.auftrag " &
            "LEFT JOIN positionen pos ON n.position = pos.zaehler " &
            "LEFT JOIN auftrag_art aa ON auf.art = aa.art " &
            "LEFT JOIN pos_art posa ON pos.art = posa.art " &
            "LEFT JOIN mitarbeiter mit ON n.mitarbeiter = mit.mitarbeiter " &
            "LEFT JOIN adressen adr ON n.Adresse = adr.Adresse " &
            "WHERE  n.Notes LIKE @Suchtext "
        End Select

        Try
            Using connection As New SqlConnection(BekommeConnectionString())
                Using sqlcommand As New SqlCommand(Abfrage, connection)
                    sqlcommand.Parameters.Add("@Suchtext", SqlDbType.VarChar).Value = Suchbegriff

                    Using adapter As New SqlDataAdapter(sqlcommand)
                        Using table As New DataTable
                            adapter.Fill(table)

                            Return FunktionenHelfer.PrüfeDatatable(table)
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' The log line carries Was and Suchtext as "Was:Suchtext", so the failed search terms
            ' appear in the log.
            logger.Error($"Fehler beim Suchen der Termine{String.Format("{0}:{1}", Was, Suchtext)}{Environment.NewLine}{ex.Message}")
            Return Nothing
        End Try
    End Function

End Module
