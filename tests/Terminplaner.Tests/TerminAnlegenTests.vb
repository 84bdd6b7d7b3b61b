''' <summary>
''' Reiter "Termin Anlegen": Suche, Termine anlegen und ändern, E-Mail
''' </summary>
Public Class TerminAnlegenTests

    ''' <summary>
    ''' Each test gets a rebuilt database with no appointments and cleared personal settings, which
    ''' Anzahl and the mail test depend on.
    ''' </summary>
    Public Sub New()
        TestDatenbank.Füllen()
        Oberflaeche.Zurücksetzen()
    End Sub

    ''' <summary>
    ''' Füllt die Eingaben eines Termines und hakt die Mitarbeiter an (Reihenfolge nach Anmeldename: admin, eva, hans)
    ''' </summary>
    Private Sub Eingeben(Fenster As frmMain, Überschrift As String, Datum As Date, Anfang As TimeSpan, Dauer As TimeSpan, ParamArray Mitarbeiter() As Integer)
        Fenster.txtÜberschrift.Text = Überschrift
        Fenster.dtpDatum.DateTime = Datum
        'Die TimeEdits tragen ein beliebiges Datum, nur die Uhrzeit zählt
        Fenster.teAnfang.Time = New Date(2017, 1, 25) + Anfang
        Fenster.teDauer.Time = New Date(2017, 1, 25) + Dauer
        ' Unchecking everything first keeps staff ticked by an earlier call in the same window
        ' from carrying over.
        Fenster.chkMitarbeiter.UnCheckAll()
        For Each Index In Mitarbeiter
            Fenster.chkMitarbeiter.SetItemChecked(Index, True)
        Next
    End Sub

    Private Function Anzahl() As Long
        ' The appointment table is empty after the rebuild, so this count equals the rows written
        ' by the test itself.
        Return Convert.ToInt64(TestDatenbank.Wert("SELECT COUNT(*) FROM ntermin"))
    End Function

    <Fact>
    Sub Suche_ZeigtTreffer_UndEinKlickVerknüpftDenVorgang()
        MitFenster("admin", "geheim", Sub(Fenster)
                                          ' Search type 0 searches orders: its column list starts
                                          ' with an empty entry for "no specific column", and the
                                          ' result tabs switch to the order page.
                                          Fenster.cbAuswahlSuche.SelectedIndex = 0
                                          Assert.Equal({"", "Auftrag", "Vorgangsnummer", "Datum", "Firma", "Kundennummer"}, Fenster.cbGenaueSuche.Properties.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
                                          Assert.Same(Fenster.XtraTabPage_Auftrag, Fenster.XtraTabControlAusgabe.SelectedTabPage)
                                          ' Index 4 is the Firma column, so "Müller" matches only
                                          ' order 1001, whose address 10 is that company.
                                          Fenster.cbGenaueSuche.SelectedIndex = 4
                                          Fenster.txtSuchtext.Text = "Müller"
                                          Fenster.btnSuchen.PerformClick()
                                          Dim Treffer = CType(Fenster.GridControlAuftrag.DataSource, DataTable)
                                          Assert.Equal(1001, Convert.ToInt32(Assert.Single(Treffer.Rows.Cast(Of DataRow))("Auftrag")))
                                          ' Row clicks come only from the mouse, so the handler is
                                          ' invoked by reflection. It copies the clicked order's
                                          ' number into the link type and link value fields.
                                          Rufe(Fenster, "GridView_RowClick", Fenster.GridViewAuftrag, New DevExpress.XtraGrid.Views.Grid.RowClickEventArgs(0))
                                          Assert.Equal("Auftrag", Fenster.cbAuftragPositionKunde.Text)
                                          Assert.Equal("1001", Fenster.txtAuftragPositionKunde.Text)

                                          'Positionen: ohne genaue Spalte wird überall gesucht, verknüpft wird der Zähler
                                          Fenster.cbAuswahlSuche.SelectedIndex = 1
                                          Assert.Same(Fenster.XtraTabPage_Position, Fenster.XtraTabControlAusgabe.SelectedTabPage)
                                          Fenster.txtSuchtext.Text = "Schrauben"
                                          Fenster.btnSuchen.PerformClick()
                                          ' For positions the link value is the position counter
                                          ' 7001, not the order number 1001.
                                          Rufe(Fenster, "GridView_RowClick", Fenster.GridViewPosition, New DevExpress.XtraGrid.Views.Grid.RowClickEventArgs(0))
                                          Assert.Equal("Position", Fenster.cbAuftragPositionKunde.Text)
                                          Assert.Equal("7001", Fenster.txtAuftragPositionKunde.Text)
                                      End Sub)
    End Sub

    <Fact>
    Sub TerminAnlegen_SchreibtEinenTerminJeMitarbeiter()
        MitFenster("admin", "geheim", Sub(Fenster)
                                          ' Search type 2 searches customers. "Hamburg" finds only
                                          ' address 11, and clicking it links the appointment to
                                          ' that address.
                                          Fenster.cbAuswahlSuche.SelectedIndex = 2
                                          Fenster.txtSuchtext.Text = "Hamburg"
                                          Fenster.btnSuchen.PerformClick()
                                          Rufe(Fenster, "GridView_RowClick", Fenster.GridViewKunde, New DevExpress.XtraGrid.Views.Grid.RowClickEventArgs(0))
                                          ' Start 9:30 plus 1:30 gives an end of 11:00. Indexes 0
                                          ' and 2 are the admin and hans rows, user ids 1 and 2.
                                          Eingeben(Fenster, "Besprechung", #12/20/2026#, New TimeSpan(9, 30, 0), New TimeSpan(1, 30, 0), 0, 2)
                                          Fenster.btnTerminAnlegen.PerformClick()
                                          Assert.Empty(Meldungen)
                                      End Sub)
        ' One row is written per checked staff member, so two checked names give two rows.
        Assert.Equal(2L, Anzahl())
        For Each Mitarbeiter In {1, 2}
            'Zugewiesen ist der Mitarbeiter, Ersteller (XMitarbeiter) der angemeldete Benutzer
            Assert.Equal(1L, Convert.ToInt64(TestDatenbank.Wert("SELECT COUNT(*) FROM ntermin WHERE Mitarbeiter = @p0 AND XMitarbeiter = '1' AND Subject = 'Besprechung' AND Starttime = '2026-12-20 09:30' AND Endtime = '2026-12-20 11:00' AND Adresse = 11 AND Auftrag IS NULL AND Position IS NULL", Mitarbeiter)))
        Next
    End Sub

    <Fact>
    Sub TerminAnlegen_PrüftEingabenUndGeschäftszeiten()
        MitFenster("admin", "geheim", Sub(Fenster)
                                          ' A heading of a single space counts as missing.
                                          Eingeben(Fenster, " ", #12/20/2026#, New TimeSpan(9, 0, 0), New TimeSpan(1, 0, 0), 0)
                                          Fenster.btnTerminAnlegen.PerformClick()
                                          Assert.Equal("Bitte eine Überschrift eingeben.", Meldungen.Last())
                                          ' No staff indexes are passed, so Eingeben leaves every
                                          ' box unchecked.
                                          Eingeben(Fenster, "Termin", #12/20/2026#, New TimeSpan(9, 0, 0), New TimeSpan(1, 0, 0))
                                          Fenster.btnTerminAnlegen.PerformClick()
                                          Assert.Equal("Bitte mindestens einen Mitarbeiter auswählen.", Meldungen.Last())
                                          ' A zero duration is refused before the business-hours
                                          ' check.
                                          Eingeben(Fenster, "Termin", #12/20/2026#, New TimeSpan(9, 0, 0), TimeSpan.Zero, 0)
                                          Fenster.btnTerminAnlegen.PerformClick()
                                          Assert.Equal("Bitte eine Dauer angeben.", Meldungen.Last())
                                          'Geschäftszeiten 07:00 bis 18:00 (heutiges Datum): nur die Uhrzeit zählt, nicht der Tag
                                          Eingeben(Fenster, "Zu früh", #3/1/2030#, New TimeSpan(6, 30, 0), New TimeSpan(1, 0, 0), 0)
                                          ' 06:30 is before the 07:00 opening. The day is years
                                          ' away from today, which shows that only the time of day
                                          ' is compared.
                                          Fenster.btnTerminAnlegen.PerformClick()
                                          Assert.StartsWith("Der Termin liegt außerhalb der Geschäftszeiten", Meldungen.Last())
                                          ' 17:30 plus 1 hour ends at 18:30, past the 18:00
                                          ' closing.
                                          Eingeben(Fenster, "Zu spät", #1/5/2020#, New TimeSpan(17, 30, 0), New TimeSpan(1, 0, 0), 0)
                                          Fenster.btnTerminAnlegen.PerformClick()
                                          Assert.StartsWith("Der Termin liegt außerhalb der Geschäftszeiten", Meldungen.Last())
                                          ' Five messages and no rows: each refused attempt
                                          ' stopped before anything was written.
                                          Assert.Equal(5, Meldungen.Count)
                                          Assert.Equal(0L, Anzahl())
                                          ' 07:00 plus 11 hours ends exactly at 18:00 and is
                                          ' accepted, so both bounds are inclusive; the message
                                          ' count stays at 5.
                                          Eingeben(Fenster, "Passt", #3/1/2030#, New TimeSpan(7, 0, 0), New TimeSpan(11, 0, 0), 0)
                                          Fenster.btnTerminAnlegen.PerformClick()
                                          Assert.Equal(5, Meldungen.Count)
                                      End Sub)
        'Ohne gewählte Zeile wird kein Vorgang verknüpft
        Assert.Equal(1L, Convert.ToInt64(TestDatenbank.Wert("SELECT COUNT(*) FROM ntermin WHERE Subject = 'Passt' AND Endtime = '2030-03-01 18:00' AND Auftrag IS NULL AND Position IS NULL AND Adresse IS NULL")))
    End Sub

    <Fact>
    Sub TerminBearbeiten_ÄndertDenTermin()
        ' The seeded appointment belongs to staff 2, was created by 2 and is linked to order 1001.
        Dim ID = TestDatenbank.Termin(2, 2, #12/21/2026 10:00#, #12/21/2026 11:00#, "Alt", Auftrag:=1001)
        MitFenster("admin", "geheim", Sub(Fenster)
                                          ' WähleTermin matches on the TerminID custom field.
                                          ' Editing copies the appointment into the form and ticks
                                          ' the update box.
                                          WähleTermin(Fenster, ID)
                                          Fenster.btnTerminBearbeiten.PerformClick()
                                          Assert.True(Fenster.chkUpdateTermin.Checked)
                                          Assert.Same(Fenster.XtraTabPage_TerminAnlegen, Fenster.XtraTabControlMain.SelectedTabPage)
                                          Assert.Equal("Alt", Fenster.txtÜberschrift.Text)
                                          Assert.Equal("1001", Fenster.txtAuftragPositionKunde.Text)
                                          Assert.Equal(New TimeSpan(1, 0, 0), Fenster.teDauer.Time.TimeOfDay)
                                          Fenster.txtÜberschrift.Text = "Neu"
                                          ' Only the time of day counts, so the start becomes
                                          ' 14:00 on the original day; the kept 1-hour duration
                                          ' gives an end of 15:00.
                                          Fenster.teAnfang.Time = #1/1/2000 14:00#
                                          ' With the update box ticked, the same button changes
                                          ' the existing row instead of inserting a new one, then
                                          ' clears the box; the count stays at 1.
                                          Fenster.btnTerminAnlegen.PerformClick()
                                          Assert.Empty(Meldungen)
                                          Assert.False(Fenster.chkUpdateTermin.Checked)
                                      End Sub)
        Assert.Equal(1L, Anzahl())
        Assert.Equal(1L, Convert.ToInt64(TestDatenbank.Wert("SELECT COUNT(*) FROM ntermin WHERE ID = @p0 AND Subject = 'Neu' AND Starttime = '2026-12-21 14:00' AND Endtime = '2026-12-21 15:00' AND Mitarbeiter = 2 AND Auftrag = 1001", ID)))
    End Sub

    <Fact>
    Sub TerminAnlegen_MitEmail_SchicktJedemMitAdresseEineMailUeberOutlook()
        ' Mail sending and Outlook start are personal settings, so they are preset in the user's
        ' registry key.
        Oberflaeche.Zurücksetzen("EmailSenden", "True", "OutlookStarten", "True")
        ' MailItem.Send writes each mail as a text file into this folder, so it is emptied to make
        ' every file found afterwards belong to this test.
        Dim Postausgang = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Postausgang")
        If IO.Directory.Exists(Postausgang) Then IO.Directory.Delete(Postausgang, True)
        ' Running Outlook processes are ended first, so a process found at the end must have been
        ' started by the window.
        For Each Outlook In Process.GetProcessesByName("OUTLOOK")
            Outlook.Kill()
        Next
        Try
            MitFenster("admin", "geheim", Sub(Fenster)
                                              'Anna hat eine Adresse, Eva nicht
                                              Eingeben(Fenster, "Inventur", #12/28/2026#, New TimeSpan(8, 0, 0), New TimeSpan(2, 0, 0), 0, 1)
                                              Fenster.btnTerminAnlegen.PerformClick()
                                          End Sub)
            ' Exactly one file is expected: only the admin row has an e-mail address, so the other
            ' checked staff member gets no mail.
            Dim Mail = IO.File.ReadAllText(Assert.Single(IO.Directory.GetFiles(Postausgang)))
            Assert.Contains("anna@firma.test", Mail)
            Assert.Contains("Termin: Inventur", Mail)
            Assert.Contains("Hallo Anna Admin", Mail)
            ' The start appears in the mail body as dd.MM.yyyy HH:mm.
            Assert.Contains("Beginn: 28.12.2026 08:00", Mail)
            Assert.NotEmpty(Process.GetProcessesByName("OUTLOOK"))
        Finally
            ' Outlook processes are ended even when an assertion fails, so none are left running
            ' for the next test.
            For Each Outlook In Process.GetProcessesByName("OUTLOOK")
                Outlook.Kill()
            Next
        End Try
    End Sub

End Class
