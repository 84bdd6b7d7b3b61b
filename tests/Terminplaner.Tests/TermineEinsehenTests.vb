''' <summary>
''' Reiter "Termine einsehen": Scheduler, Aktionen, Termine suchen, Einrichten
''' </summary>
Public Class TermineEinsehenTests

    ''' <summary>
    ''' IDs returned by TestDatenbank.Termin for the three appointments created in the constructor;
    ''' the tests select them in the scheduler and look them up in table ntermin.
    ''' </summary>
    Private ReadOnly Anna, Hans, Eva As Integer

    ''' <summary>
    ''' Runs before every test because xUnit creates a new instance for each Fact, so each test
    ''' starts from a refilled database and a reset interface. Bestätigen = True makes confirmation
    ''' prompts answer yes unless a test changes it.
    ''' </summary>
    Public Sub New()
        TestDatenbank.Füllen()
        Oberflaeche.Zurücksetzen()
        Bestätigen = True
        ' The three appointments fall on 21, 22 and 23 December 2026, one per day. Each links to a
        ' different kind of object (Auftrag 1001, Position 7001, Adresse 10), which the detail,
        ' manager and search tests rely on.
        Anna = TestDatenbank.Termin(1, 1, #12/21/2026 10:00#, #12/21/2026 11:00#, "Angebot besprechen", Auftrag:=1001)
        Hans = TestDatenbank.Termin(2, 1, #12/22/2026 10:00#, #12/22/2026 12:00#, "Schrauben liefern", Position:=7001)
        Eva = TestDatenbank.Termin(3, 3, #12/23/2026 9:00#, #12/23/2026 9:30#, "Kunde anrufen", Adresse:=10)
    End Sub

    ''' <summary>
    ''' Collects the subjects of everything currently loaded in the scheduler storage and sorts them
    ''' alphabetically. Tests can therefore compare against a fixed array regardless of load order.
    ''' The collection is read by index through Enumerable.Range.
    ''' </summary>
    Private Function Angezeigt(Fenster As frmMain) As List(Of String)
        Dim Termine = Fenster.SchedulerStorage.Appointments.Items
        Return Enumerable.Range(0, Termine.Count).Select(Function(i) Termine(i).Subject).OrderBy(Function(s) s).ToList()
    End Function

    <Fact>
    Sub Scheduler_ZeigtEigeneOderAlleTermine_UndDieNavigationFiltert()
        ' Hans, who logs in with an empty password, sees only his own appointment; the tab caption
        ' counts it and the navigation shows a single link.
        MitFenster("hans", "", Sub(Fenster)
                                   Assert.Equal({"Schrauben liefern"}, Angezeigt(Fenster))
                                   Assert.Equal("Termine einsehen (1)", Fenster.XtraTabPage_TermineEinsehen.Text)
                                   Assert.Equal(1, Fenster.NavBarControlMitarbeiter.ActiveGroup.ItemLinks.Count)
                               End Sub)
        ' Eva sees all three appointments and one navigation link per employee. Rufe invokes the
        ' private LinkClicked handler by name, as a real click on Hans Huber's link would, and
        ' afterwards only his appointment remains.
        MitFenster("eva", "eva", Sub(Fenster)
                                     Assert.Equal(3, Angezeigt(Fenster).Count)
                                     Dim Links = Fenster.NavBarControlMitarbeiter.ActiveGroup.ItemLinks
                                     Assert.Equal(3, Links.Count)
                                     Dim HansLink = Enumerable.Range(0, Links.Count).Select(Function(i) Links(i)).Single(Function(l) l.Item.Caption = "Hans Huber")
                                     Rufe(Fenster, "NavBarControlMitarbeiter_LinkClicked", Fenster.NavBarControlMitarbeiter, New NavBarLinkEventArgs(HansLink))
                                     Assert.Equal({"Schrauben liefern"}, Angezeigt(Fenster))
                                 End Sub)
    End Sub

    <Fact>
    Sub Zeitraum_DarfLeerSein_UmgekehrtWirdGemeldet()
        MitFenster("admin", "geheim", Sub(Fenster)
                                          ' With only Von set to 22 December, the appointments of
                                          ' the 22nd and 23rd are shown; the 21st is excluded.
                                          Fenster.dateVon.DateTime = #12/22/2026#
                                          Fenster.btnAktualisieren.PerformClick()
                                          Assert.Equal({"Kunde anrufen", "Schrauben liefern"}, Angezeigt(Fenster))
                                          ' Clearing Von leaves the range open at the start. Bis =
                                          ' 22 December means midnight, so Hans's appointment at
                                          ' 10:00 that day falls outside, and only the 21st
                                          ' remains.
                                          Fenster.dateVon.EditValue = Nothing
                                          Fenster.dateBis.DateTime = #12/22/2026#
                                          Fenster.btnAktualisieren.PerformClick()
                                          Assert.Equal({"Angebot besprechen"}, Angezeigt(Fenster))
                                          Assert.Equal("Termine einsehen (1)", Fenster.XtraTabPage_TermineEinsehen.Text)
                                          ' Von = 23 after Bis = 22 is rejected with exactly one
                                          ' message. The scheduler keeps the previous result
                                          ' rather than showing an empty list.
                                          Fenster.dateVon.DateTime = #12/23/2026#
                                          Fenster.btnAktualisieren.PerformClick()
                                          Assert.Equal("Das Datum ""Von"" liegt nach dem Datum ""Bis"".", Assert.Single(Meldungen))
                                          Assert.Equal({"Angebot besprechen"}, Angezeigt(Fenster))
                                      End Sub)
    End Sub

    <Fact>
    Sub Ansichten_UndFarbenDerMitarbeiter()
        MitFenster("admin", "geheim", Sub(Fenster)
                                          Fenster.btnAnsichtMonat.PerformClick()
                                          ' Each view button switches the DevExpress scheduler to
                                          ' the matching SchedulerViewType.
                                          Assert.Equal(DevExpress.XtraScheduler.SchedulerViewType.Month, Fenster.SchedulerControl.ActiveViewType)
                                          Fenster.btnAnsichtWoche.PerformClick()
                                          Assert.Equal(DevExpress.XtraScheduler.SchedulerViewType.FullWeek, Fenster.SchedulerControl.ActiveViewType)
                                          Fenster.btnAnsichtArbeitswoche.PerformClick()
                                          Assert.Equal(DevExpress.XtraScheduler.SchedulerViewType.WorkWeek, Fenster.SchedulerControl.ActiveViewType)
                                          Fenster.btnAnsichtTag.PerformClick()
                                          Assert.Equal(DevExpress.XtraScheduler.SchedulerViewType.Day, Fenster.SchedulerControl.ActiveViewType)
                                          ' Feld reads the private field _Farben by name. Colors
                                          ' are compared through ToArgb because Color equality
                                          ' also compares the name, not just the value. Employee
                                          ' "2" has no entry value set, so his color is
                                          ' Color.Empty.
                                          Dim Farben = CType(Feld(Fenster, "_Farben"), Dictionary(Of String, Color))
                                          Assert.Equal(ColorTranslator.FromOle(255).ToArgb(), Farben("1").ToArgb())
                                          Assert.True(Farben("2").IsEmpty)
                                      End Sub)
    End Sub

    <Fact>
    Sub Löschen_FragtNach_UndBrauchtFürFremdeDasRecht()
        MitFenster("eva", "eva", Sub(Fenster)
                                     ' Eva may select another employee's appointment and the
                                     ' delete button is enabled. The permission check happens only
                                     ' on click and produces the single message asserted below.
                                     WähleTermin(Fenster, Hans)
                                     Assert.True(Fenster.btnTerminLöschen.Enabled)
                                     Fenster.btnTerminLöschen.PerformClick()
                                     Assert.Equal("Sie haben keine Berechtigung, fremde Termine zu bearbeiten.", Assert.Single(Meldungen))
                                     ' Editing the foreign appointment is refused as well: the
                                     ' update checkbox stays unchecked.
                                     Fenster.btnTerminBearbeiten.PerformClick()
                                     Assert.False(Fenster.chkUpdateTermin.Checked)
                                 End Sub)
        MitFenster("admin", "geheim", Sub(Fenster)
                                          ' With the confirmation declined, the row count in
                                          ' ntermin stays at three, so nothing is deleted before
                                          ' the prompt is answered.
                                          Bestätigen = False
                                          WähleTermin(Fenster, Hans)
                                          Fenster.btnTerminLöschen.PerformClick()
                                          Assert.Equal(3L, Convert.ToInt64(TestDatenbank.Wert("SELECT COUNT(*) FROM ntermin")))
                                          Bestätigen = True
                                          ' After a confirmed delete the scheduler reloads with
                                          ' two appointments. The delete button is disabled
                                          ' because no appointment is selected any more.
                                          Fenster.btnTerminLöschen.PerformClick()
                                          Assert.Equal(2, Angezeigt(Fenster).Count)
                                          Assert.False(Fenster.btnTerminLöschen.Enabled)
                                      End Sub)
        ' Checked after the window has closed, so the deletion must already be persisted in the
        ' database.
        Assert.Null(TestDatenbank.Wert("SELECT ID FROM ntermin WHERE ID = @p0", Hans))
    End Sub

    <Fact>
    Sub Kontextmenü_HandeltAmTerminVomÖffnen_AuchWennTerminIDÜberschriebenWird()
        MitFenster("admin", "geheim", Sub(Fenster)
                                          WähleTermin(Fenster, Anna)
                                          ' Opening the context menu fixes the appointment it acts
                                          ' on. Overwriting TerminID afterwards must not redirect
                                          ' the delete: Anna's appointment disappears and Hans's
                                          ' stays.
                                          Rufe(Fenster, "cmsFunktionen_Opening", Fenster.cmsFunktionen, New ComponentModel.CancelEventArgs())
                                          Fenster.TerminID = Hans.ToString()
                                          Fenster.tsmiTerminLöschen.PerformClick()
                                      End Sub)
        Assert.Null(TestDatenbank.Wert("SELECT ID FROM ntermin WHERE ID = @p0", Anna))
        Assert.NotNull(TestDatenbank.Wert("SELECT ID FROM ntermin WHERE ID = @p0", Hans))
    End Sub

    <Fact>
    Sub Einsehen_UndDetails_ZeigenTerminAuftragUndKunde()
        MitFenster("admin", "geheim", Sub(Fenster)
                                          WähleTermin(Fenster, Hans)
                                          ' The info message combines subject, assigned employee,
                                          ' creator and the linked position with its number and
                                          ' text.
                                          Fenster.btnTerminEinsehen.PerformClick()
                                          Assert.Contains("Schrauben liefern", Meldungen.Last())
                                          Assert.Contains("Mitarbeiter: Hans Huber", Meldungen.Last())
                                          Assert.Contains("Erstellt von: Admin Anna", Meldungen.Last())
                                          Assert.Contains("Position: 7001 Schrauben", Meldungen.Last())
                                          'Details einer Position: ihr Auftrag mit den Positionen
                                          Kontextmenü(Fenster, Fenster.tsmiDetails)
                                          ' For a position, the details show the order it belongs
                                          ' to, including that order's positions.
                                          Assert.StartsWith("Auftrag 1001", Meldungen.Last())
                                          Assert.Contains("A-500 Schraube", Meldungen.Last())
                                          WähleTermin(Fenster, Eva)
                                          ' For an address-linked appointment, the details show
                                          ' the address fields, such as company and city.
                                          Kontextmenü(Fenster, Fenster.tsmiDetails)
                                          Assert.Contains("Firma1: Müller GmbH", Meldungen.Last())
                                          Assert.Contains("Ort: Berlin", Meldungen.Last())
                                      End Sub)
    End Sub

    <Fact>
    Sub ImManagerÖffnen_StartetDenManagerMitAuftragOderAdresse()
        ' Log file written by the external manager started from the window, one line per launch.
        ' It is deleted first so that only this test's two launches are counted.
        Dim Log = "/tmp/terminplaner-manager.log"
        IO.File.Delete(Log)
        MitFenster("admin", "geheim", Sub(Fenster)
                                          WähleTermin(Fenster, Hans)
                                          Fenster.btnManagerÖffnen.PerformClick()
                                          WähleTermin(Fenster, Eva)
                                          Kontextmenü(Fenster, Fenster.tsmiÖffnen)
                                      End Sub)
        ' The manager starts asynchronously, so the test polls up to 50 times at 100 ms, about 5
        ' seconds, until both lines exist. Only then does it compare, in launch order: the
        ' position's order number first, then the address.
        For i = 1 To 50
            If IO.File.Exists(Log) AndAlso IO.File.ReadAllLines(Log).Length = 2 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal({"Auftrag 1001", "Adresse 10"}, IO.File.ReadAllLines(Log))
    End Sub

    <Fact>
    Sub IcsDatei_EnthältDenTermin()
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "Terminplaner-Test.ics")
        IO.File.Delete(Datei)
        ' The save dialog is replaced by a function that returns the temp path for any title, so
        ' the export runs without user input.
        XtraSaveFileDialog.Antwort = Function(Titel) Datei
        MitFenster("admin", "geheim", Sub(Fenster)
                                          WähleTermin(Fenster, Anna)
                                          Kontextmenü(Fenster, Fenster.tsmiIcsErstellen)
                                      End Sub)
        Dim Inhalt = IO.File.ReadAllText(Datei)
        Assert.Contains("BEGIN:VEVENT", Inhalt)
        Assert.Contains("SUMMARY:Angebot besprechen", Inhalt)
        ' Start and end are written as local date-time without a zone suffix, e.g. 21.12.2026
        ' 10:00 becomes 20261221T100000.
        Assert.Contains("DTSTART:20261221T100000", Inhalt)
        Assert.Contains("DTEND:20261221T110000", Inhalt)
    End Sub

    <Fact>
    Sub TermineSuchen_ZeigtTrefferUndAnzahl()
        ' Answers the search prompt. "Müller" matches Eva's appointment through address 10, whose
        ' company is Müller GmbH, and the tab caption shows the hit count.
        Eingabe = "Müller"
        MitFenster("admin", "geheim", Sub(Fenster)
                                          Fenster.btnTermineSuchen.PerformClick()
                                          Assert.Equal({"Kunde anrufen"}, Angezeigt(Fenster))
                                          Assert.Equal("Termine einsehen (1)", Fenster.XtraTabPage_TermineEinsehen.Text)
                                      End Sub)
    End Sub

    <Fact>
    Sub Einrichten_ÜbernimmtZeitraumUndMitarbeiter()
        MitFenster("admin", "geheim", Sub(Fenster)
                                          Dim Gruppe = Fenster.NavBarControlMitarbeiter.ActiveGroup
                                          ' The selected navigation link decides which employee is
                                          ' preset on the appointment-creation tab.
                                          Gruppe.SelectedLink = Enumerable.Range(0, Gruppe.ItemLinks.Count).Select(Function(i) Gruppe.ItemLinks(i)).Single(Function(l) l.Item.Caption = "Eva Engel")
                                          ' The interval is captured before the click so its date,
                                          ' start time and duration can be compared with the
                                          ' fields filled on the creation tab.
                                          Dim Intervall = Fenster.SchedulerControl.SelectedInterval
                                          Fenster.btnTermin.PerformClick()
                                          Assert.Same(Fenster.XtraTabPage_TerminAnlegen, Fenster.XtraTabControlMain.SelectedTabPage)
                                          Assert.Equal(Intervall.Start.Date, Fenster.dtpDatum.DateTime)
                                          Assert.Equal(Intervall.Start.TimeOfDay, Fenster.teAnfang.Time.TimeOfDay)
                                          Assert.Equal(Intervall.Duration, Fenster.teDauer.Time.TimeOfDay)
                                          ' Exactly one employee is checked, and its value "3" is
                                          ' Eva's ID, the same employee number used for her
                                          ' appointment in the constructor.
                                          Assert.Equal("3", Convert.ToString(Assert.Single(Fenster.chkMitarbeiter.CheckedItems.Cast(Of DevExpress.XtraEditors.CheckedListBoxItem)).Value))
                                      End Sub)
    End Sub

End Class
