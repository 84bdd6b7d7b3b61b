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
    Dim _GeschäftEnde As Date
    ''' <summary>
    ''' These Boolean flags are Private and hold False until they are assigned. Any check that runs
    ''' before loading sees every option and permission as off.
    ''' </summary>
    Dim _TermineFarbe As Boolean
    Dim _OutlookStarten As Boolean
    Dim _EmailSenden As Boolean
    Dim _istAdmin As Boolean
    Dim _EinstellungenÄndern As Boolean
    Dim _FremdeTermineEinsehen As Boolean
    Dim _FremdeTermineBearbeiten As Boolean
    Dim _ManagerPfad As String
    ''' <summary>
    ''' WithEvents means assigning a new FileSystemWatcher detaches the Handles methods from the old
    ''' instance and attaches them to the new one. Setting the field to Nothing detaches them.
    ''' FileSystemWatcher raises its events on a thread-pool thread unless SynchronizingObject is
    ''' set, so handlers that touch controls must marshal to the UI thread.
    ''' </summary>
    Friend WithEvents watcher As System.IO.FileSystemWatcher

    Dim _IstVorgangAusGrid As Boolean           'Termine und Details können nur bearbeitet/gelöscht werden wenn der Vorgang an sich im Grid sichtbar und angeklickt ist. 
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
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents LayoutControlEinstellungen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup7 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents cmsFunktionen As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiÖffnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbAuswahlSuche As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' A tray icon can stay visible in the notification area after the process ends unless it is
    ''' hidden or disposed first.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents chkUpdateTermin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents tsmiTerminLöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTerminBearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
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
    Friend WithEvents dateBis As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem43 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem44 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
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

End Class
