Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.iCalendar
Imports System.IO
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Imports System.Security.Permissions
Imports System.ComponentModel
Imports Microsoft.Win32
Imports DevExpress.XtraSplashScreen
Imports NLog

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Class-level Dim is Private. This Integer reads 0 until it is assigned, so code that runs
    ''' before that sees user 0.
    ''' </summary>
    Dim _Benutzer As Integer
    ''' <summary>
    ''' Both bounds are full Date values, not bare times. Comparing them with another Date also
    ''' compares the calendar day. An end of 18:00 on one day is later than 08:00 on any earlier
    ''' day.
    ''' </summary>
    Dim _GeschäftAnfang As Date
    ''' <summary>
    ''' Only the TimeOfDay of _GeschäftAnfang and _GeschäftEnde is compared in PrüfeTermin, so the
    ''' date part attached by Date.Parse in LadeEinstellungen never affects the business-hours
    ''' check.
    ''' </summary>
    Dim _GeschäftEnde As Date
    ''' <summary>
    ''' These Boolean flags are Private and hold False until they are assigned. Any check that runs
    ''' before loading sees every option and permission as off.
    ''' </summary>
    Dim _TermineFarbe As Boolean
    ''' <summary>
    ''' Read from the per-user registry key in LadeEinstellungen. SendeEmails starts Outlook only
    ''' when this is True and no process named OUTLOOK is running.
    ''' </summary>
    Dim _OutlookStarten As Boolean
    ''' <summary>
    ''' When False, SendeEmails returns at once, so creating or updating an appointment sends no
    ''' mail at all.
    ''' </summary>
    Dim _EmailSenden As Boolean
    ''' <summary>
    ''' Read only where the global setting editors are enabled and where btnEinstellungenSpeichern
    ''' decides whether to write App.config. In both places it works together with
    ''' _EinstellungenÄndern.
    ''' </summary>
    Dim _istAdmin As Boolean
    Dim _EinstellungenÄndern As Boolean
    ''' <summary>
    ''' Decides which employees get a navigation link in LadeMitarbeiter. It also decides whether
    ''' LadeTermineInScheduler loads everyone's appointments (ID 0) or only the user's own when no
    ''' link is chosen.
    ''' </summary>
    Dim _FremdeTermineEinsehen As Boolean
    ''' <summary>
    ''' Checked first in DarfBearbeiten. When True, editing and deleting are allowed for any
    ''' appointment, whoever it is assigned to or was created by.
    ''' </summary>
    Dim _FremdeTermineBearbeiten As Boolean
    ''' <summary>
    ''' Read once at load time. Picking a new path and saving only changes App.config, so
    ''' ImManagerÖffnen keeps starting the old path until the next start.
    ''' </summary>
    Dim _ManagerPfad As String
    ''' <summary>
    ''' WithEvents means assigning a new FileSystemWatcher detaches the Handles methods from the old
    ''' instance and attaches them to the new one. Setting the field to Nothing detaches them.
    ''' FileSystemWatcher raises its events on a thread-pool thread unless SynchronizingObject is
    ''' set, so handlers that touch controls must marshal to the UI thread.
    ''' </summary>
    Friend WithEvents watcher As System.IO.FileSystemWatcher

    Dim _IstVorgangAusGrid As Boolean           'Termine und Details können nur bearbeitet/gelöscht werden wenn der Vorgang an sich im Grid sichtbar und angeklickt ist. 
    ''' <summary>
    ''' Meaningful only while _IstVorgangAusGrid is True. btnTerminAnlegen_Click substitutes
    ''' Art.Keine otherwise, so a stale value here is ignored.
    ''' </summary>
    Dim _ArtAusgrid As Art

    ''' <summary>
    ''' This is a Windows Forms timer, so Tick runs on the UI thread and can touch controls
    ''' directly. A tick cannot start while the UI thread is still busy with the previous one or
    ''' with other work. Reassigning the field rewires its WithEvents handlers the same way as the
    ''' watcher.
    ''' </summary>
    Friend WithEvents _TimerRefresh As System.Windows.Forms.Timer

    ''' <summary>
    ''' Public String, so code outside this form can read or overwrite the selected appointment ID
    ''' between opening the menu and choosing an entry.
    ''' </summary>
    Public TerminID As String                   'Kontextmenü

    ''' <summary>
    ''' Declared without an initializer, so it is Nothing until assigned. Logging before that throws
    ''' NullReferenceException.
    ''' </summary>
    Private logger As Logger

    ''' <summary>
    ''' Disposed in Dispose when disposing is True. Designer components registered with this
    ''' container are released together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents XtraTabControlMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage_TerminAnlegen As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage_TermineEinsehen As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage_Einstellungen As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControlTerminAnlegen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtSuchtext As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents chkMitarbeiter As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents TabbedControlGroup2 As DevExpress.XtraLayout.TabbedControlGroup
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SplitterItem2 As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents txtNotizen As DevExpress.XtraEditors.MemoEdit
    ''' <summary>
    ''' A TimeEdit holds a Date value, so a duration entered here is a point in time. Its
    ''' time-of-day part has to be read as a length.
    ''' </summary>
    Friend WithEvents teDauer As DevExpress.XtraEditors.TimeEdit
    ''' <summary>
    ''' Only the TimeOfDay of this editor is used. The day always comes from dtpDatum, so a start of
    ''' 09:15 on day D becomes D + 09:15.
    ''' </summary>
    Friend WithEvents teAnfang As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SplitterItem1 As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents dtpDatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtÜberschrift As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cbAuftragPositionKunde As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAuftragPositionKunde As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents XtraTabControlAusgabe As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage_Auftrag As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage_Position As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage_Kunde As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TabbedControlGroup4 As DevExpress.XtraLayout.TabbedControlGroup
    Friend WithEvents LayoutControlGroup5 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridControlAuftrag As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewAuftrag As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControlPosition As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewPosition As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControlKunde As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewKunde As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnSuchen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTerminAnlegen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlTerminEinsehen As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' The appointment mappings are set in frmMain_Load before the first DataSource assignment. Any
    ''' table given to ZeigeTermine must provide Beginn, Ende, Überschrift, Notiz, ID, Zähler and
    ''' Name, plus a column for every other custom field name.
    ''' </summary>
    Friend WithEvents SchedulerStorage As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents LayoutControlGroup6 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents btnTermin As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents NavBarControlMitarbeiter As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents SchedulerControl As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents DateNavigator As DevExpress.XtraScheduler.DateNavigator
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SplitterItem4 As DevExpress.XtraLayout.SplitterItem
    ''' <summary>
    ''' The wait form is shown and closed around every reload in LadeTermineInScheduler, including
    ''' the reloads started by the timer each minute.
    ''' </summary>
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents LayoutControlEinstellungen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup7 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' Its Tag holds the appointment ID captured when the menu opened. TerminDerAktion reads that
    ''' copy for every menu entry instead of the current selection.
    ''' </summary>
    Friend WithEvents cmsFunktionen As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiÖffnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbAuswahlSuche As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' A tray icon can stay visible in the notification area after the process ends unless it is
    ''' hidden or disposed first.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    ''' <summary>
    ''' Switches btnTerminAnlegen_Click between updating _TerminBearbeiten and inserting new rows.
    ''' TerminBearbeiten checks it; a finished update and btnTermin_Click clear it.
    ''' </summary>
    Friend WithEvents chkUpdateTermin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents tsmiTerminLöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTerminBearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' These three buttons and btnManagerÖffnen are enabled only while
    ''' SchedulerControl_SelectionChanged finds a selected appointment.
    ''' </summary>
    Friend WithEvents btnTerminLöschen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTerminBearbeiten As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTerminEinsehen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnManagerÖffnen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents teGeschäftAnfang As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents teGeschäftEnde As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents chkTerminFarbe As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' The TimeOfDay of each reminder editor is a lead time before the next appointment.
    ''' PrüfeErinnerung reads the controls directly, so an edited value takes effect on the next
    ''' tick even before it is saved.
    ''' </summary>
    Friend WithEvents teHinweis1 As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents teHinweis2 As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents teHinweis3 As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents btnEmailVorlage As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEinstellungenSpeichern As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlGroup12 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup10 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup13 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Filled with every registered skin name in LadeEinstellungen. Choosing an entry applies the
    ''' skin at once, and its Text is what btnEinstellungenSpeichern stores in the registry.
    ''' </summary>
    Friend WithEvents cbTheme As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnLayoutSpeichern As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnLayoutPfad As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlGroup11 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnAnsichtMonat As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAnsichtWoche As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAnsichtArbeitswoche As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAnsichtTag As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem40 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem41 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkOutlookStarten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblVersion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkMailSenden As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem42 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Edited by hand or through btnManagerPfad_Click. Only the saved App.config value, read back
    ''' into _ManagerPfad at the next start, is used to launch the manager.
    ''' </summary>
    Friend WithEvents txtManagerPfad As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' The search range is split across two independent editors. Nothing in these declarations
    ''' keeps dateVon on or before dateBis, so each may be empty or out of order.
    ''' </summary>
    Friend WithEvents dateVon As DevExpress.XtraEditors.DateEdit
    ''' <summary>
    ''' An empty editor reaches the loading code as the default Date value. LadeTermineInScheduler
    ''' treats that value as "no bound" on that side.
    ''' </summary>
    Friend WithEvents dateBis As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem43 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem44 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' Its first item is always an empty string, which btnSuchen_Click turns into Nothing, meaning
    ''' the search is not limited to one column.
    ''' </summary>
    Friend WithEvents cbGenaueSuche As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem45 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents btnTermineSuchen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem46 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnManagerPfad As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem47 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnAktualisieren As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem48 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents tsmiIcsErstellen As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Art des Vorganges, der mit einem Termin verknüpft ist
    ''' </summary>
    Public Enum Art
        ''' <summary>
        ''' Keine means the appointment has no link. SetzeVorgang clears both link fields for it,
        ''' and btnTerminAnlegen_Click stores it with the number 0.
        ''' </summary>
        Keine
        Auftrag
        ''' <summary>
        ''' Position is used when creating and editing. BekommeVorgang never returns it, because it
        ''' replaces a position with the order it belongs to.
        ''' </summary>
        Position
        Kunde
    End Enum

    ''' <summary>
    ''' True, wenn die Einstellung "Datenbank" MSSQL nennt; sonst wird MySQL aufgerufen
    ''' </summary>
    Dim _MSSQL As Boolean
    ''' <summary>
    ''' Die Mitarbeiter aus der Datenbank (für die Auswahl, die Navigation und die E-Mail-Adressen)
    ''' </summary>
    Dim _Mitarbeiter As DataTable
    ''' <summary>
    ''' Mitarbeiter, dessen Termine in der Navigation gewählt sind (0 = eigene bzw. alle)
    ''' </summary>
    Dim _AnzeigeMitarbeiter As Integer
    ''' <summary>
    ''' ID des Termines, der gerade bearbeitet wird
    ''' </summary>
    Dim _TerminBearbeiten As String
    ''' <summary>
    ''' Maps a MitarbeiterID, as a string, to that employee's colour. It is rebuilt on every
    ''' ZeigeTermine and stays empty when colouring is off, so appointments then keep the default
    ''' look.
    ''' </summary>
    Private ReadOnly _Farben As New Dictionary(Of String, Color)
    ''' <summary>
    ''' Holds "appointment ID/reminder index" keys that are never removed while the form lives. Each
    ''' reminder for an appointment therefore pops up at most once per run.
    ''' </summary>
    Private ReadOnly _GezeigteHinweise As New HashSet(Of String)
    ''' <summary>
    ''' Keyed by control Name, these streams hold each control's layout as the designer built it.
    ''' They are captured before any saved XML is applied and are rewound before every restore.
    ''' </summary>
    Private ReadOnly _StandardLayouts As New Dictionary(Of String, MemoryStream)

    ''' <summary>
    ''' Only builds the controls. Login, settings and data loading all happen later in frmMain_Load.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The Finally makes sure the base form is disposed even when disposing the component container
    ''' throws.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Anmeldung und Einstellungen"

    ''' <summary>
    ''' Meldet den Benutzer an (Anmeldename und Passwort aus der Befehlszeile, sonst erfragt) und lädt die Einstellungen
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Logging is configured first so logger is set before any later step in this method, or
        ' any handler it triggers, writes an error.
        LogManager.Configuration = LoggingHelfer.BekommeKonfiguration()
        logger = LogManager.GetLogger("frmMain")
        ' Any other value, including a missing one, selects the MySQL branch. Every later database
        ' call in this form switches on this flag.
        _MSSQL = AppConfigHelfer.ReadConfigValue("Datenbank") = "MSSQL"

        ' Skip(1) drops the program path. Exactly two remaining arguments are taken as name and
        ' password; any other count falls back to the input boxes.
        Dim Argumente = Environment.GetCommandLineArgs().Skip(1).ToArray()
        Dim Anmeldename As String
        Dim Passwort As String
        If Argumente.Length = 2 Then
            Anmeldename = Argumente(0)
            Passwort = Argumente(1)
        Else
            Anmeldename = XtraInputBox.Show("Anmeldename:", "Anmeldung", "")
            Passwort = XtraInputBox.Show("Passwort:", "Anmeldung", "")
        End If

        ' OrElse short-circuits, so Einloggen is called only when both a name and a password were
        ' given.
        If Anmeldename Is Nothing OrElse Passwort Is Nothing OrElse Not If(_MSSQL, MSSQL.Einloggen(Anmeldename, Passwort), MySQL.Einloggen(Anmeldename, Passwort)) Then
            XtraMessageBox.Show("Anmeldename oder Passwort ist falsch.", "Anmeldung", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Close inside Load still needs the Return so that no data loading or timer setup
            ' runs. FormClosing then finds the timer and watcher still Nothing.
            Close()
            Return
        End If

        ' The employee ID is the first cell of the first row that the lookup returns for this
        ' login.
        _Benutzer = Convert.ToInt32(If(_MSSQL, MSSQL.BekommeMitarbeiterID(Anmeldename, Passwort), MySQL.BekommeMitarbeiterID(Anmeldename, Passwort)).Rows(0)(0))
        Dim Rechte = If(_MSSQL, MSSQL.BekommeUserGruppe(_Benutzer), MySQL.BekommeUserGruppe(_Benutzer))
        ' When no rights row comes back, all four permission flags stay False. The user then sees
        ' only their own appointments and cannot change global settings or edit others'
        ' appointments.
        If Rechte IsNot Nothing Then
            _istAdmin = Convert.ToBoolean(Rechte.Rows(0)("Sysop"))
            _FremdeTermineEinsehen = Convert.ToBoolean(Rechte.Rows(0)("Fremde Termine einsehen"))
            _FremdeTermineBearbeiten = Convert.ToBoolean(Rechte.Rows(0)("Fremde Termine bearbeiten"))
            _EinstellungenÄndern = Convert.ToBoolean(Rechte.Rows(0)("Einstellungen"))
        End If

        ' Order matters: the permission flags and _Benutzer must be set before LadeEinstellungen
        ' enables editors and before LadeMitarbeiter filters the navigation.
        LadeEinstellungen()
        LadeMitarbeiter()
        ' The mappings must be in place before LadeTermineInScheduler assigns the first
        ' DataSource, or the scheduler would not know which columns hold start, end, subject and
        ' notes.
        With SchedulerStorage.Appointments
            .Mappings.Start = "Beginn"
            .Mappings.End = "Ende"
            .Mappings.Subject = "Überschrift"
            .Mappings.Description = "Notiz"
            ' Only the custom field mappings already defined on the storage are touched. Three
            ' have differently named columns, and every other one reads the column of its own
            ' name.
            For Each Mapping As AppointmentCustomFieldMapping In .CustomFieldMappings
                Select Case Mapping.Name
                    Case "TerminID" : Mapping.Member = "ID"
                    Case "Position" : Mapping.Member = "Zähler"
                    Case "MitarbeiterName" : Mapping.Member = "Name"
                    Case Else : Mapping.Member = Mapping.Name
                End Select
            Next
        End With
        ' The scheduler's right-click menu is this strip. cmsFunktionen_Opening then cancels it
        ' when no appointment is selected.
        SchedulerControl.ContextMenuStrip = cmsFunktionen
        SchedulerControl.GoToDate(Date.Today)
        ' The tray icon reuses the form icon. PrüfeErinnerung shows its reminder balloons through
        ' this icon.
        NotifyIcon1.Icon = Icon
        ' Layouts are loaded before the first appointment load, so the captured default layouts
        ' come from the designer and not from saved files.
        LadeLayouts()
        LadeTermineInScheduler()

        ' 60000 ms is one minute. The timer is created only after the first load, so the first
        ' automatic reload and reminder check come a minute later.
        _TimerRefresh = New System.Windows.Forms.Timer With {.Interval = 60000}
        _TimerRefresh.Start()
    End Sub

    ''' <summary>
    ''' Lädt die globalen Einstellungen (App.config) und die persönlichen (Registry) in die Felder und den Reiter "Einstellungen"
    ''' </summary>
    Private Sub LadeEinstellungen()
        ' Each value must parse as a time such as "08:30", the format btnEinstellungenSpeichern
        ' writes. Date.Parse attaches today's date to it.
        _GeschäftAnfang = Date.Parse(AppConfigHelfer.ReadConfigValue("GeschäftAnfang"))
        _GeschäftEnde = Date.Parse(AppConfigHelfer.ReadConfigValue("GeschäftEnde"))
        ' Parses the "True"/"False" text that Boolean.ToString produced when the settings were
        ' saved.
        _TermineFarbe = Convert.ToBoolean(AppConfigHelfer.ReadConfigValue("TermineFarbe"))
        _ManagerPfad = AppConfigHelfer.ReadConfigValue("ManagerPfad")
        teGeschäftAnfang.Time = _GeschäftAnfang
        teGeschäftEnde.Time = _GeschäftEnde
        chkTerminFarbe.Checked = _TermineFarbe
        teHinweis1.Time = Date.Parse(AppConfigHelfer.ReadConfigValue("Hinweis1"))
        teHinweis2.Time = Date.Parse(AppConfigHelfer.ReadConfigValue("Hinweis2"))
        teHinweis3.Time = Date.Parse(AppConfigHelfer.ReadConfigValue("Hinweis3"))
        txtManagerPfad.Text = _ManagerPfad

        ' CreateSubKey opens the key or creates it on first run, so the reads below fall back to
        ' their defaults instead of failing on a missing key.
        Using Schlüssel = Registry.CurrentUser.CreateSubKey("Software\Terminplaner")
            ' Stored as "True"/"False" strings by btnEinstellungenSpeichern. A missing value
            ' yields the default False.
            _OutlookStarten = Convert.ToBoolean(Schlüssel.GetValue("OutlookStarten", False))
            _EmailSenden = Convert.ToBoolean(Schlüssel.GetValue("EmailSenden", False))
            chkOutlookStarten.Checked = _OutlookStarten
            chkMailSenden.Checked = _EmailSenden
            For Each Skin As DevExpress.Skins.SkinContainer In DevExpress.Skins.SkinManager.Default.Skins
                cbTheme.Properties.Items.Add(Skin.SkinName)
            Next
            ' Falls back to the skin currently active when no theme has been stored for this user.
            cbTheme.EditValue = Schlüssel.GetValue("Theme", DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName)
        End Using
        lblVersion.Text = $"Version {GetType(frmMain).Assembly.GetName().Version}"

        'Globale Einstellungen dürfen nur Administratoren und Mitarbeiter mit dem Recht dazu ändern
        For Each Editor As Control In {teGeschäftAnfang, teGeschäftEnde, chkTerminFarbe, teHinweis1, teHinweis2, teHinweis3, txtManagerPfad, btnManagerPfad, btnEmailVorlage}
            ' Only these global editors are locked. The Outlook, mail and theme options stay
            ' editable because they are per-user registry values.
            Editor.Enabled = _istAdmin OrElse _EinstellungenÄndern
        Next
    End Sub

    ''' <summary>
    ''' Füllt die Mitarbeiterauswahl und die Navigation (ohne das Recht, fremde Termine einzusehen, nur mit dem eigenen Namen)
    ''' </summary>
    Private Sub LadeMitarbeiter()
        ' The navigation group is created before the Nothing check, so the navigation always has
        ' an active group even when no employees load.
        _Mitarbeiter = If(_MSSQL, MSSQL.BekommeMitarbeiter(), MySQL.BekommeMitarbeiter())
        Dim Gruppe = NavBarControlMitarbeiter.Groups.Add(New NavBarGroup("Mitarbeiter") With {.Expanded = True})
        NavBarControlMitarbeiter.ActiveGroup = Gruppe
        If _Mitarbeiter Is Nothing Then Return
        For Each Zeile As DataRow In _Mitarbeiter.Rows
            Dim Name = $"{Zeile("Vorname")} {Zeile("Nachname")}"
            ' Every employee goes into the assignment list regardless of rights, with their ID as
            ' the item value read by btnTerminAnlegen_Click and SetzeMitarbeiter.
            chkMitarbeiter.Items.Add(Zeile("Mitarbeiter"), Name)
            If _FremdeTermineEinsehen OrElse Convert.ToInt32(Zeile("Mitarbeiter")) = _Benutzer Then
                ' The link's Tag carries the employee ID that NavBarControlMitarbeiter_LinkClicked
                ' and btnTermin_Click read back.
                Gruppe.ItemLinks.Add(NavBarControlMitarbeiter.Items.Add(New NavBarItem(Name) With {.Tag = Zeile("Mitarbeiter")}))
            End If
        Next
    End Sub

    Private Sub btnEinstellungenSpeichern_Click(sender As Object, e As EventArgs) Handles btnEinstellungenSpeichern.Click
        Try
            ' Without the right, only the personal registry values below are written; the global
            ' editors are disabled for such users anyway.
            If _istAdmin OrElse _EinstellungenÄndern Then
                ' "HH:mm" writes a time like 8:30 as "08:30", which Date.Parse in
                ' LadeEinstellungen reads back.
                AppConfigHelfer.WriteConfigValue("GeschäftAnfang", teGeschäftAnfang.Time.ToString("HH:mm"))
                AppConfigHelfer.WriteConfigValue("GeschäftEnde", teGeschäftEnde.Time.ToString("HH:mm"))
                AppConfigHelfer.WriteConfigValue("TermineFarbe", chkTerminFarbe.Checked.ToString())
                AppConfigHelfer.WriteConfigValue("Hinweis1", teHinweis1.Time.ToString("HH:mm"))
                AppConfigHelfer.WriteConfigValue("Hinweis2", teHinweis2.Time.ToString("HH:mm"))
                AppConfigHelfer.WriteConfigValue("Hinweis3", teHinweis3.Time.ToString("HH:mm"))
                AppConfigHelfer.WriteConfigValue("ManagerPfad", txtManagerPfad.Text)
            End If
            Using Schlüssel = Registry.CurrentUser.CreateSubKey("Software\Terminplaner")
                ' The skin itself was already applied when it was chosen. Only the stored value
                ' waits for the next start.
                Schlüssel.SetValue("Theme", cbTheme.Text)
                Schlüssel.SetValue("OutlookStarten", chkOutlookStarten.Checked.ToString())
                Schlüssel.SetValue("EmailSenden", chkMailSenden.Checked.ToString())
            End Using
            ' The fields read at load time, such as the business hours and _ManagerPfad, are not
            ' refreshed here, which is why the message points to the next start.
            XtraMessageBox.Show("Die Einstellungen wurden gespeichert und werden beim nächsten Start wirksam.", "Einstellungen", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            logger.Error($"Fehler beim Speichern der Einstellungen.{Environment.NewLine}{ex.Message}")
            XtraMessageBox.Show("Die Einstellungen konnten nicht gespeichert werden.", "Einstellungen", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cbTheme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTheme.SelectedIndexChanged
        ' Changes the default look and feel for the whole application immediately, not only for
        ' this form.
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(cbTheme.Text)
    End Sub

    Private Sub btnManagerPfad_Click(sender As Object, e As EventArgs) Handles btnManagerPfad.Click
        ' Only fills the text box. The path reaches App.config when the settings are saved and
        ' reaches _ManagerPfad at the next start.
        Dim Dialog As New XtraOpenFileDialog With {.Title = "Managerpfad wählen", .FileName = txtManagerPfad.Text}
        If Dialog.ShowDialog() = DialogResult.OK Then
            txtManagerPfad.Text = Dialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Pfad der Vorlage für E-Mails (neben der Konfiguration); fehlt sie, wird eine einfache angelegt
    ''' </summary>
    Private Function EmailVorlage() As String
        ' The template lives in the folder of the application's configuration file, so all users
        ' of one installation share it.
        Dim Pfad = Path.Combine(Path.GetDirectoryName(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile), "EmailVorlage.txt")
        If Not File.Exists(Pfad) Then
            ' Doubled braces in the interpolated string become single braces, giving String.Format
            ' placeholders {0} title, {1} start, {2} end, {3} notes and {4} employee name, in the
            ' order SendeEmails passes them. Literal braces added to the template by hand must be
            ' doubled, or String.Format fails and SendeEmails logs the error.
            File.WriteAllText(Pfad, $"Hallo {{4}},{Environment.NewLine}{Environment.NewLine}für Sie wurde ein Termin eingetragen: {{0}}{Environment.NewLine}Beginn: {{1:dd.MM.yyyy HH:mm}}{Environment.NewLine}Ende: {{2:dd.MM.yyyy HH:mm}}{Environment.NewLine}{Environment.NewLine}{{3}}")
        End If
        Return Pfad
    End Function

    ''' <summary>
    ''' Öffnet eine Datei oder einen Ordner mit dem Programm des Desktops (unter Mono über xdg-open)
    ''' </summary>
    Private Sub Öffne(Pfad As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The path is wrapped in quotes so that a path with spaces reaches xdg-open as one
            ' argument.
            Process.Start("xdg-open", $"""{Pfad}""")
        Else
            ' On Windows the path is handed to Process.Start directly, which relies on the shell
            ' to open a folder or document with its associated program.
            Process.Start(Pfad)
        End If
    End Sub

    Private Sub btnEmailVorlage_Click(sender As Object, e As EventArgs) Handles btnEmailVorlage.Click
        Try
            Öffne(EmailVorlage())
        Catch ex As Exception
            logger.Error($"Die Vorlage für E-Mails konnte nicht geöffnet werden.{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

#End Region

#Region "Layout"

    ''' <summary>
    ''' Ordner, in dem die Layouts des Benutzers als XML-Dateien liegen
    ''' </summary>
    Private ReadOnly Property LayoutPfad As String
        Get
            ' Lies under the roaming application data folder, so each Windows user has their own
            ' saved layouts.
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Terminplaner", "Layout")
        End Get
    End Property

    Private ReadOnly Property LayoutElemente As Object()
        Get
            ' Typed as Object, so SaveLayoutToStream, RestoreLayoutFromXml and Name are resolved
            ' late at run time. Each element needs those members and a unique Name, because the
            ' Name is both the file name and the dictionary key.
            Return {LayoutControlTerminAnlegen, LayoutControlTerminEinsehen, LayoutControlEinstellungen, SchedulerControl}
        End Get
    End Property

    ''' <summary>
    ''' Merkt sich die Standardlayouts, lädt die gespeicherten und überwacht den Layoutordner
    ''' </summary>
    Private Sub LadeLayouts()
        Try
            ' CreateDirectory does nothing if the folder exists. The folder must exist before the
            ' FileSystemWatcher is constructed on it.
            Directory.CreateDirectory(LayoutPfad)
            For Each Element In LayoutElemente
                Dim Standard As New MemoryStream
                ' The default layout is captured before the saved file is applied. Reversing these
                ' steps would make the saved layout the one restored after a deletion.
                Element.SaveLayoutToStream(Standard)
                _StandardLayouts(Element.Name) = Standard
                Dim Datei = Path.Combine(LayoutPfad, $"{Element.Name}.xml")
                If File.Exists(Datei) Then
                    Element.RestoreLayoutFromXml(Datei)
                End If
            Next
            ' Created last, so an error while restoring a layout leaves the watcher unset and
            ' deleted files are then not noticed.
            watcher = New FileSystemWatcher(LayoutPfad, "*.xml") With {.EnableRaisingEvents = True}
        Catch ex As Exception
            logger.Error($"Fehler beim Laden der Layouts.{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Wird eine Layoutdatei gelöscht, kommt das Standardlayout zurück (auf dem UI-Thread)
    ''' </summary>
    Private Sub watcher_Deleted(sender As Object, e As FileSystemEventArgs) Handles watcher.Deleted
        ' Watcher events arrive on a thread-pool thread, so the restore is posted to the UI
        ' thread. e.Name "SchedulerControl.xml" yields the key "SchedulerControl".
        BeginInvoke(New Action(Sub() StelleStandardlayoutWiederHer(Path.GetFileNameWithoutExtension(e.Name))))
    End Sub

    Private Sub StelleStandardlayoutWiederHer(Name As String)
        For Each Element In LayoutElemente
            ' A deleted XML whose name matches no element is ignored, and the dictionary is only
            ' indexed for names that match.
            If Element.Name = Name Then
                ' A previous restore left the stream at its end, so it must be rewound before it
                ' can be read again.
                _StandardLayouts(Name).Position = 0
                Element.RestoreLayoutFromStream(_StandardLayouts(Name))
            End If
        Next
    End Sub

    Private Sub btnLayoutSpeichern_Click(sender As Object, e As EventArgs) Handles btnLayoutSpeichern.Click
        Try
            Directory.CreateDirectory(LayoutPfad)
            For Each Element In LayoutElemente
                ' Overwrites each control's file with its current layout. This does not raise the
                ' watcher's Deleted event, so nothing is reset.
                Element.SaveLayoutToXml(Path.Combine(LayoutPfad, $"{Element.Name}.xml"))
            Next
        Catch ex As Exception
            logger.Error($"Fehler beim Speichern der Layouts.{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

    Private Sub btnLayoutPfad_Click(sender As Object, e As EventArgs) Handles btnLayoutPfad.Click
        Try
            Öffne(LayoutPfad)
        Catch ex As Exception
            logger.Error($"Der Layoutpfad konnte nicht geöffnet werden.{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

#End Region

#Region "Termin anlegen"

    ''' <summary>
    ''' Füllt "Genau" mit den Spalten der gewählten Suche und zeigt deren Ergebnisreiter
    ''' </summary>
    Private Sub cbAuswahlSuche_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbAuswahlSuche.SelectedIndexChanged
        cbGenaueSuche.Properties.Items.Clear()
        ' The empty first entry means "no column". Selecting it at the end resets a restriction
        ' left over from the previous search type.
        cbGenaueSuche.Properties.Items.Add("")
        Select Case cbAuswahlSuche.Text
            Case "Auftrag"
                cbGenaueSuche.Properties.Items.AddRange({"Auftrag", "Vorgangsnummer", "Datum", "Firma", "Kundennummer"})
                XtraTabControlAusgabe.SelectedTabPage = XtraTabPage_Auftrag
            Case "Position"
                cbGenaueSuche.Properties.Items.AddRange({"Auftrag", "Firma", "Kundennummer", "Bezeichnung", "Pos-Bezeichnung"})
                XtraTabControlAusgabe.SelectedTabPage = XtraTabPage_Position
            Case "Kunde"
                cbGenaueSuche.Properties.Items.AddRange({"Adresse", "Name", "Vorname", "Firma", "Straße", "PLZ", "Ort", "Kundennummer"})
                XtraTabControlAusgabe.SelectedTabPage = XtraTabPage_Kunde
        End Select
        cbGenaueSuche.SelectedIndex = 0
    End Sub

    Private Sub btnSuchen_Click(sender As Object, e As EventArgs) Handles btnSuchen.Click
        ' An empty column choice is passed as Nothing so the search is not narrowed to a single
        ' column.
        Dim Genau = If(cbGenaueSuche.Text = "", Nothing, cbGenaueSuche.Text)
        Select Case cbAuswahlSuche.Text
            Case "Auftrag"
                GridControlAuftrag.DataSource = If(_MSSQL, MSSQL.SucheAuftrag(txtSuchtext.Text, Genau), MySQL.SucheAuftrag(txtSuchtext.Text, Genau))
            Case "Position"
                GridControlPosition.DataSource = If(_MSSQL, MSSQL.SuchePositionen(txtSuchtext.Text, Genau), MySQL.SuchePositionen(txtSuchtext.Text, Genau))
            Case "Kunde"
                GridControlKunde.DataSource = If(_MSSQL, MSSQL.SucheKunde(txtSuchtext.Text, Genau), MySQL.SucheKunde(txtSuchtext.Text, Genau))
            ' Reached while no search type is chosen, so no grid is queried.
            Case Else
                XtraMessageBox.Show("Bitte wählen, wonach gesucht werden soll.", "Suchen", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select
    End Sub

    ''' <summary>
    ''' Ein Klick auf eine Zeile verknüpft den Termin mit diesem Auftrag, dieser Position oder diesem Kunden
    ''' </summary>
    Private Sub GridView_RowClick(sender As Object, e As RowClickEventArgs) Handles GridViewAuftrag.RowClick, GridViewPosition.RowClick, GridViewKunde.RowClick
        ' GetDataRow returns Nothing for rows without data, such as group rows, which the next
        ' line skips.
        Dim Zeile = CType(sender, GridView).GetDataRow(e.RowHandle)
        If Zeile Is Nothing Then Return
        If sender Is GridViewAuftrag Then
            SetzeVorgang(Art.Auftrag, Zeile("Auftrag"))
        ElseIf sender Is GridViewPosition Then
            ' Position rows carry their number in the column "Counter", while Auftrag and Kunde
            ' rows use "Auftrag" and "Adresse".
            SetzeVorgang(Art.Position, Zeile("Counter"))
        Else
            SetzeVorgang(Art.Kunde, Zeile("Adresse"))
        End If
    End Sub

    Private Sub SetzeVorgang(VorgangsArt As Art, Nummer As Object)
        _ArtAusgrid = VorgangsArt
        ' Art.Keine marks the link as absent, so both link fields are cleared instead of showing
        ' "Keine".
        _IstVorgangAusGrid = VorgangsArt <> Art.Keine
        cbAuftragPositionKunde.EditValue = If(_IstVorgangAusGrid, VorgangsArt.ToString(), Nothing)
        txtAuftragPositionKunde.Text = If(_IstVorgangAusGrid, Convert.ToString(Nummer), "")
    End Sub

    ''' <summary>
    ''' Hakt nur den angegebenen Mitarbeiter an
    ''' </summary>
    Private Sub SetzeMitarbeiter(MitarbeiterID As Object)
        chkMitarbeiter.UnCheckAll()
        For i = 0 To chkMitarbeiter.Items.Count - 1
            ' Both sides are compared as strings so that an Integer ID matches a value boxed by
            ' the database in another numeric type. When nothing matches, no employee stays
            ' checked.
            If Convert.ToString(chkMitarbeiter.Items(i).Value) = Convert.ToString(MitarbeiterID) Then
                chkMitarbeiter.SetItemChecked(i, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prüft die Eingaben eines Termines
    ''' </summary>
    ''' <returns>Die Meldung an den Benutzer, oder Nothing wenn alles stimmt</returns>
    Private Function PrüfeTermin() As String
        ' Trim makes a heading of spaces count as empty.
        If txtÜberschrift.Text.Trim() = "" Then Return "Bitte eine Überschrift eingeben."
        If dtpDatum.EditValue Is Nothing Then Return "Bitte ein Datum wählen."
        ' The time of day of the duration editor is the length, so 01:30 means 90 minutes and
        ' 00:00 is rejected.
        Dim Dauer = teDauer.Time.TimeOfDay
        If Dauer <= TimeSpan.Zero Then Return "Bitte eine Dauer angeben."
        If chkMitarbeiter.CheckedItems.Count = 0 Then Return "Bitte mindestens einen Mitarbeiter auswählen."
        ' An update writes only the first checked employee, so more than one is refused for an
        ' existing appointment.
        If chkUpdateTermin.Checked AndAlso chkMitarbeiter.CheckedItems.Count > 1 Then Return "Ein bestehender Termin gehört genau einem Mitarbeiter."
        'Die Geschäftszeiten sind volle Datumswerte: verglichen wird nur die Uhrzeit
        If teAnfang.Time.TimeOfDay < _GeschäftAnfang.TimeOfDay OrElse teAnfang.Time.TimeOfDay + Dauer > _GeschäftEnde.TimeOfDay Then
            Return $"Der Termin liegt außerhalb der Geschäftszeiten ({_GeschäftAnfang:HH:mm} bis {_GeschäftEnde:HH:mm})."
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Legt den Termin für jeden angehakten Mitarbeiter an (oder ändert den bearbeiteten) und verschickt die E-Mails
    ''' </summary>
    Private Sub btnTerminAnlegen_Click(sender As Object, e As EventArgs) Handles btnTerminAnlegen.Click
        Dim Fehler = PrüfeTermin()
        If Fehler IsNot Nothing Then
            XtraMessageBox.Show(Fehler, "Termin anlegen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' A start chosen as 09:15 on day D becomes D + 09:15, independent of the date part stored
        ' in teAnfang.
        Dim Anfang = dtpDatum.DateTime.Date + teAnfang.Time.TimeOfDay
        Dim Dauer = teDauer.Time.TimeOfDay
        Dim VorgangsArt = If(_IstVorgangAusGrid, _ArtAusgrid, Art.Keine)
        ' The number comes from the text box that SetzeVorgang filled, and it is used only while a
        ' link from the grid or an edited appointment is active.
        Dim Nummer = If(_IstVorgangAusGrid, Convert.ToInt32(txtAuftragPositionKunde.Text), 0)
        ' The IDs follow the order of the checked items, and MitarbeiterIDs(0) is the one an
        ' update uses.
        Dim MitarbeiterIDs = chkMitarbeiter.CheckedItems.Cast(Of CheckedListBoxItem)().Select(Function(Eintrag) Convert.ToInt32(Eintrag.Value)).ToList()

        If chkUpdateTermin.Checked Then
            ' Exactly one of these three strings is set, matching the link type; the other two
            ' stay Nothing.
            Dim Auftrag = If(VorgangsArt = Art.Auftrag, Nummer.ToString(), Nothing)
            Dim Adresse = If(VorgangsArt = Art.Kunde, Nummer.ToString(), Nothing)
            Dim Zähler = If(VorgangsArt = Art.Position, Nummer.ToString(), Nothing)
            If _MSSQL Then
                MSSQL.UpdateTermin(_TerminBearbeiten, txtÜberschrift.Text, Anfang, txtNotizen.Text, Dauer, Auftrag, Adresse, Zähler, MitarbeiterIDs(0).ToString(), _Benutzer)
            Else
                MySQL.UpdateTermin(_TerminBearbeiten, txtÜberschrift.Text, Anfang, txtNotizen.Text, Dauer, Auftrag, Adresse, Zähler, MitarbeiterIDs(0).ToString(), _Benutzer)
            End If
            ' Unchecked after a successful update, so the next click inserts new appointments
            ' again.
            chkUpdateTermin.Checked = False
        Else
            For Each MitarbeiterID In MitarbeiterIDs
                If _MSSQL Then
                    ' One row per checked employee. The same number goes into all three link
                    ' parameters, together with VorgangsArt, and with Art.Keine that number is 0.
                    MSSQL.SchreibeTerminInDatenbank(VorgangsArt, Anfang, Anfang + Dauer, txtÜberschrift.Text, _Benutzer, MitarbeiterID, txtNotizen.Text, Nummer, Nummer, Nummer)
                Else
                    MySQL.SchreibeTerminInDatenbank(VorgangsArt, Anfang, Anfang + Dauer, txtÜberschrift.Text, _Benutzer, MitarbeiterID, txtNotizen.Text, Nummer, Nummer, Nummer)
                End If
            Next
        End If

        ' Mail goes to the checked employees on both paths, for an update as well as for a new
        ' appointment.
        SendeEmails(MitarbeiterIDs, Anfang, Anfang + Dauer)
        LadeTermineInScheduler()
    End Sub

    ''' <summary>
    ''' Schickt jedem zugewiesenen Mitarbeiter mit E-Mail-Adresse eine E-Mail nach der Vorlage über Outlook
    ''' </summary>
    Private Sub SendeEmails(MitarbeiterIDs As List(Of Integer), Anfang As Date, Ende As Date)
        ' _Mitarbeiter is Nothing when the employee list could not be loaded, and without it no
        ' address is known.
        If Not _EmailSenden OrElse _Mitarbeiter Is Nothing Then Return
        Try
            ' Outlook is started only when this user enabled it and no process named OUTLOOK is
            ' found.
            If _OutlookStarten AndAlso Process.GetProcessesByName("OUTLOOK").Length = 0 Then
                Process.Start("OUTLOOK")
            End If
            Dim Vorlage = File.ReadAllText(EmailVorlage())
            Dim OutlookApp As New Outlook.Application()
            For Each Zeile As DataRow In _Mitarbeiter.Rows
                ' Convert.ToString turns DBNull into an empty string, so employees without an
                ' address are skipped.
                If MitarbeiterIDs.Contains(Convert.ToInt32(Zeile("Mitarbeiter"))) AndAlso Convert.ToString(Zeile("E-Mail")) <> "" Then
                    Dim Mail As Outlook.MailItem = OutlookApp.CreateItem(Outlook.OlItemType.olMailItem)
                    Mail.To = Convert.ToString(Zeile("E-Mail"))
                    Mail.Subject = $"Termin: {txtÜberschrift.Text}"
                    ' The arguments follow the template's placeholder order: title, start, end,
                    ' notes, then the employee's full name.
                    Mail.Body = String.Format(Vorlage, txtÜberschrift.Text, Anfang, Ende, txtNotizen.Text, $"{Zeile("Vorname")} {Zeile("Nachname")}")
                    Mail.Send()
                End If
            Next
        Catch ex As Exception
            logger.Error($"Fehler beim Senden der E-Mails.{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

#End Region

#Region "Termine einsehen"

    ''' <summary>
    ''' Lädt die Termine im Zeitraum von dateVon bis dateBis (beide dürfen leer sein) in den Scheduler
    ''' </summary>
    Private Sub LadeTermineInScheduler()
        ' A typed Date cannot be Nothing, so an empty editor becomes the default Date value, which
        ' the check below reads as "no bound".
        Dim Von As Date = If(dateVon.EditValue Is Nothing, Nothing, dateVon.DateTime)
        Dim Bis As Date = If(dateBis.EditValue Is Nothing, Nothing, dateBis.DateTime)
        ' The order check runs only when both bounds are set; an empty editor on either side skips
        ' it.
        If Von <> Nothing AndAlso Bis <> Nothing AndAlso Von > Bis Then
            XtraMessageBox.Show("Das Datum ""Von"" liegt nach dem Datum ""Bis"".", "Termine laden", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        SplashScreenManager1.ShowWaitForm()
        Try
            ' A link clicked in the navigation wins. Otherwise ID 0 loads everyone's appointments
            ' for users allowed to see them, and _Benutzer loads only the user's own.
            Dim MitarbeiterID = If(_AnzeigeMitarbeiter <> 0, _AnzeigeMitarbeiter, If(_FremdeTermineEinsehen, 0, _Benutzer))
            Dim Termine As DataTable
            ' ID 0 picks the query without an employee filter.
            If MitarbeiterID = 0 Then
                Termine = If(_MSSQL, MSSQL.LadeTermine(Von, Bis), MySQL.LadeTermine(Von, Bis))
            Else
                Termine = If(_MSSQL, MSSQL.LadeTermine(MitarbeiterID, Von, Bis), MySQL.LadeTermine(MitarbeiterID, Von, Bis))
            End If
            ' The count comes from its own query over the same range and employee, and
            ' ZeigeTermine shows it in the tab title.
            ZeigeTermine(Termine, If(_MSSQL, MSSQL.AnzahlTermine(Von, Bis, MitarbeiterID), MySQL.AnzahlTermine(Von, Bis, MitarbeiterID)))
        Finally
            SplashScreenManager1.CloseWaitForm()
        End Try
    End Sub

    ''' <summary>
    ''' Zeigt Termine im Scheduler, mit den Farben der Mitarbeiter, und ihre Anzahl auf dem Reiter
    ''' </summary>
    Private Sub ZeigeTermine(Termine As DataTable, Anzahl As Integer)
        ' Cleared on every load so colours of employees no longer shown are not kept.
        _Farben.Clear()
        If _TermineFarbe AndAlso Termine IsNot Nothing Then
            For Each Zeile As DataRow In Termine.Rows
                Dim MitarbeiterID = Convert.ToString(Zeile("MitarbeiterID"))
                ' One colour query per distinct employee, so 30 appointments of 3 employees cost 3
                ' lookups.
                If Not _Farben.ContainsKey(MitarbeiterID) Then
                    _Farben(MitarbeiterID) = If(_MSSQL, MSSQL.BekommeFarbeBeiID(MitarbeiterID), MySQL.BekommeFarbeBeiID(MitarbeiterID))
                End If
            Next
        End If
        ' Assigning the table replaces every appointment in the storage, including the results of
        ' an earlier search.
        SchedulerStorage.Appointments.DataSource = Termine
        XtraTabPage_TermineEinsehen.Text = $"Termine einsehen ({Anzahl})"
        ' Called directly so the appointment buttons match the selection after the data was
        ' replaced.
        SchedulerControl_SelectionChanged(SchedulerControl, EventArgs.Empty)
    End Sub

    Private Sub SchedulerControl_AppointmentViewInfoCustomizing(sender As Object, e As AppointmentViewInfoCustomizingEventArgs) Handles SchedulerControl.AppointmentViewInfoCustomizing
        Dim Farbe As Color
        ' A missing key or Color.Empty leaves the skin's default colour. That is always the case
        ' while colouring is off, because _Farben is then empty.
        If _Farben.TryGetValue(Convert.ToString(e.ViewInfo.Appointment.CustomFields("MitarbeiterID")), Farbe) AndAlso Not Farbe.IsEmpty Then
            e.ViewInfo.Appearance.BackColor = Farbe
        End If
    End Sub

    Private Sub btnAktualisieren_Click(sender As Object, e As EventArgs) Handles btnAktualisieren.Click
        LadeTermineInScheduler()
    End Sub

    Private Sub NavBarControlMitarbeiter_LinkClicked(sender As Object, e As NavBarLinkEventArgs) Handles NavBarControlMitarbeiter.LinkClicked
        ' The Tag holds the employee ID stored by LadeMitarbeiter, and later reloads keep
        ' filtering by it.
        _AnzeigeMitarbeiter = Convert.ToInt32(e.Link.Item.Tag)
        LadeTermineInScheduler()
    End Sub

    Private Sub btnAnsicht_Click(sender As Object, e As EventArgs) Handles btnAnsichtTag.Click, btnAnsichtArbeitswoche.Click, btnAnsichtWoche.Click, btnAnsichtMonat.Click
        If sender Is btnAnsichtTag Then
            SchedulerControl.ActiveViewType = SchedulerViewType.Day
        ElseIf sender Is btnAnsichtArbeitswoche Then
            SchedulerControl.ActiveViewType = SchedulerViewType.WorkWeek
        ElseIf sender Is btnAnsichtWoche Then
            SchedulerControl.ActiveViewType = SchedulerViewType.FullWeek
        Else
            SchedulerControl.ActiveViewType = SchedulerViewType.Month
        End If
    End Sub

    ''' <summary>
    ''' Die Knöpfe für Termine sind nur aktiv, solange ein Termin ausgewählt ist
    ''' </summary>
    Private Sub SchedulerControl_SelectionChanged(sender As Object, e As EventArgs) Handles SchedulerControl.SelectionChanged
        ' Only the appointment ID is checked, so the buttons are enabled exactly when at least one
        ' appointment is selected.
        Dim Ausgewählt = AusgewählterTermin() IsNot Nothing
        btnTerminEinsehen.Enabled = Ausgewählt
        btnTerminBearbeiten.Enabled = Ausgewählt
        btnTerminLöschen.Enabled = Ausgewählt
        btnManagerÖffnen.Enabled = Ausgewählt
    End Sub

    Private Function AusgewählterTermin() As String
        If SchedulerControl.SelectedAppointments.Count = 0 Then Return Nothing
        ' With several appointments selected, only the first one is acted on.
        Return Convert.ToString(SchedulerControl.SelectedAppointments(0).CustomFields("TerminID"))
    End Function

    ''' <summary>
    ''' Merkt sich beim Öffnen des Kontextmenüs den Termin, auf den sich die gewählte Funktion bezieht
    ''' </summary>
    Private Sub cmsFunktionen_Opening(sender As Object, e As CancelEventArgs) Handles cmsFunktionen.Opening
        TerminID = AusgewählterTermin()
        'TerminID ist öffentlich und kann bis zur Wahl eines Eintrages überschrieben werden: die Einträge nehmen diese Kopie
        cmsFunktionen.Tag = TerminID
        ' Cancelling keeps the menu closed when nothing is selected, so every menu action has a
        ' captured ID.
        e.Cancel = TerminID Is Nothing
    End Sub

    ''' <summary>
    ''' Der Termin einer Aktion: beim Kontextmenü der beim Öffnen gemerkte, bei den Knöpfen der ausgewählte
    ''' </summary>
    Private Function TerminDerAktion(sender As Object) As String
        ' Menu entries use the ID captured at opening; buttons use the live selection. CStr of an
        ' empty Tag gives Nothing, which LadeTermin reports as not found.
        Return If(TypeOf sender Is ToolStripMenuItem, CStr(cmsFunktionen.Tag), AusgewählterTermin())
    End Function

    Private Sub TerminEinsehen_Click(sender As Object, e As EventArgs) Handles btnTerminEinsehen.Click
        TerminEinsehen(TerminDerAktion(sender))
    End Sub

    Private Sub TerminBearbeiten_Click(sender As Object, e As EventArgs) Handles btnTerminBearbeiten.Click, tsmiTerminBearbeiten.Click
        TerminBearbeiten(TerminDerAktion(sender))
    End Sub

    Private Sub TerminLöschen_Click(sender As Object, e As EventArgs) Handles btnTerminLöschen.Click, tsmiTerminLöschen.Click
        TerminLöschen(TerminDerAktion(sender))
    End Sub

    Private Sub ImManagerÖffnen_Click(sender As Object, e As EventArgs) Handles btnManagerÖffnen.Click, tsmiÖffnen.Click
        ImManagerÖffnen(TerminDerAktion(sender))
    End Sub

    Private Sub DetailsAnzeigen_Click(sender As Object, e As EventArgs) Handles tsmiDetails.Click
        DetailsAnzeigen(TerminDerAktion(sender))
    End Sub

    Private Sub IcsErstellen_Click(sender As Object, e As EventArgs) Handles tsmiIcsErstellen.Click
        IcsErstellen(TerminDerAktion(sender))
    End Sub

    ''' <summary>
    ''' Lädt einen Termin aus der Datenbank; gibt es ihn nicht mehr, wird das gemeldet
    ''' </summary>
    Private Function LadeTermin(ID As String) As DataRow
        ' A Nothing ID skips the database and is reported as not found. Any other ID must be a
        ' whole number for Convert.ToInt32.
        Dim Termin = If(ID Is Nothing, Nothing, If(_MSSQL, MSSQL.BekommeTerminBeiID(Convert.ToInt32(ID)), MySQL.BekommeTerminBeiID(Convert.ToInt32(ID))))
        If Termin Is Nothing Then
            XtraMessageBox.Show("Der Termin wurde nicht gefunden.", "Termin", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End If
        ' Only the first row of the result is used.
        Return Termin.Rows(0)
    End Function

    ''' <summary>
    ''' Eigene Termine (zugewiesen oder selbst erstellt) darf jeder bearbeiten, fremde nur mit dem Recht dazu
    ''' </summary>
    Private Function DarfBearbeiten(Termin As DataRow) As Boolean
        ' Compared as strings. A user with ID 12 may edit an appointment assigned to employee 5
        ' when its creator is 12.
        If _FremdeTermineBearbeiten OrElse Convert.ToString(Termin("MitarbeiterID")) = _Benutzer.ToString() OrElse Convert.ToString(Termin("Ersteller")) = _Benutzer.ToString() Then
            Return True
        End If
        ' The message is shown here, so callers only need to return when this is False.
        XtraMessageBox.Show("Sie haben keine Berechtigung, fremde Termine zu bearbeiten.", "Termin", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
    End Function

    Private Sub TerminEinsehen(ID As String)
        Dim Termin = LadeTermin(ID)
        If Termin Is Nothing Then Return
        ' The creator is looked up separately, because the appointment row holds only the
        ' creator's ID.
        Dim Ersteller = If(_MSSQL, MSSQL.BekommeMitarbeiterVonID(Convert.ToString(Termin("Ersteller"))), MySQL.BekommeMitarbeiterVonID(Convert.ToString(Termin("Ersteller"))))
        Dim Text = $"{Termin("Überschrift")}{Environment.NewLine}{Environment.NewLine}Beginn: {Termin("Beginn"):dd.MM.yyyy HH:mm}{Environment.NewLine}Ende: {Termin("Ende"):dd.MM.yyyy HH:mm}{Environment.NewLine}Mitarbeiter: {Termin("Name")}{Environment.NewLine}Erstellt von: {Ersteller}"
        ' Each link line appears only when its column is not DBNull, so an appointment without
        ' links shows only the basic fields.
        If Not IsDBNull(Termin("Auftrag")) Then Text &= $"{Environment.NewLine}Auftrag: {Termin("Auftrag")} {Termin("AufArt")}"
        If Not IsDBNull(Termin("Zähler")) Then Text &= $"{Environment.NewLine}Position: {Termin("Zähler")} {Termin("PosBezeichnung")}"
        If Not IsDBNull(Termin("Adresse")) Then Text &= $"{Environment.NewLine}Adresse: {Termin("Adresse")}"
        XtraMessageBox.Show($"{Text}{Environment.NewLine}{Environment.NewLine}{Termin("Notiz")}", "Termin einsehen", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Übernimmt einen Termin in den Reiter "Termin Anlegen", wo er geändert wird
    ''' </summary>
    Private Sub TerminBearbeiten(ID As String)
        Dim Termin = LadeTermin(ID)
        If Termin Is Nothing OrElse Not DarfBearbeiten(Termin) Then Return
        ' Remembered so that the next click on btnTerminAnlegen updates this appointment instead
        ' of creating one.
        _TerminBearbeiten = ID
        txtÜberschrift.Text = Convert.ToString(Termin("Überschrift"))
        txtNotizen.Text = Convert.ToString(Termin("Notiz"))
        dtpDatum.DateTime = CDate(Termin("Beginn")).Date
        ' The full start Date is stored, but only its time of day is read back when saving.
        teAnfang.Time = CDate(Termin("Beginn"))
        ' Today's date plus the span makes the time of day equal to the length, so 09:00 to 10:30
        ' becomes 01:30.
        teDauer.Time = Date.Today + (CDate(Termin("Ende")) - CDate(Termin("Beginn")))
        SetzeMitarbeiter(Termin("MitarbeiterID"))
        ' The same order as in BekommeVorgang: a position wins over an order, and an order over a
        ' customer.
        If Not IsDBNull(Termin("Zähler")) Then
            SetzeVorgang(Art.Position, Termin("Zähler"))
        ElseIf Not IsDBNull(Termin("Auftrag")) Then
            SetzeVorgang(Art.Auftrag, Termin("Auftrag"))
        ElseIf Not IsDBNull(Termin("Adresse")) Then
            SetzeVorgang(Art.Kunde, Termin("Adresse"))
        Else
            SetzeVorgang(Art.Keine, Nothing)
        End If
        ' Switches the create tab into update mode before showing it.
        chkUpdateTermin.Checked = True
        XtraTabControlMain.SelectedTabPage = XtraTabPage_TerminAnlegen
    End Sub

    Private Sub TerminLöschen(ID As String)
        Dim Termin = LadeTermin(ID)
        If Termin Is Nothing OrElse Not DarfBearbeiten(Termin) Then Return
        ' Any answer other than Yes leaves the appointment untouched.
        If XtraMessageBox.Show($"Soll der Termin ""{Termin("Überschrift")}"" wirklich gelöscht werden?", "Termin löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        If _MSSQL Then
            MSSQL.LöscheTermin(ID)
        Else
            MySQL.LöscheTermin(ID)
        End If
        ' Reloads so the deleted appointment disappears and the count on the tab drops.
        LadeTermineInScheduler()
    End Sub

    ''' <summary>
    ''' Bestimmt den Vorgang eines Termines: bei einer Position deren Auftrag
    ''' </summary>
    ''' <returns>Art.Auftrag oder Art.Kunde mit der Nummer, Art.Keine wenn der Termin keinen Vorgang hat</returns>
    Private Function BekommeVorgang(Termin As DataRow, ByRef Nummer As Integer) As Art
        If Not IsDBNull(Termin("Zähler")) Then
            ' A position is replaced by the order it belongs to, taken from the first cell of the
            ' lookup.
            Nummer = Convert.ToInt32(If(_MSSQL, MSSQL.BekommeAuftragVonPosition(Convert.ToString(Termin("Zähler"))), MySQL.BekommeAuftragVonPosition(Convert.ToString(Termin("Zähler")))).Rows(0)(0))
            Return Art.Auftrag
        ElseIf Not IsDBNull(Termin("Auftrag")) Then
            Nummer = Convert.ToInt32(Termin("Auftrag"))
            Return Art.Auftrag
        ElseIf Not IsDBNull(Termin("Adresse")) Then
            Nummer = Convert.ToInt32(Termin("Adresse"))
            Return Art.Kunde
        End If
        ' Nummer is left unchanged when there is no link, and callers stop on Art.Keine without
        ' another message.
        XtraMessageBox.Show("Dem Termin ist kein Auftrag, keine Position und kein Kunde zugeordnet.", "Termin", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return Art.Keine
    End Function

    Private Sub ImManagerÖffnen(ID As String)
        Dim Termin = LadeTermin(ID)
        If Termin Is Nothing Then Return
        Dim Nummer As Integer
        Dim VorgangsArt = BekommeVorgang(Termin, Nummer)
        If VorgangsArt = Art.Keine Then Return
        Try
            ' The manager gets two arguments, for example "Auftrag 4711" for an order or "Adresse
            ' 815" for a customer. Start failures are logged only.
            Process.Start(_ManagerPfad, $"{If(VorgangsArt = Art.Auftrag, "Auftrag", "Adresse")} {Nummer}")
        Catch ex As Exception
            logger.Error($"Der Manager konnte nicht gestartet werden: {_ManagerPfad}{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

    Private Sub DetailsAnzeigen(ID As String)
        Dim Termin = LadeTermin(ID)
        If Termin Is Nothing Then Return
        Dim Nummer As Integer
        Dim Zeilen As New List(Of String)
        ' BekommeVorgang already told the user when there is no link, so Case Else just returns.
        Select Case BekommeVorgang(Termin, Nummer)
            Case Art.Auftrag
                Dim Positionen = If(_MSSQL, MSSQL.BekommeGenauenAuftrag(Nummer), MySQL.BekommeGenauenAuftrag(Nummer))
                Zeilen.Add($"Auftrag {Nummer}")
                If Positionen IsNot Nothing Then
                    For Each Position As DataRow In Positionen.Rows
                        Zeilen.Add($"{Position("Position")}: {Position("Artikelnummer")} {Position("Bezeichnung")}, {Position("Anzahl")} {Position("Einheit")} zu {Position("Preis")} (Rabatt {Position("Rabatt")})")
                    Next
                End If
            Case Art.Kunde
                Dim Adresse = If(_MSSQL, MSSQL.BekommeGenaueAdresse(Nummer), MySQL.BekommeGenaueAdresse(Nummer))
                If Adresse IsNot Nothing Then
                    For Each Spalte As DataColumn In Adresse.Table.Columns
                        ' Only non-empty columns are listed, and Convert.ToString turns DBNull
                        ' into an empty string so it is skipped too.
                        If Convert.ToString(Adresse(Spalte)) <> "" Then Zeilen.Add($"{Spalte.ColumnName}: {Adresse(Spalte)}")
                    Next
                End If
            Case Else
                Return
        End Select
        XtraMessageBox.Show(String.Join(Environment.NewLine, Zeilen), "Details", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Exportiert einen Termin des Schedulers als iCalendar-Datei an einen gewählten Ort
    ''' </summary>
    Private Sub IcsErstellen(ID As String)
        Dim Termine As New AppointmentBaseCollection
        ' Only appointments currently loaded in the scheduler can be exported. An ID outside the
        ' shown range or employee ends the method without a message.
        For i = 0 To SchedulerStorage.Appointments.Items.Count - 1
            If Convert.ToString(SchedulerStorage.Appointments.Items(i).CustomFields("TerminID")) = ID Then
                Termine.Add(SchedulerStorage.Appointments.Items(i))
            End If
        Next
        If Termine.Count = 0 Then Return
        Dim Dialog As New XtraSaveFileDialog With {.Title = "ICS-Datei erstellen", .Filter = "iCalendar (*.ics)|*.ics", .FileName = $"Termin{ID}.ics"}
        If Dialog.ShowDialog() <> DialogResult.OK Then Return
        Try
            ' The exporter writes only the collected appointments, taking them from this storage.
            Dim Exporter As New iCalendarExporter(SchedulerStorage, Termine)
            Exporter.Export(Dialog.FileName)
        Catch ex As Exception
            logger.Error($"Fehler beim Erstellen der ICS-Datei:{Dialog.FileName}{Environment.NewLine}{ex.Message}")
        End Try
    End Sub

    Private Sub btnTermineSuchen_Click(sender As Object, e As EventArgs) Handles btnTermineSuchen.Click
        Dim Suchtext = XtraInputBox.Show("Wonach soll gesucht werden?", "Termine suchen", "")
        ' Nothing ends the search without touching the scheduler.
        If Suchtext Is Nothing Then Return
        Dim Termine = If(_MSSQL, MSSQL.SucheTermine(Suchtext, Nothing), MySQL.SucheTermine(Suchtext, Nothing))
        ' Search results replace the shown appointments regardless of date range and employee. The
        ' next timer tick or refresh brings back the normal view.
        ZeigeTermine(Termine, If(_MSSQL, MSSQL.AnzahlTermine(Suchtext, Nothing), MySQL.AnzahlTermine(Suchtext, Nothing)))
        If Termine IsNot Nothing Then
            ' The view jumps to the start of the first row in the order the search returned.
            SchedulerControl.GoToDate(CDate(Termine.Rows(0)("Beginn")))
        End If
    End Sub

    ''' <summary>
    ''' Übernimmt den gewählten Zeitraum des Schedulers und den gewählten Mitarbeiter in einen neuen Termin
    ''' </summary>
    Private Sub btnTermin_Click(sender As Object, e As EventArgs) Handles btnTermin.Click
        Dim Intervall = SchedulerControl.SelectedInterval
        dtpDatum.DateTime = Intervall.Start.Date
        teAnfang.Time = Intervall.Start
        ' A selection from 10:00 to 11:30 gives today plus 01:30, read back as a 90-minute length.
        teDauer.Time = Date.Today + Intervall.Duration
        ' Unchecked so the click on btnTerminAnlegen creates a new appointment instead of updating
        ' the last edited one.
        chkUpdateTermin.Checked = False
        ' The null-conditional yields Nothing when there is no active group, and then the user's
        ' own ID is checked.
        Dim Link = NavBarControlMitarbeiter.ActiveGroup?.SelectedLink
        SetzeMitarbeiter(If(Link Is Nothing, _Benutzer, Link.Item.Tag))
        XtraTabControlMain.SelectedTabPage = XtraTabPage_TerminAnlegen
    End Sub

#End Region

#Region "Hintergrund"

    ''' <summary>
    ''' Lädt die Termine neu und erinnert an den nächsten Termin
    ''' </summary>
    Private Sub _TimerRefresh_Tick(sender As Object, e As EventArgs) Handles _TimerRefresh.Tick
        ' A reload every minute also replaces search results with the normal view.
        LadeTermineInScheduler()
        PrüfeErinnerung()
    End Sub

    ''' <summary>
    ''' Zeigt eine Sprechblase, wenn die Zeit bis zum nächsten Termin in einen Hinweis fällt (je Hinweis einmal).
    ''' Gewählt wird der Hinweis mit der kürzesten Vorlaufzeit, die noch reicht.
    ''' </summary>
    Private Sub PrüfeErinnerung()
        ' Only the user's own next appointment is checked, whatever employee is shown in the
        ' scheduler.
        Dim Termin = If(_MSSQL, MSSQL.BekommeLetztenTermin(_Benutzer), MySQL.BekommeLetztenTermin(_Benutzer))
        If Termin Is Nothing Then Return
        ' The remaining time turns negative once the start has passed, and then every lead time
        ' qualifies.
        Dim Rest = CDate(Termin("Starttime")) - Date.Now
        Dim Hinweise = {teHinweis1.Time.TimeOfDay, teHinweis2.Time.TimeOfDay, teHinweis3.Time.TimeOfDay}
        Dim Gewählt = -1
        For i = 0 To Hinweise.Length - 1
            ' With lead times 00:15, 00:30 and 01:00 and 20 minutes left, 00:30 and 01:00 qualify
            ' and the shorter one, index 1, is chosen.
            If Rest <= Hinweise(i) AndAlso (Gewählt = -1 OrElse Hinweise(i) < Hinweise(Gewählt)) Then Gewählt = i
        Next
        ' HashSet.Add returns False for a key already shown, so the next tick with index 1 stays
        ' silent until 15 minutes remain and index 0 is chosen.
        If Gewählt = -1 OrElse Not _GezeigteHinweise.Add($"{Termin("ID")}/{Gewählt}") Then Return
        NotifyIcon1.BalloonTipTitle = $"Termin um {CDate(Termin("Starttime")):HH:mm}"
        NotifyIcon1.BalloonTipText = $"{Termin("Subject")}{Environment.NewLine}{Termin("Notes")}"
        ' 10000 ms is the requested display time of the balloon.
        NotifyIcon1.ShowBalloonTip(10000)
    End Sub

    ''' <summary>
    ''' Blendet das Symbol im Infobereich aus und gibt es frei, sonst bliebe es nach dem Beenden stehen
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The null-conditionals cover a failed login, where Close ran in Load before the timer and
        ' watcher were created.
        _TimerRefresh?.Stop()
        ' Disposing the watcher stops layout events from posting BeginInvoke calls to a form that
        ' is closing.
        watcher?.Dispose()
        ' The icon is hidden before it is disposed.
        NotifyIcon1.Visible = False
        NotifyIcon1.Dispose()
    End Sub

#End Region

End Class
