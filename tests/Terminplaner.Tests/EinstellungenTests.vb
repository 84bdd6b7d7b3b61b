''' <summary>
''' Reiter "Einstellungen" und der Hintergrund: Erinnerungen, Infobereich
''' </summary>
Public Class EinstellungenTests

    ''' <summary>
    ''' The same fresh database and cleared registry and layouts as every other test class, so saved
    ''' settings from one test do not affect another.
    ''' </summary>
    Public Sub New()
        TestDatenbank.Füllen()
        Oberflaeche.Zurücksetzen()
    End Sub

    <Fact>
    Sub Einstellungen_WerdenGespeichert_UndBeimNächstenStartGelesen()
        ' The file dialog is answered with a fixed path, so clicking the manager-path button sets
        ' that path without any user input.
        XtraOpenFileDialog.Antwort = Function(Titel) "/opt/erp/Manager"
        ' Global settings are written into App.config and outlive the test. The Finally block
        ' restores 07:00, 00:10 and "Manager", which other tests assert as defaults.
        Try
            MitFenster("admin", "geheim", Sub(Fenster)
                                              Fenster.teGeschäftAnfang.Time = #1/1/2000 8:15#
                                              Fenster.teHinweis3.Time = #1/1/2000 0:05#
                                              Fenster.btnManagerPfad.PerformClick()
                                              Fenster.chkMailSenden.Checked = True
                                              ' Choosing the last theme entry must switch the
                                              ' active skin at once, before anything is saved.
                                              Fenster.cbTheme.SelectedIndex = Fenster.cbTheme.Properties.Items.Count - 1
                                              Assert.Equal(Fenster.cbTheme.Text, DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName)
                                              Fenster.btnEinstellungenSpeichern.PerformClick()
                                          End Sub)
            ' A second window reads the saved values back: start 08:15, third reminder 5 minutes,
            ' the chosen path, mail sending on, Outlook start still off, and the last theme still
            ' selected.
            MitFenster("admin", "geheim", Sub(Fenster)
                                              Assert.Equal(New TimeSpan(8, 15, 0), CDate(Feld(Fenster, "_GeschäftAnfang")).TimeOfDay)
                                              Assert.Equal(New TimeSpan(0, 5, 0), Fenster.teHinweis3.Time.TimeOfDay)
                                              Assert.Equal("/opt/erp/Manager", Feld(Fenster, "_ManagerPfad"))
                                              Assert.True(CBool(Feld(Fenster, "_EmailSenden")))
                                              Assert.False(CBool(Feld(Fenster, "_OutlookStarten")))
                                              Assert.Equal(Fenster.cbTheme.Properties.Items(Fenster.cbTheme.Properties.Items.Count - 1), Fenster.cbTheme.Text)
                                          End Sub)
        Finally
            AppConfigHelfer.WriteConfigValue("GeschäftAnfang", "07:00")
            AppConfigHelfer.WriteConfigValue("Hinweis3", "00:10")
            AppConfigHelfer.WriteConfigValue("ManagerPfad", "Manager")
        End Try
    End Sub

    <Fact>
    Sub OhneRecht_SindGlobaleEinstellungenGesperrt_PersönlicheWerdenGespeichert()
        ' This account lacks the settings right, so global fields such as business start and
        ' manager path are disabled, while personal ones such as starting Outlook stay editable.
        MitFenster("hans", "", Sub(Fenster)
                                   Assert.False(Fenster.teGeschäftAnfang.Enabled)
                                   Assert.False(Fenster.txtManagerPfad.Enabled)
                                   Assert.True(Fenster.chkOutlookStarten.Enabled)
                                   Fenster.teGeschäftAnfang.Time = #1/1/2000 9:00#
                                   Fenster.chkOutlookStarten.Checked = True
                                   Fenster.btnEinstellungenSpeichern.PerformClick()
                               End Sub)
        ' The disabled start time was set to 09:00, yet App.config must still say 07:00. The
        ' personal Outlook flag lands in the user's registry key as the string "True".
        Assert.Equal("07:00", AppConfigHelfer.ReadConfigValue("GeschäftAnfang"))
        Assert.Equal("True", Registry.CurrentUser.OpenSubKey("Software\Terminplaner").GetValue("OutlookStarten"))
    End Sub

    <Fact>
    Sub EmailVorlage_WirdAngelegtUndGeöffnet()
        Dim Vorlage = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EmailVorlage.txt")
        Dim Log = "/tmp/terminplaner-oeffnen.log"
        ' Both files are deleted first, so their presence afterwards proves the click created the
        ' template and had it opened.
        IO.File.Delete(Vorlage)
        IO.File.Delete(Log)
        MitFenster("admin", "geheim", Sub(Fenster) Fenster.btnEmailVorlage.PerformClick())
        Assert.Contains("{0}", IO.File.ReadAllText(Vorlage))
        ' Opening runs outside the test thread, so the test polls up to 50 times at 100 ms (about
        ' 5 seconds) before it reads the recorded path.
        For i = 1 To 50
            If IO.File.Exists(Log) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(Vorlage, IO.File.ReadAllText(Log).Trim())
    End Sub

    <Fact>
    Sub Layout_WirdGespeichertGeladen_UndNachDemLöschenZurückgesetzt()
        MitFenster("admin", "geheim", Sub(Fenster)
                                          Fenster.SchedulerControl.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Month
                                          Fenster.btnLayoutSpeichern.PerformClick()
                                      End Sub)
        Dim Layouts = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Terminplaner", "Layout")
        ' Saving the layout writes four XML files into the user's application data folder, and the
        ' next window restores the month view from them.
        Assert.Equal(4, IO.Directory.GetFiles(Layouts, "*.xml").Length)
        MitFenster("admin", "geheim", Sub(Fenster)
                                          Assert.Equal(DevExpress.XtraScheduler.SchedulerViewType.Month, Fenster.SchedulerControl.ActiveViewType)
                                          ' Deleting the scheduler's layout file while the window
                                          ' is open must make the view leave month mode. The reset
                                          ' does not happen at the moment of the delete, so
                                          ' messages are pumped for up to 10 seconds.
                                          IO.File.Delete(IO.Path.Combine(Layouts, "SchedulerControl.xml"))
                                          Dim Ende = Date.Now.AddSeconds(10)
                                          While Fenster.SchedulerControl.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Month AndAlso Date.Now < Ende
                                              Application.DoEvents()
                                              Threading.Thread.Sleep(50)
                                          End While
                                          Assert.NotEqual(DevExpress.XtraScheduler.SchedulerViewType.Month, Fenster.SchedulerControl.ActiveViewType)
                                      End Sub)
    End Sub

    <Fact>
    Sub Erinnerung_KommtZurPassendenVorlaufzeit_NurEinmal_UndDasSymbolVerschwindetBeimSchließen()
        'Der spätere Termin steht zuerst in der Tabelle: erinnert wird an den nächsten
        TestDatenbank.Termin(1, 1, Date.Now.AddMinutes(50), Date.Now.AddMinutes(80), "Später")
        ' This appointment starts in 25 minutes. With lead times of 60, 30 and 10 minutes, 25
        ' falls under the 30-minute one, which is index 1.
        Dim ID = TestDatenbank.Termin(1, 1, Date.Now.AddMinutes(25), Date.Now.AddMinutes(55), "Rückruf")
        Dim Symbol As NotifyIcon = Nothing
        MitFenster("admin", "geheim", Sub(Fenster)
                                          Symbol = Fenster.NotifyIcon1
                                          Assert.NotNull(Symbol.Icon)
                                          'Hinweise 01:00, 00:30, 00:10: in 25 Minuten gilt der zweite
                                          Rufe(Fenster, "_TimerRefresh_Tick", Fenster, EventArgs.Empty)
                                          Assert.StartsWith("Rückruf", Symbol.BalloonTipText)
                                          ' Shown reminders are kept as "ID/lead index" keys. The
                                          ' second tick below finds the key already present and
                                          ' leaves the balloon text empty.
                                          Assert.Equal($"{ID}/1", CType(Feld(Fenster, "_GezeigteHinweise"), HashSet(Of String)).Single())
                                          Symbol.BalloonTipText = ""
                                          Rufe(Fenster, "_TimerRefresh_Tick", Fenster, EventArgs.Empty)
                                          Assert.Equal("", Symbol.BalloonTipText)
                                          ' Moving the start to 5 minutes ahead falls under the
                                          ' 10-minute lead, index 2. That is a new key, so the
                                          ' reminder appears again.
                                          TestDatenbank.Ausführen("UPDATE ntermin SET Starttime = @p0 WHERE ID = @p1", Date.Now.AddMinutes(5), ID)
                                          Rufe(Fenster, "_TimerRefresh_Tick", Fenster, EventArgs.Empty)
                                          Assert.StartsWith("Rückruf", Symbol.BalloonTipText)
                                      End Sub)
        ' Closing the window must hide the tray icon, or it would linger after the program ends.
        Assert.False(Symbol.Visible)
    End Sub

End Class
