Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  Das Bearbeiten mithilfe des Code-Editors ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, Nothing, True, True)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim TimeRuler1 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler()
        Dim TimeRuler2 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler()
        Dim TimeRuler3 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler()
        Me.XtraTabControlMain = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage_TermineEinsehen = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControlTerminEinsehen = New DevExpress.XtraLayout.LayoutControl()
        Me.btnAktualisieren = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTermineSuchen = New DevExpress.XtraEditors.SimpleButton()
        Me.dateVon = New DevExpress.XtraEditors.DateEdit()
        Me.dateBis = New DevExpress.XtraEditors.DateEdit()
        Me.btnAnsichtMonat = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAnsichtWoche = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAnsichtArbeitswoche = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAnsichtTag = New DevExpress.XtraEditors.SimpleButton()
        Me.btnManagerÖffnen = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTerminLöschen = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTerminBearbeiten = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTerminEinsehen = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTermin = New DevExpress.XtraEditors.SimpleButton()
        Me.NavBarControlMitarbeiter = New DevExpress.XtraNavBar.NavBarControl()
        Me.SchedulerControl = New DevExpress.XtraScheduler.SchedulerControl()
        Me.SchedulerStorage = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.DateNavigator = New DevExpress.XtraScheduler.DateNavigator()
        Me.LayoutControlGroup6 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterItem4 = New DevExpress.XtraLayout.SplitterItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem38 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem39 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem40 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem41 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem43 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem44 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem46 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem48 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.XtraTabPage_TerminAnlegen = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControlTerminAnlegen = New DevExpress.XtraLayout.LayoutControl()
        Me.cbGenaueSuche = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkUpdateTermin = New DevExpress.XtraEditors.CheckEdit()
        Me.btnTerminAnlegen = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSuchen = New DevExpress.XtraEditors.SimpleButton()
        Me.XtraTabControlAusgabe = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage_Auftrag = New DevExpress.XtraTab.XtraTabPage()
        Me.GridControlAuftrag = New DevExpress.XtraGrid.GridControl()
        Me.GridViewAuftrag = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.XtraTabPage_Position = New DevExpress.XtraTab.XtraTabPage()
        Me.GridControlPosition = New DevExpress.XtraGrid.GridControl()
        Me.GridViewPosition = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.XtraTabPage_Kunde = New DevExpress.XtraTab.XtraTabPage()
        Me.GridControlKunde = New DevExpress.XtraGrid.GridControl()
        Me.GridViewKunde = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtAuftragPositionKunde = New DevExpress.XtraEditors.TextEdit()
        Me.cbAuftragPositionKunde = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtÜberschrift = New DevExpress.XtraEditors.TextEdit()
        Me.dtpDatum = New DevExpress.XtraEditors.DateEdit()
        Me.txtNotizen = New DevExpress.XtraEditors.MemoEdit()
        Me.teDauer = New DevExpress.XtraEditors.TimeEdit()
        Me.teAnfang = New DevExpress.XtraEditors.TimeEdit()
        Me.chkMitarbeiter = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.txtSuchtext = New DevExpress.XtraEditors.TextEdit()
        Me.cbAuswahlSuche = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TabbedControlGroup2 = New DevExpress.XtraLayout.TabbedControlGroup()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterItem1 = New DevExpress.XtraLayout.SplitterItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterItem2 = New DevExpress.XtraLayout.SplitterItem()
        Me.TabbedControlGroup4 = New DevExpress.XtraLayout.TabbedControlGroup()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem45 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.XtraTabPage_Einstellungen = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControlEinstellungen = New DevExpress.XtraLayout.LayoutControl()
        Me.btnManagerPfad = New DevExpress.XtraEditors.SimpleButton()
        Me.txtManagerPfad = New DevExpress.XtraEditors.TextEdit()
        Me.chkMailSenden = New DevExpress.XtraEditors.CheckEdit()
        Me.lblVersion = New DevExpress.XtraEditors.LabelControl()
        Me.chkOutlookStarten = New DevExpress.XtraEditors.CheckEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.teGeschäftAnfang = New DevExpress.XtraEditors.TimeEdit()
        Me.teGeschäftEnde = New DevExpress.XtraEditors.TimeEdit()
        Me.chkTerminFarbe = New DevExpress.XtraEditors.CheckEdit()
        Me.teHinweis1 = New DevExpress.XtraEditors.TimeEdit()
        Me.teHinweis2 = New DevExpress.XtraEditors.TimeEdit()
        Me.teHinweis3 = New DevExpress.XtraEditors.TimeEdit()
        Me.btnEmailVorlage = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEinstellungenSpeichern = New DevExpress.XtraEditors.SimpleButton()
        Me.cbTheme = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnLayoutSpeichern = New DevExpress.XtraEditors.SimpleButton()
        Me.btnLayoutPfad = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup7 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup12 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup10 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup13 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem47 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup11 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem42 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitFormTermine), True, True)
        Me.cmsFunktionen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiÖffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTerminLöschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTerminBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiIcsErstellen = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.XtraTabControlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControlMain.SuspendLayout()
        Me.XtraTabPage_TermineEinsehen.SuspendLayout()
        CType(Me.LayoutControlTerminEinsehen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlTerminEinsehen.SuspendLayout()
        CType(Me.dateVon.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateVon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateBis.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateBis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControlMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SchedulerControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SchedulerStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateNavigator.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem46, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem48, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage_TerminAnlegen.SuspendLayout()
        CType(Me.LayoutControlTerminAnlegen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlTerminAnlegen.SuspendLayout()
        CType(Me.cbGenaueSuche.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUpdateTermin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControlAusgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControlAusgabe.SuspendLayout()
        Me.XtraTabPage_Auftrag.SuspendLayout()
        CType(Me.GridControlAuftrag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewAuftrag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage_Position.SuspendLayout()
        CType(Me.GridControlPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage_Kunde.SuspendLayout()
        CType(Me.GridControlKunde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewKunde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAuftragPositionKunde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAuftragPositionKunde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtÜberschrift.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotizen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teDauer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teAnfang.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSuchtext.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAuswahlSuche.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem45, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage_Einstellungen.SuspendLayout()
        CType(Me.LayoutControlEinstellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlEinstellungen.SuspendLayout()
        CType(Me.txtManagerPfad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMailSenden.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOutlookStarten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teGeschäftAnfang.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teGeschäftEnde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTerminFarbe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teHinweis1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teHinweis2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teHinweis3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTheme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem47, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsFunktionen.SuspendLayout()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplashScreenManager
        '
        SplashScreenManager.ClosingDelay = 500
        '
        'XtraTabControlMain
        '
        Me.XtraTabControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControlMain.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControlMain.Name = "XtraTabControlMain"
        Me.XtraTabControlMain.SelectedTabPage = Me.XtraTabPage_TermineEinsehen
        Me.XtraTabControlMain.Size = New System.Drawing.Size(1264, 681)
        Me.XtraTabControlMain.TabIndex = 0
        Me.XtraTabControlMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage_TerminAnlegen, Me.XtraTabPage_TermineEinsehen, Me.XtraTabPage_Einstellungen})
        '
        'XtraTabPage_TermineEinsehen
        '
        Me.XtraTabPage_TermineEinsehen.Controls.Add(Me.LayoutControlTerminEinsehen)
        Me.XtraTabPage_TermineEinsehen.Name = "XtraTabPage_TermineEinsehen"
        Me.XtraTabPage_TermineEinsehen.Size = New System.Drawing.Size(1258, 653)
        Me.XtraTabPage_TermineEinsehen.Text = "Termine einsehen"
        '
        'LayoutControlTerminEinsehen
        '
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnAktualisieren)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnTermineSuchen)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.dateVon)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.dateBis)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnAnsichtMonat)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnAnsichtWoche)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnAnsichtArbeitswoche)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnAnsichtTag)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnManagerÖffnen)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnTerminLöschen)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnTerminBearbeiten)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnTerminEinsehen)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.btnTermin)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.NavBarControlMitarbeiter)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.SchedulerControl)
        Me.LayoutControlTerminEinsehen.Controls.Add(Me.DateNavigator)
        Me.LayoutControlTerminEinsehen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControlTerminEinsehen.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlTerminEinsehen.Name = "LayoutControlTerminEinsehen"
        Me.LayoutControlTerminEinsehen.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(907, 221, 523, 497))
        Me.LayoutControlTerminEinsehen.Root = Me.LayoutControlGroup6
        Me.LayoutControlTerminEinsehen.Size = New System.Drawing.Size(1258, 653)
        Me.LayoutControlTerminEinsehen.TabIndex = 0
        Me.LayoutControlTerminEinsehen.Text = "LayoutControl1"
        '
        'btnAktualisieren
        '
        Me.btnAktualisieren.ImageOptions.Image = CType(resources.GetObject("btnAktualisieren.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAktualisieren.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnAktualisieren.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnAktualisieren.Location = New System.Drawing.Point(715, 12)
        Me.btnAktualisieren.Name = "btnAktualisieren"
        Me.btnAktualisieren.Size = New System.Drawing.Size(105, 55)
        Me.btnAktualisieren.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnAktualisieren.TabIndex = 21
        Me.btnAktualisieren.Text = "Aktualisieren"
        '
        'btnTermineSuchen
        '
        Me.btnTermineSuchen.ImageOptions.Image = CType(resources.GetObject("btnTermineSuchen.ImageOptions.Image"), System.Drawing.Image)
        Me.btnTermineSuchen.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnTermineSuchen.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTermineSuchen.Location = New System.Drawing.Point(1127, 12)
        Me.btnTermineSuchen.Name = "btnTermineSuchen"
        Me.btnTermineSuchen.Size = New System.Drawing.Size(119, 55)
        Me.btnTermineSuchen.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnTermineSuchen.TabIndex = 20
        Me.btnTermineSuchen.Text = "Termine suchen"
        '
        'dateVon
        '
        Me.dateVon.EditValue = Nothing
        Me.dateVon.Location = New System.Drawing.Point(37, 621)
        Me.dateVon.Name = "dateVon"
        Me.dateVon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateVon.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateVon.Size = New System.Drawing.Size(104, 20)
        Me.dateVon.StyleController = Me.LayoutControlTerminEinsehen
        Me.dateVon.TabIndex = 19
        '
        'dateBis
        '
        Me.dateBis.EditValue = Nothing
        Me.dateBis.Location = New System.Drawing.Point(170, 621)
        Me.dateBis.Name = "dateBis"
        Me.dateBis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateBis.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateBis.Size = New System.Drawing.Size(118, 20)
        Me.dateBis.StyleController = Me.LayoutControlTerminEinsehen
        Me.dateBis.TabIndex = 18
        '
        'btnAnsichtMonat
        '
        Me.btnAnsichtMonat.ImageOptions.Image = CType(resources.GetObject("btnAnsichtMonat.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAnsichtMonat.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnAnsichtMonat.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnAnsichtMonat.Location = New System.Drawing.Point(216, 12)
        Me.btnAnsichtMonat.Name = "btnAnsichtMonat"
        Me.btnAnsichtMonat.Size = New System.Drawing.Size(40, 55)
        Me.btnAnsichtMonat.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnAnsichtMonat.TabIndex = 17
        Me.btnAnsichtMonat.Text = "Monat"
        '
        'btnAnsichtWoche
        '
        Me.btnAnsichtWoche.ImageOptions.Image = CType(resources.GetObject("btnAnsichtWoche.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAnsichtWoche.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnAnsichtWoche.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnAnsichtWoche.Location = New System.Drawing.Point(170, 12)
        Me.btnAnsichtWoche.Name = "btnAnsichtWoche"
        Me.btnAnsichtWoche.Size = New System.Drawing.Size(42, 55)
        Me.btnAnsichtWoche.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnAnsichtWoche.TabIndex = 16
        Me.btnAnsichtWoche.Text = "Woche"
        '
        'btnAnsichtArbeitswoche
        '
        Me.btnAnsichtArbeitswoche.ImageOptions.Image = CType(resources.GetObject("btnAnsichtArbeitswoche.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAnsichtArbeitswoche.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnAnsichtArbeitswoche.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnAnsichtArbeitswoche.Location = New System.Drawing.Point(92, 12)
        Me.btnAnsichtArbeitswoche.Name = "btnAnsichtArbeitswoche"
        Me.btnAnsichtArbeitswoche.Size = New System.Drawing.Size(74, 55)
        Me.btnAnsichtArbeitswoche.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnAnsichtArbeitswoche.TabIndex = 15
        Me.btnAnsichtArbeitswoche.Text = "Arbeitswoche"
        '
        'btnAnsichtTag
        '
        Me.btnAnsichtTag.ImageOptions.Image = CType(resources.GetObject("btnAnsichtTag.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAnsichtTag.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnAnsichtTag.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnAnsichtTag.Location = New System.Drawing.Point(12, 12)
        Me.btnAnsichtTag.Name = "btnAnsichtTag"
        Me.btnAnsichtTag.Size = New System.Drawing.Size(76, 55)
        Me.btnAnsichtTag.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnAnsichtTag.TabIndex = 14
        Me.btnAnsichtTag.Text = "Tagesansicht"
        '
        'btnManagerÖffnen
        '
        Me.btnManagerÖffnen.Enabled = False
        Me.btnManagerÖffnen.ImageOptions.Image = CType(resources.GetObject("btnManagerÖffnen.ImageOptions.Image"), System.Drawing.Image)
        Me.btnManagerÖffnen.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnManagerÖffnen.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnManagerÖffnen.Location = New System.Drawing.Point(586, 12)
        Me.btnManagerÖffnen.Name = "btnManagerÖffnen"
        Me.btnManagerÖffnen.Size = New System.Drawing.Size(125, 55)
        Me.btnManagerÖffnen.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnManagerÖffnen.TabIndex = 13
        Me.btnManagerÖffnen.Text = "im Manager öffnen"
        '
        'btnTerminLöschen
        '
        Me.btnTerminLöschen.Enabled = False
        Me.btnTerminLöschen.ImageOptions.Image = CType(resources.GetObject("btnTerminLöschen.ImageOptions.Image"), System.Drawing.Image)
        Me.btnTerminLöschen.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnTerminLöschen.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTerminLöschen.Location = New System.Drawing.Point(467, 12)
        Me.btnTerminLöschen.Name = "btnTerminLöschen"
        Me.btnTerminLöschen.Size = New System.Drawing.Size(115, 55)
        Me.btnTerminLöschen.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnTerminLöschen.TabIndex = 12
        Me.btnTerminLöschen.Text = "Termin löschen"
        '
        'btnTerminBearbeiten
        '
        Me.btnTerminBearbeiten.Enabled = False
        Me.btnTerminBearbeiten.ImageOptions.Image = CType(resources.GetObject("btnTerminBearbeiten.ImageOptions.Image"), System.Drawing.Image)
        Me.btnTerminBearbeiten.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnTerminBearbeiten.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTerminBearbeiten.Location = New System.Drawing.Point(357, 12)
        Me.btnTerminBearbeiten.Name = "btnTerminBearbeiten"
        Me.btnTerminBearbeiten.Size = New System.Drawing.Size(106, 55)
        Me.btnTerminBearbeiten.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnTerminBearbeiten.TabIndex = 11
        Me.btnTerminBearbeiten.Text = "Termin bearbeiten"
        '
        'btnTerminEinsehen
        '
        Me.btnTerminEinsehen.Enabled = False
        Me.btnTerminEinsehen.ImageOptions.Image = CType(resources.GetObject("btnTerminEinsehen.ImageOptions.Image"), System.Drawing.Image)
        Me.btnTerminEinsehen.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnTerminEinsehen.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTerminEinsehen.Location = New System.Drawing.Point(260, 12)
        Me.btnTerminEinsehen.Name = "btnTerminEinsehen"
        Me.btnTerminEinsehen.Size = New System.Drawing.Size(93, 55)
        Me.btnTerminEinsehen.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnTerminEinsehen.TabIndex = 10
        Me.btnTerminEinsehen.Text = "Termin einsehen"
        '
        'btnTermin
        '
        Me.btnTermin.Location = New System.Drawing.Point(1027, 619)
        Me.btnTermin.Name = "btnTermin"
        Me.btnTermin.Size = New System.Drawing.Size(219, 22)
        Me.btnTermin.StyleController = Me.LayoutControlTerminEinsehen
        Me.btnTermin.TabIndex = 7
        Me.btnTermin.Text = "Einrichten"
        '
        'NavBarControlMitarbeiter
        '
        Me.NavBarControlMitarbeiter.ActiveGroup = Nothing
        Me.NavBarControlMitarbeiter.Appearance.ItemActive.BackColor = System.Drawing.Color.Red
        Me.NavBarControlMitarbeiter.Appearance.ItemActive.Options.UseBackColor = True
        Me.NavBarControlMitarbeiter.LinkSelectionMode = DevExpress.XtraNavBar.LinkSelectionModeType.OneInControl
        Me.NavBarControlMitarbeiter.Location = New System.Drawing.Point(1027, 71)
        Me.NavBarControlMitarbeiter.Name = "NavBarControlMitarbeiter"
        Me.NavBarControlMitarbeiter.OptionsNavPane.ExpandedWidth = 219
        Me.NavBarControlMitarbeiter.Size = New System.Drawing.Size(219, 544)
        Me.NavBarControlMitarbeiter.TabIndex = 6
        Me.NavBarControlMitarbeiter.Text = "NavBarControl1"
        '
        'SchedulerControl
        '
        Me.SchedulerControl.DataStorage = Me.SchedulerStorage
        Me.SchedulerControl.Location = New System.Drawing.Point(292, 71)
        Me.SchedulerControl.Name = "SchedulerControl"
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentCopy = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentCreate = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentDelete = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentDrag = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentDragBetweenResources = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentEdit = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentMultiSelect = False
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentResize = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowDisplayAppointmentDependencyForm = DevExpress.XtraScheduler.AllowDisplayAppointmentDependencyForm.Never
        Me.SchedulerControl.OptionsCustomization.AllowDisplayAppointmentForm = DevExpress.XtraScheduler.AllowDisplayAppointmentForm.Never
        Me.SchedulerControl.OptionsCustomization.AllowInplaceEditor = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.Size = New System.Drawing.Size(726, 570)
        Me.SchedulerControl.Start = New Date(2017, 2, 13, 0, 0, 0, 0)
        Me.SchedulerControl.TabIndex = 5
        Me.SchedulerControl.Text = "SchedulerControl1"
        Me.SchedulerControl.Views.DayView.TimeRulers.Add(TimeRuler1)
        Me.SchedulerControl.Views.DayView.TimeScale = System.TimeSpan.Parse("00:15:00")
        Me.SchedulerControl.Views.FullWeekView.Enabled = True
        Me.SchedulerControl.Views.FullWeekView.TimeRulers.Add(TimeRuler2)
        Me.SchedulerControl.Views.WeekView.Enabled = False
        Me.SchedulerControl.Views.WorkWeekView.TimeRulers.Add(TimeRuler3)
        '
        'SchedulerStorage
        '
        Me.SchedulerStorage.Appointments.CustomFieldMappings.Add(New DevExpress.XtraScheduler.AppointmentCustomFieldMapping("Auftrag", ""))
        Me.SchedulerStorage.Appointments.CustomFieldMappings.Add(New DevExpress.XtraScheduler.AppointmentCustomFieldMapping("Adresse", ""))
        Me.SchedulerStorage.Appointments.CustomFieldMappings.Add(New DevExpress.XtraScheduler.AppointmentCustomFieldMapping("Position", ""))
        Me.SchedulerStorage.Appointments.CustomFieldMappings.Add(New DevExpress.XtraScheduler.AppointmentCustomFieldMapping("MitarbeiterID", ""))
        Me.SchedulerStorage.Appointments.CustomFieldMappings.Add(New DevExpress.XtraScheduler.AppointmentCustomFieldMapping("TerminID", ""))
        Me.SchedulerStorage.Appointments.CustomFieldMappings.Add(New DevExpress.XtraScheduler.AppointmentCustomFieldMapping("MitarbeiterName", ""))
        Me.SchedulerStorage.Appointments.CustomFieldMappings.Add(New DevExpress.XtraScheduler.AppointmentCustomFieldMapping("Ersteller", ""))
        '
        'DateNavigator
        '
        Me.DateNavigator.CalendarAppearance.DayCellSpecial.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.DateNavigator.CalendarAppearance.DayCellSpecial.Options.UseFont = True
        Me.DateNavigator.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateNavigator.Cursor = System.Windows.Forms.Cursors.Default
        Me.DateNavigator.DateTime = New Date(2017, 2, 13, 12, 6, 28, 0)
        Me.DateNavigator.EditValue = New Date(2017, 2, 13, 12, 6, 28, 0)
        Me.DateNavigator.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.DateNavigator.Location = New System.Drawing.Point(12, 71)
        Me.DateNavigator.Name = "DateNavigator"
        Me.DateNavigator.Padding = New System.Windows.Forms.Padding(0)
        Me.DateNavigator.SchedulerControl = Me.SchedulerControl
        Me.DateNavigator.Size = New System.Drawing.Size(276, 546)
        Me.DateNavigator.StyleController = Me.LayoutControlTerminEinsehen
        Me.DateNavigator.TabIndex = 4
        '
        'LayoutControlGroup6
        '
        Me.LayoutControlGroup6.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup6.GroupBordersVisible = False
        Me.LayoutControlGroup6.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem15, Me.LayoutControlItem16, Me.LayoutControlItem17, Me.LayoutControlItem18, Me.SplitterItem4, Me.EmptySpaceItem3, Me.LayoutControlItem28, Me.LayoutControlItem34, Me.LayoutControlItem35, Me.LayoutControlItem36, Me.LayoutControlItem38, Me.LayoutControlItem39, Me.LayoutControlItem40, Me.LayoutControlItem41, Me.LayoutControlItem43, Me.LayoutControlItem44, Me.LayoutControlItem46, Me.LayoutControlItem48})
        Me.LayoutControlGroup6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup6.Name = "Root"
        Me.LayoutControlGroup6.Size = New System.Drawing.Size(1258, 653)
        Me.LayoutControlGroup6.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.DateNavigator
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 59)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(280, 550)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.SchedulerControl
        Me.LayoutControlItem16.Location = New System.Drawing.Point(280, 59)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(730, 574)
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.NavBarControlMitarbeiter
        Me.LayoutControlItem17.Location = New System.Drawing.Point(1015, 59)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(223, 548)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.btnTermin
        Me.LayoutControlItem18.Location = New System.Drawing.Point(1015, 607)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(223, 26)
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'SplitterItem4
        '
        Me.SplitterItem4.AllowHotTrack = True
        Me.SplitterItem4.Location = New System.Drawing.Point(1010, 59)
        Me.SplitterItem4.Name = "SplitterItem4"
        Me.SplitterItem4.Size = New System.Drawing.Size(5, 574)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(812, 0)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(303, 59)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.Control = Me.btnTerminEinsehen
        Me.LayoutControlItem28.Location = New System.Drawing.Point(248, 0)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(97, 59)
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem28.TextVisible = False
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.Control = Me.btnTerminBearbeiten
        Me.LayoutControlItem34.Location = New System.Drawing.Point(345, 0)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(110, 59)
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem34.TextVisible = False
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.Control = Me.btnTerminLöschen
        Me.LayoutControlItem35.Location = New System.Drawing.Point(455, 0)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(119, 59)
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem35.TextVisible = False
        '
        'LayoutControlItem36
        '
        Me.LayoutControlItem36.Control = Me.btnManagerÖffnen
        Me.LayoutControlItem36.Location = New System.Drawing.Point(574, 0)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(129, 59)
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem36.TextVisible = False
        '
        'LayoutControlItem38
        '
        Me.LayoutControlItem38.Control = Me.btnAnsichtTag
        Me.LayoutControlItem38.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem38.Name = "LayoutControlItem38"
        Me.LayoutControlItem38.Size = New System.Drawing.Size(80, 59)
        Me.LayoutControlItem38.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem38.TextVisible = False
        '
        'LayoutControlItem39
        '
        Me.LayoutControlItem39.Control = Me.btnAnsichtArbeitswoche
        Me.LayoutControlItem39.Location = New System.Drawing.Point(80, 0)
        Me.LayoutControlItem39.Name = "LayoutControlItem39"
        Me.LayoutControlItem39.Size = New System.Drawing.Size(78, 59)
        Me.LayoutControlItem39.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem39.TextVisible = False
        '
        'LayoutControlItem40
        '
        Me.LayoutControlItem40.Control = Me.btnAnsichtWoche
        Me.LayoutControlItem40.Location = New System.Drawing.Point(158, 0)
        Me.LayoutControlItem40.Name = "LayoutControlItem40"
        Me.LayoutControlItem40.Size = New System.Drawing.Size(46, 59)
        Me.LayoutControlItem40.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem40.TextVisible = False
        '
        'LayoutControlItem41
        '
        Me.LayoutControlItem41.Control = Me.btnAnsichtMonat
        Me.LayoutControlItem41.Location = New System.Drawing.Point(204, 0)
        Me.LayoutControlItem41.Name = "LayoutControlItem41"
        Me.LayoutControlItem41.Size = New System.Drawing.Size(44, 59)
        Me.LayoutControlItem41.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem41.TextVisible = False
        '
        'LayoutControlItem43
        '
        Me.LayoutControlItem43.Control = Me.dateBis
        Me.LayoutControlItem43.Location = New System.Drawing.Point(133, 609)
        Me.LayoutControlItem43.Name = "LayoutControlItem43"
        Me.LayoutControlItem43.Size = New System.Drawing.Size(147, 24)
        Me.LayoutControlItem43.Text = "Bis:"
        Me.LayoutControlItem43.TextSize = New System.Drawing.Size(22, 13)
        '
        'LayoutControlItem44
        '
        Me.LayoutControlItem44.Control = Me.dateVon
        Me.LayoutControlItem44.Location = New System.Drawing.Point(0, 609)
        Me.LayoutControlItem44.Name = "LayoutControlItem44"
        Me.LayoutControlItem44.Size = New System.Drawing.Size(133, 24)
        Me.LayoutControlItem44.Text = "Von:"
        Me.LayoutControlItem44.TextSize = New System.Drawing.Size(22, 13)
        '
        'LayoutControlItem46
        '
        Me.LayoutControlItem46.Control = Me.btnTermineSuchen
        Me.LayoutControlItem46.Location = New System.Drawing.Point(1115, 0)
        Me.LayoutControlItem46.Name = "LayoutControlItem46"
        Me.LayoutControlItem46.Size = New System.Drawing.Size(123, 59)
        Me.LayoutControlItem46.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem46.TextVisible = False
        '
        'LayoutControlItem48
        '
        Me.LayoutControlItem48.Control = Me.btnAktualisieren
        Me.LayoutControlItem48.Location = New System.Drawing.Point(703, 0)
        Me.LayoutControlItem48.Name = "LayoutControlItem48"
        Me.LayoutControlItem48.Size = New System.Drawing.Size(109, 59)
        Me.LayoutControlItem48.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem48.TextVisible = False
        '
        'XtraTabPage_TerminAnlegen
        '
        Me.XtraTabPage_TerminAnlegen.Controls.Add(Me.LayoutControlTerminAnlegen)
        Me.XtraTabPage_TerminAnlegen.Name = "XtraTabPage_TerminAnlegen"
        Me.XtraTabPage_TerminAnlegen.Size = New System.Drawing.Size(1258, 653)
        Me.XtraTabPage_TerminAnlegen.Text = "Termin Anlegen"
        '
        'LayoutControlTerminAnlegen
        '
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.cbGenaueSuche)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.chkUpdateTermin)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.btnTerminAnlegen)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.btnSuchen)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.XtraTabControlAusgabe)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.txtAuftragPositionKunde)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.cbAuftragPositionKunde)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.txtÜberschrift)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.dtpDatum)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.txtNotizen)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.teDauer)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.teAnfang)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.chkMitarbeiter)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.txtSuchtext)
        Me.LayoutControlTerminAnlegen.Controls.Add(Me.cbAuswahlSuche)
        Me.LayoutControlTerminAnlegen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControlTerminAnlegen.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlTerminAnlegen.Name = "LayoutControlTerminAnlegen"
        Me.LayoutControlTerminAnlegen.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(2102, 473, 544, 508))
        Me.LayoutControlTerminAnlegen.Root = Me.LayoutControlGroup1
        Me.LayoutControlTerminAnlegen.Size = New System.Drawing.Size(1258, 653)
        Me.LayoutControlTerminAnlegen.TabIndex = 0
        Me.LayoutControlTerminAnlegen.Text = "LayoutControl1"
        '
        'cbGenaueSuche
        '
        Me.cbGenaueSuche.Location = New System.Drawing.Point(386, 325)
        Me.cbGenaueSuche.Name = "cbGenaueSuche"
        Me.cbGenaueSuche.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbGenaueSuche.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbGenaueSuche.Size = New System.Drawing.Size(134, 20)
        Me.cbGenaueSuche.StyleController = Me.LayoutControlTerminAnlegen
        Me.cbGenaueSuche.TabIndex = 22
        '
        'chkUpdateTermin
        '
        Me.chkUpdateTermin.Enabled = False
        Me.chkUpdateTermin.Location = New System.Drawing.Point(24, 46)
        Me.chkUpdateTermin.Name = "chkUpdateTermin"
        Me.chkUpdateTermin.Properties.Caption = "Wird ein bestehender Termin geändert?"
        Me.chkUpdateTermin.Size = New System.Drawing.Size(508, 19)
        Me.chkUpdateTermin.StyleController = Me.LayoutControlTerminAnlegen
        Me.chkUpdateTermin.TabIndex = 21
        '
        'btnTerminAnlegen
        '
        Me.btnTerminAnlegen.Location = New System.Drawing.Point(24, 607)
        Me.btnTerminAnlegen.Name = "btnTerminAnlegen"
        Me.btnTerminAnlegen.Size = New System.Drawing.Size(1210, 22)
        Me.btnTerminAnlegen.StyleController = Me.LayoutControlTerminAnlegen
        Me.btnTerminAnlegen.TabIndex = 20
        Me.btnTerminAnlegen.Text = "Anlegen"
        '
        'btnSuchen
        '
        Me.btnSuchen.Location = New System.Drawing.Point(972, 325)
        Me.btnSuchen.Name = "btnSuchen"
        Me.btnSuchen.Size = New System.Drawing.Size(262, 22)
        Me.btnSuchen.StyleController = Me.LayoutControlTerminAnlegen
        Me.btnSuchen.TabIndex = 19
        Me.btnSuchen.Text = "Suchen"
        '
        'XtraTabControlAusgabe
        '
        Me.XtraTabControlAusgabe.Location = New System.Drawing.Point(24, 351)
        Me.XtraTabControlAusgabe.Name = "XtraTabControlAusgabe"
        Me.XtraTabControlAusgabe.SelectedTabPage = Me.XtraTabPage_Auftrag
        Me.XtraTabControlAusgabe.Size = New System.Drawing.Size(1210, 228)
        Me.XtraTabControlAusgabe.TabIndex = 18
        Me.XtraTabControlAusgabe.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage_Auftrag, Me.XtraTabPage_Position, Me.XtraTabPage_Kunde})
        '
        'XtraTabPage_Auftrag
        '
        Me.XtraTabPage_Auftrag.Controls.Add(Me.GridControlAuftrag)
        Me.XtraTabPage_Auftrag.Name = "XtraTabPage_Auftrag"
        Me.XtraTabPage_Auftrag.Size = New System.Drawing.Size(1204, 200)
        Me.XtraTabPage_Auftrag.Text = "Auftrag"
        '
        'GridControlAuftrag
        '
        Me.GridControlAuftrag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlAuftrag.Location = New System.Drawing.Point(0, 0)
        Me.GridControlAuftrag.MainView = Me.GridViewAuftrag
        Me.GridControlAuftrag.Name = "GridControlAuftrag"
        Me.GridControlAuftrag.Size = New System.Drawing.Size(1204, 200)
        Me.GridControlAuftrag.TabIndex = 0
        Me.GridControlAuftrag.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewAuftrag})
        '
        'GridViewAuftrag
        '
        Me.GridViewAuftrag.GridControl = Me.GridControlAuftrag
        Me.GridViewAuftrag.Name = "GridViewAuftrag"
        Me.GridViewAuftrag.OptionsBehavior.Editable = False
        Me.GridViewAuftrag.OptionsBehavior.ReadOnly = True
        Me.GridViewAuftrag.OptionsView.ShowGroupPanel = False
        '
        'XtraTabPage_Position
        '
        Me.XtraTabPage_Position.Controls.Add(Me.GridControlPosition)
        Me.XtraTabPage_Position.Name = "XtraTabPage_Position"
        Me.XtraTabPage_Position.Size = New System.Drawing.Size(1204, 200)
        Me.XtraTabPage_Position.Text = "Position"
        '
        'GridControlPosition
        '
        Me.GridControlPosition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlPosition.Location = New System.Drawing.Point(0, 0)
        Me.GridControlPosition.MainView = Me.GridViewPosition
        Me.GridControlPosition.Name = "GridControlPosition"
        Me.GridControlPosition.Size = New System.Drawing.Size(1204, 200)
        Me.GridControlPosition.TabIndex = 0
        Me.GridControlPosition.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewPosition})
        '
        'GridViewPosition
        '
        Me.GridViewPosition.GridControl = Me.GridControlPosition
        Me.GridViewPosition.Name = "GridViewPosition"
        Me.GridViewPosition.OptionsBehavior.Editable = False
        Me.GridViewPosition.OptionsBehavior.ReadOnly = True
        Me.GridViewPosition.OptionsView.ShowGroupPanel = False
        '
        'XtraTabPage_Kunde
        '
        Me.XtraTabPage_Kunde.Controls.Add(Me.GridControlKunde)
        Me.XtraTabPage_Kunde.Name = "XtraTabPage_Kunde"
        Me.XtraTabPage_Kunde.Size = New System.Drawing.Size(1204, 200)
        Me.XtraTabPage_Kunde.Text = "Kunde"
        '
        'GridControlKunde
        '
        Me.GridControlKunde.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlKunde.Location = New System.Drawing.Point(0, 0)
        Me.GridControlKunde.MainView = Me.GridViewKunde
        Me.GridControlKunde.Name = "GridControlKunde"
        Me.GridControlKunde.Size = New System.Drawing.Size(1204, 200)
        Me.GridControlKunde.TabIndex = 0
        Me.GridControlKunde.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewKunde})
        '
        'GridViewKunde
        '
        Me.GridViewKunde.GridControl = Me.GridControlKunde
        Me.GridViewKunde.Name = "GridViewKunde"
        Me.GridViewKunde.OptionsBehavior.Editable = False
        Me.GridViewKunde.OptionsBehavior.ReadOnly = True
        Me.GridViewKunde.OptionsView.ShowGroupPanel = False
        '
        'txtAuftragPositionKunde
        '
        Me.txtAuftragPositionKunde.Location = New System.Drawing.Point(386, 583)
        Me.txtAuftragPositionKunde.Name = "txtAuftragPositionKunde"
        Me.txtAuftragPositionKunde.Properties.ReadOnly = True
        Me.txtAuftragPositionKunde.Size = New System.Drawing.Size(94, 20)
        Me.txtAuftragPositionKunde.StyleController = Me.LayoutControlTerminAnlegen
        Me.txtAuftragPositionKunde.TabIndex = 17
        '
        'cbAuftragPositionKunde
        '
        Me.cbAuftragPositionKunde.Location = New System.Drawing.Point(144, 583)
        Me.cbAuftragPositionKunde.Name = "cbAuftragPositionKunde"
        Me.cbAuftragPositionKunde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAuftragPositionKunde.Properties.Items.AddRange(New Object() {"Auftrag", "Position", "Kunde"})
        Me.cbAuftragPositionKunde.Properties.ReadOnly = True
        Me.cbAuftragPositionKunde.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAuftragPositionKunde.Size = New System.Drawing.Size(118, 20)
        Me.cbAuftragPositionKunde.StyleController = Me.LayoutControlTerminAnlegen
        Me.cbAuftragPositionKunde.TabIndex = 16
        '
        'txtÜberschrift
        '
        Me.txtÜberschrift.Location = New System.Drawing.Point(144, 70)
        Me.txtÜberschrift.Name = "txtÜberschrift"
        Me.txtÜberschrift.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtÜberschrift.Properties.Appearance.Options.UseBackColor = True
        Me.txtÜberschrift.Properties.MaxLength = 40
        Me.txtÜberschrift.Size = New System.Drawing.Size(388, 20)
        Me.txtÜberschrift.StyleController = Me.LayoutControlTerminAnlegen
        Me.txtÜberschrift.TabIndex = 15
        '
        'dtpDatum
        '
        Me.dtpDatum.EditValue = Nothing
        Me.dtpDatum.Location = New System.Drawing.Point(656, 46)
        Me.dtpDatum.Name = "dtpDatum"
        Me.dtpDatum.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.dtpDatum.Properties.Appearance.Options.UseBackColor = True
        Me.dtpDatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpDatum.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpDatum.Size = New System.Drawing.Size(388, 20)
        Me.dtpDatum.StyleController = Me.LayoutControlTerminAnlegen
        Me.dtpDatum.TabIndex = 14
        '
        'txtNotizen
        '
        Me.txtNotizen.Location = New System.Drawing.Point(144, 118)
        Me.txtNotizen.Name = "txtNotizen"
        Me.txtNotizen.Size = New System.Drawing.Size(900, 152)
        Me.txtNotizen.StyleController = Me.LayoutControlTerminAnlegen
        Me.txtNotizen.TabIndex = 13
        '
        'teDauer
        '
        Me.teDauer.EditValue = New Date(2017, 1, 25, 0, 0, 0, 0)
        Me.teDauer.Location = New System.Drawing.Point(656, 94)
        Me.teDauer.Name = "teDauer"
        Me.teDauer.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.teDauer.Properties.Appearance.Options.UseBackColor = True
        Me.teDauer.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.teDauer.Size = New System.Drawing.Size(388, 20)
        Me.teDauer.StyleController = Me.LayoutControlTerminAnlegen
        Me.teDauer.TabIndex = 12
        '
        'teAnfang
        '
        Me.teAnfang.EditValue = New Date(2017, 1, 25, 0, 0, 0, 0)
        Me.teAnfang.Location = New System.Drawing.Point(656, 70)
        Me.teAnfang.Name = "teAnfang"
        Me.teAnfang.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.teAnfang.Properties.Appearance.Options.UseBackColor = True
        Me.teAnfang.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.teAnfang.Size = New System.Drawing.Size(388, 20)
        Me.teAnfang.StyleController = Me.LayoutControlTerminAnlegen
        Me.teAnfang.TabIndex = 11
        '
        'chkMitarbeiter
        '
        Me.chkMitarbeiter.Appearance.BackColor = System.Drawing.Color.White
        Me.chkMitarbeiter.Appearance.Options.UseBackColor = True
        Me.chkMitarbeiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMitarbeiter.Location = New System.Drawing.Point(1053, 46)
        Me.chkMitarbeiter.Name = "chkMitarbeiter"
        Me.chkMitarbeiter.Size = New System.Drawing.Size(181, 224)
        Me.chkMitarbeiter.StyleController = Me.LayoutControlTerminAnlegen
        Me.chkMitarbeiter.TabIndex = 6
        '
        'txtSuchtext
        '
        Me.txtSuchtext.Location = New System.Drawing.Point(644, 325)
        Me.txtSuchtext.Name = "txtSuchtext"
        Me.txtSuchtext.Size = New System.Drawing.Size(324, 20)
        Me.txtSuchtext.StyleController = Me.LayoutControlTerminAnlegen
        Me.txtSuchtext.TabIndex = 5
        '
        'cbAuswahlSuche
        '
        Me.cbAuswahlSuche.Location = New System.Drawing.Point(144, 325)
        Me.cbAuswahlSuche.Name = "cbAuswahlSuche"
        Me.cbAuswahlSuche.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbAuswahlSuche.Properties.Items.AddRange(New Object() {"Auftrag", "Position", "Kunde"})
        Me.cbAuswahlSuche.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbAuswahlSuche.Size = New System.Drawing.Size(118, 20)
        Me.cbAuswahlSuche.StyleController = Me.LayoutControlTerminAnlegen
        Me.cbAuswahlSuche.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.TabbedControlGroup2, Me.SplitterItem2, Me.TabbedControlGroup4})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1258, 653)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'TabbedControlGroup2
        '
        Me.TabbedControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.TabbedControlGroup2.Name = "TabbedControlGroup2"
        Me.TabbedControlGroup2.SelectedTabPage = Me.LayoutControlGroup3
        Me.TabbedControlGroup2.SelectedTabPageIndex = 0
        Me.TabbedControlGroup2.Size = New System.Drawing.Size(1238, 274)
        Me.TabbedControlGroup2.TabPages.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup3})
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem8, Me.LayoutControlItem6, Me.EmptySpaceItem4, Me.LayoutControlItem9, Me.SplitterItem1, Me.LayoutControlItem7, Me.LayoutControlItem5, Me.LayoutControlItem4})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1214, 228)
        Me.LayoutControlGroup3.Text = "Eingaben für den Termin"
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.chkMitarbeiter
        Me.LayoutControlItem3.Location = New System.Drawing.Point(1029, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(185, 228)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.teAnfang
        Me.LayoutControlItem8.Location = New System.Drawing.Point(512, 24)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(512, 24)
        Me.LayoutControlItem8.Text = "Uhrzeit (Anfang):"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(117, 13)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.teDauer
        Me.LayoutControlItem6.Location = New System.Drawing.Point(512, 48)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(512, 24)
        Me.LayoutControlItem6.Text = "Dauer:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(117, 13)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(0, 48)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(512, 24)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.txtNotizen
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(1024, 156)
        Me.LayoutControlItem9.Text = "Notizen:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(117, 13)
        '
        'SplitterItem1
        '
        Me.SplitterItem1.AllowHotTrack = True
        Me.SplitterItem1.Location = New System.Drawing.Point(1024, 0)
        Me.SplitterItem1.Name = "SplitterItem1"
        Me.SplitterItem1.Size = New System.Drawing.Size(5, 228)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.dtpDatum
        Me.LayoutControlItem7.Location = New System.Drawing.Point(512, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(512, 24)
        Me.LayoutControlItem7.Text = "Datum:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(117, 13)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.txtÜberschrift
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(512, 24)
        Me.LayoutControlItem5.Text = "Überschrift:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(117, 13)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.chkUpdateTermin
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(512, 24)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'SplitterItem2
        '
        Me.SplitterItem2.AllowHotTrack = True
        Me.SplitterItem2.Location = New System.Drawing.Point(0, 274)
        Me.SplitterItem2.Name = "SplitterItem2"
        Me.SplitterItem2.Size = New System.Drawing.Size(1238, 5)
        '
        'TabbedControlGroup4
        '
        Me.TabbedControlGroup4.Location = New System.Drawing.Point(0, 279)
        Me.TabbedControlGroup4.Name = "TabbedControlGroup4"
        Me.TabbedControlGroup4.SelectedTabPage = Me.LayoutControlGroup5
        Me.TabbedControlGroup4.SelectedTabPageIndex = 0
        Me.TabbedControlGroup4.Size = New System.Drawing.Size(1238, 354)
        Me.TabbedControlGroup4.TabPages.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup5})
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.LayoutControlItem14, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem13, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.EmptySpaceItem5, Me.LayoutControlItem45})
        Me.LayoutControlGroup5.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup5.Name = "LayoutControlGroup5"
        Me.LayoutControlGroup5.Size = New System.Drawing.Size(1214, 308)
        Me.LayoutControlGroup5.Text = "Suchen"
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.XtraTabControlAusgabe
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(1214, 232)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.btnTerminAnlegen
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 282)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(1214, 26)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.cbAuswahlSuche
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(242, 26)
        Me.LayoutControlItem1.Text = "Nach was?"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(117, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.txtSuchtext
        Me.LayoutControlItem2.Location = New System.Drawing.Point(500, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(448, 26)
        Me.LayoutControlItem2.Text = "Suchtext:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(117, 13)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.btnSuchen
        Me.LayoutControlItem13.Location = New System.Drawing.Point(948, 0)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(266, 26)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.cbAuftragPositionKunde
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 258)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(242, 24)
        Me.LayoutControlItem10.Text = "Auftrag/Position/Kunde?"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(117, 13)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.txtAuftragPositionKunde
        Me.LayoutControlItem11.Location = New System.Drawing.Point(242, 258)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(218, 24)
        Me.LayoutControlItem11.Text = "Eingabe:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(117, 13)
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(460, 258)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(754, 24)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem45
        '
        Me.LayoutControlItem45.Control = Me.cbGenaueSuche
        Me.LayoutControlItem45.Location = New System.Drawing.Point(242, 0)
        Me.LayoutControlItem45.Name = "LayoutControlItem45"
        Me.LayoutControlItem45.Size = New System.Drawing.Size(258, 26)
        Me.LayoutControlItem45.Text = "Genau:"
        Me.LayoutControlItem45.TextSize = New System.Drawing.Size(117, 13)
        '
        'XtraTabPage_Einstellungen
        '
        Me.XtraTabPage_Einstellungen.Controls.Add(Me.LayoutControlEinstellungen)
        Me.XtraTabPage_Einstellungen.Name = "XtraTabPage_Einstellungen"
        Me.XtraTabPage_Einstellungen.Size = New System.Drawing.Size(1258, 653)
        Me.XtraTabPage_Einstellungen.Text = "Einstellungen"
        '
        'LayoutControlEinstellungen
        '
        Me.LayoutControlEinstellungen.AllowCustomization = False
        Me.LayoutControlEinstellungen.Controls.Add(Me.btnManagerPfad)
        Me.LayoutControlEinstellungen.Controls.Add(Me.txtManagerPfad)
        Me.LayoutControlEinstellungen.Controls.Add(Me.chkMailSenden)
        Me.LayoutControlEinstellungen.Controls.Add(Me.lblVersion)
        Me.LayoutControlEinstellungen.Controls.Add(Me.chkOutlookStarten)
        Me.LayoutControlEinstellungen.Controls.Add(Me.Label1)
        Me.LayoutControlEinstellungen.Controls.Add(Me.teGeschäftAnfang)
        Me.LayoutControlEinstellungen.Controls.Add(Me.teGeschäftEnde)
        Me.LayoutControlEinstellungen.Controls.Add(Me.chkTerminFarbe)
        Me.LayoutControlEinstellungen.Controls.Add(Me.teHinweis1)
        Me.LayoutControlEinstellungen.Controls.Add(Me.teHinweis2)
        Me.LayoutControlEinstellungen.Controls.Add(Me.teHinweis3)
        Me.LayoutControlEinstellungen.Controls.Add(Me.btnEmailVorlage)
        Me.LayoutControlEinstellungen.Controls.Add(Me.btnEinstellungenSpeichern)
        Me.LayoutControlEinstellungen.Controls.Add(Me.cbTheme)
        Me.LayoutControlEinstellungen.Controls.Add(Me.btnLayoutSpeichern)
        Me.LayoutControlEinstellungen.Controls.Add(Me.btnLayoutPfad)
        Me.LayoutControlEinstellungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControlEinstellungen.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlEinstellungen.Name = "LayoutControlEinstellungen"
        Me.LayoutControlEinstellungen.Root = Me.LayoutControlGroup7
        Me.LayoutControlEinstellungen.Size = New System.Drawing.Size(1258, 653)
        Me.LayoutControlEinstellungen.TabIndex = 0
        Me.LayoutControlEinstellungen.Text = "LayoutControl1"
        '
        'btnManagerPfad
        '
        Me.btnManagerPfad.Location = New System.Drawing.Point(1201, 98)
        Me.btnManagerPfad.Name = "btnManagerPfad"
        Me.btnManagerPfad.Size = New System.Drawing.Size(21, 22)
        Me.btnManagerPfad.StyleController = Me.LayoutControlEinstellungen
        Me.btnManagerPfad.TabIndex = 24
        Me.btnManagerPfad.Text = "..."
        '
        'txtManagerPfad
        '
        Me.txtManagerPfad.Location = New System.Drawing.Point(893, 98)
        Me.txtManagerPfad.Name = "txtManagerPfad"
        Me.txtManagerPfad.Size = New System.Drawing.Size(304, 20)
        Me.txtManagerPfad.StyleController = Me.LayoutControlEinstellungen
        Me.txtManagerPfad.TabIndex = 23
        '
        'chkMailSenden
        '
        Me.chkMailSenden.Location = New System.Drawing.Point(313, 273)
        Me.chkMailSenden.Name = "chkMailSenden"
        Me.chkMailSenden.Properties.Caption = "E-Mail senden?"
        Me.chkMailSenden.Size = New System.Drawing.Size(314, 19)
        Me.chkMailSenden.StyleController = Me.LayoutControlEinstellungen
        Me.chkMailSenden.TabIndex = 22
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(12, 628)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(35, 13)
        Me.lblVersion.StyleController = Me.LayoutControlEinstellungen
        Me.lblVersion.TabIndex = 21
        Me.lblVersion.Text = "Version"
        '
        'chkOutlookStarten
        '
        Me.chkOutlookStarten.Location = New System.Drawing.Point(24, 273)
        Me.chkOutlookStarten.Name = "chkOutlookStarten"
        Me.chkOutlookStarten.Properties.Caption = "Outlook starten?"
        Me.chkOutlookStarten.Size = New System.Drawing.Size(285, 19)
        Me.chkOutlookStarten.StyleController = Me.LayoutControlEinstellungen
        Me.chkOutlookStarten.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.chkOutlookStarten, "Soll Outlook automatisch gestartet werden?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sofern Outlook nicht läuft, wird es automatisch gestartet wenn ein Termin angelegt/b" & _
        "earbeitet wird.")
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(12, 311)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1234, 32)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Die Einstellungen werden erst nach einem Neustart des Programmes wirksam!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dies gilt auch, wenn das Programm über" & _
        " das Netzwerk gestartet wird!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'teGeschäftAnfang
        '
        Me.teGeschäftAnfang.EditValue = New Date(2017, 2, 8, 0, 0, 0, 0)
        Me.teGeschäftAnfang.Location = New System.Drawing.Point(114, 72)
        Me.teGeschäftAnfang.Name = "teGeschäftAnfang"
        Me.teGeschäftAnfang.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.teGeschäftAnfang.Size = New System.Drawing.Size(328, 20)
        Me.teGeschäftAnfang.StyleController = Me.LayoutControlEinstellungen
        Me.teGeschäftAnfang.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.teGeschäftAnfang, "Der Beginn der Arbeitszeit." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wird benötigt, um Termine außerhalb der Arbeitszeit zu verhindern.")
        '
        'teGeschäftEnde
        '
        Me.teGeschäftEnde.EditValue = New Date(2017, 2, 8, 0, 0, 0, 0)
        Me.teGeschäftEnde.Location = New System.Drawing.Point(114, 96)
        Me.teGeschäftEnde.Name = "teGeschäftEnde"
        Me.teGeschäftEnde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.teGeschäftEnde.Size = New System.Drawing.Size(328, 20)
        Me.teGeschäftEnde.StyleController = Me.LayoutControlEinstellungen
        Me.teGeschäftEnde.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.teGeschäftEnde, "Das Ende der Arbeitszeit." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wird benötigt, um Termine außerhalb der Arbeitszeit zu verhindern.")
        '
        'chkTerminFarbe
        '
        Me.chkTerminFarbe.Location = New System.Drawing.Point(470, 72)
        Me.chkTerminFarbe.Name = "chkTerminFarbe"
        Me.chkTerminFarbe.Properties.Caption = "Termine farblich markieren"
        Me.chkTerminFarbe.Size = New System.Drawing.Size(317, 19)
        Me.chkTerminFarbe.StyleController = Me.LayoutControlEinstellungen
        Me.chkTerminFarbe.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.chkTerminFarbe, "Sollen die Termine farblich markiert werden?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dafür muss dem jeweiligen Mitarbeiter eine F" & _
        "arbe hinterlegt sein." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'teHinweis1
        '
        Me.teHinweis1.EditValue = New Date(2017, 2, 16, 0, 0, 0, 0)
        Me.teHinweis1.Location = New System.Drawing.Point(548, 95)
        Me.teHinweis1.Name = "teHinweis1"
        Me.teHinweis1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.teHinweis1.Size = New System.Drawing.Size(239, 20)
        Me.teHinweis1.StyleController = Me.LayoutControlEinstellungen
        Me.teHinweis1.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.teHinweis1, "Der erste Hinweis auf einen anstehenden Termin.")
        '
        'teHinweis2
        '
        Me.teHinweis2.EditValue = New Date(2017, 2, 16, 0, 0, 0, 0)
        Me.teHinweis2.Location = New System.Drawing.Point(548, 119)
        Me.teHinweis2.Name = "teHinweis2"
        Me.teHinweis2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.teHinweis2.Size = New System.Drawing.Size(239, 20)
        Me.teHinweis2.StyleController = Me.LayoutControlEinstellungen
        Me.teHinweis2.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.teHinweis2, "Der zweite Hinweis auf einen anstehenden Termin.")
        '
        'teHinweis3
        '
        Me.teHinweis3.EditValue = New Date(2017, 2, 16, 0, 0, 0, 0)
        Me.teHinweis3.Location = New System.Drawing.Point(548, 143)
        Me.teHinweis3.Name = "teHinweis3"
        Me.teHinweis3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.teHinweis3.Size = New System.Drawing.Size(239, 20)
        Me.teHinweis3.StyleController = Me.LayoutControlEinstellungen
        Me.teHinweis3.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.teHinweis3, "Der dritte Hinweis auf einen anstehenden Termin.")
        '
        'btnEmailVorlage
        '
        Me.btnEmailVorlage.Location = New System.Drawing.Point(815, 72)
        Me.btnEmailVorlage.Name = "btnEmailVorlage"
        Me.btnEmailVorlage.Size = New System.Drawing.Size(407, 22)
        Me.btnEmailVorlage.StyleController = Me.LayoutControlEinstellungen
        Me.btnEmailVorlage.TabIndex = 16
        Me.btnEmailVorlage.Text = "Vorlage für E-Mails bearbeiten"
        Me.ToolTip1.SetToolTip(Me.btnEmailVorlage, "Eine Vorlage für alle E-Mails erstellen/bearbeiten." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Anhand dieser Vorlage werden ausgehende " & _
        "E-Mails formatiert.")
        '
        'btnEinstellungenSpeichern
        '
        Me.btnEinstellungenSpeichern.Location = New System.Drawing.Point(24, 179)
        Me.btnEinstellungenSpeichern.Name = "btnEinstellungenSpeichern"
        Me.btnEinstellungenSpeichern.Size = New System.Drawing.Size(1210, 22)
        Me.btnEinstellungenSpeichern.StyleController = Me.LayoutControlEinstellungen
        Me.btnEinstellungenSpeichern.TabIndex = 6
        Me.btnEinstellungenSpeichern.Text = "Einstellungen Speichern"
        '
        'cbTheme
        '
        Me.cbTheme.Location = New System.Drawing.Point(102, 247)
        Me.cbTheme.Name = "cbTheme"
        Me.cbTheme.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTheme.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTheme.Size = New System.Drawing.Size(525, 20)
        Me.cbTheme.StyleController = Me.LayoutControlEinstellungen
        Me.cbTheme.TabIndex = 9
        '
        'btnLayoutSpeichern
        '
        Me.btnLayoutSpeichern.Location = New System.Drawing.Point(631, 247)
        Me.btnLayoutSpeichern.Name = "btnLayoutSpeichern"
        Me.btnLayoutSpeichern.Size = New System.Drawing.Size(603, 22)
        Me.btnLayoutSpeichern.StyleController = Me.LayoutControlEinstellungen
        Me.btnLayoutSpeichern.TabIndex = 13
        Me.btnLayoutSpeichern.Text = "Layout speichern"
        Me.ToolTip1.SetToolTip(Me.btnLayoutSpeichern, "Das aktuelle Layout speichern.")
        '
        'btnLayoutPfad
        '
        Me.btnLayoutPfad.Location = New System.Drawing.Point(631, 273)
        Me.btnLayoutPfad.Name = "btnLayoutPfad"
        Me.btnLayoutPfad.Size = New System.Drawing.Size(603, 22)
        Me.btnLayoutPfad.StyleController = Me.LayoutControlEinstellungen
        Me.btnLayoutPfad.TabIndex = 14
        Me.btnLayoutPfad.Text = "Pfad öffnen"
        Me.ToolTip1.SetToolTip(Me.btnLayoutPfad, "Öffnet den Pfad in dem das Layout gespeichert wird." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Soll das Standardlayout geladen w" & _
        "erden, muss dort die jeweilige .XML-Datei gelöscht werden.")
        '
        'LayoutControlGroup7
        '
        Me.LayoutControlGroup7.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup7.GroupBordersVisible = False
        Me.LayoutControlGroup7.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup12, Me.LayoutControlGroup11, Me.LayoutControlItem22, Me.LayoutControlItem37, Me.EmptySpaceItem1})
        Me.LayoutControlGroup7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup7.Name = "Root"
        Me.LayoutControlGroup7.Size = New System.Drawing.Size(1258, 653)
        Me.LayoutControlGroup7.TextVisible = False
        '
        'LayoutControlGroup12
        '
        Me.LayoutControlGroup12.CustomizationFormText = "Globale Einstellungen"
        Me.LayoutControlGroup12.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup10, Me.LayoutControlGroup13, Me.LayoutControlItem21, Me.LayoutControlGroup2})
        Me.LayoutControlGroup12.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup12.Name = "LayoutControlGroup12"
        Me.LayoutControlGroup12.Size = New System.Drawing.Size(1238, 205)
        Me.LayoutControlGroup12.Text = "Globale Einstellungen"
        '
        'LayoutControlGroup10
        '
        Me.LayoutControlGroup10.CustomizationFormText = "Geschäftszeiten"
        Me.LayoutControlGroup10.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem19, Me.LayoutControlItem20})
        Me.LayoutControlGroup10.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup10.Name = "LayoutControlGroup10"
        Me.LayoutControlGroup10.Size = New System.Drawing.Size(434, 137)
        Me.LayoutControlGroup10.Text = "Geschäftszeiten"
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.teGeschäftAnfang
        Me.LayoutControlItem19.CustomizationFormText = "Anfang:"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(410, 24)
        Me.LayoutControlItem19.Text = "Anfang:"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(75, 13)
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.teGeschäftEnde
        Me.LayoutControlItem20.CustomizationFormText = "Ende:"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(410, 71)
        Me.LayoutControlItem20.Text = "Ende:"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(75, 13)
        '
        'LayoutControlGroup13
        '
        Me.LayoutControlGroup13.CustomizationFormText = "Terminerinnerungen"
        Me.LayoutControlGroup13.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem23, Me.LayoutControlItem25, Me.LayoutControlItem26, Me.LayoutControlItem27})
        Me.LayoutControlGroup13.Location = New System.Drawing.Point(434, 0)
        Me.LayoutControlGroup13.Name = "LayoutControlGroup13"
        Me.LayoutControlGroup13.Size = New System.Drawing.Size(345, 137)
        Me.LayoutControlGroup13.Text = "Terminerinnerungen"
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.chkTerminFarbe
        Me.LayoutControlItem23.CustomizationFormText = "LayoutControlItem23"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(321, 23)
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.teHinweis1
        Me.LayoutControlItem25.CustomizationFormText = "Erster Hinweis"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(0, 23)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(321, 24)
        Me.LayoutControlItem25.Text = "Erster Hinweis"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(75, 13)
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.teHinweis2
        Me.LayoutControlItem26.CustomizationFormText = "Zweiter Hinweis"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(0, 47)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(321, 24)
        Me.LayoutControlItem26.Text = "Zweiter Hinweis"
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(75, 13)
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.teHinweis3
        Me.LayoutControlItem27.CustomizationFormText = "Dritter Hinweis"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 71)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(321, 24)
        Me.LayoutControlItem27.Text = "Dritter Hinweis"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(75, 13)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.btnEinstellungenSpeichern
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 137)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(1214, 26)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem31, Me.LayoutControlItem32, Me.LayoutControlItem47})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(779, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(435, 137)
        Me.LayoutControlGroup2.Text = "Sonstiges"
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.Control = Me.txtManagerPfad
        Me.LayoutControlItem31.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(386, 69)
        Me.LayoutControlItem31.Text = "Managerpfad:"
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(75, 13)
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.Control = Me.btnEmailVorlage
        Me.LayoutControlItem32.CustomizationFormText = "LayoutControlItem32"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(411, 26)
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem32.TextVisible = False
        '
        'LayoutControlItem47
        '
        Me.LayoutControlItem47.Control = Me.btnManagerPfad
        Me.LayoutControlItem47.Location = New System.Drawing.Point(386, 26)
        Me.LayoutControlItem47.Name = "LayoutControlItem47"
        Me.LayoutControlItem47.Size = New System.Drawing.Size(25, 69)
        Me.LayoutControlItem47.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem47.TextVisible = False
        '
        'LayoutControlGroup11
        '
        Me.LayoutControlGroup11.CustomizationFormText = "Persönliche Einstellungen"
        Me.LayoutControlGroup11.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem24, Me.LayoutControlItem29, Me.LayoutControlItem30, Me.LayoutControlItem33, Me.LayoutControlItem42})
        Me.LayoutControlGroup11.Location = New System.Drawing.Point(0, 205)
        Me.LayoutControlGroup11.Name = "LayoutControlGroup11"
        Me.LayoutControlGroup11.Size = New System.Drawing.Size(1238, 94)
        Me.LayoutControlGroup11.Text = "Persönliche Einstellungen"
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.Control = Me.cbTheme
        Me.LayoutControlItem24.CustomizationFormText = "Theme:"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(607, 26)
        Me.LayoutControlItem24.Text = "Theme:"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(75, 13)
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.Control = Me.btnLayoutSpeichern
        Me.LayoutControlItem29.CustomizationFormText = "LayoutControlItem29"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(607, 0)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(607, 26)
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextVisible = False
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.Control = Me.btnLayoutPfad
        Me.LayoutControlItem30.CustomizationFormText = "LayoutControlItem30"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(607, 26)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(607, 26)
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem30.TextVisible = False
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.Control = Me.chkOutlookStarten
        Me.LayoutControlItem33.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(289, 26)
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem33.TextVisible = False
        '
        'LayoutControlItem42
        '
        Me.LayoutControlItem42.Control = Me.chkMailSenden
        Me.LayoutControlItem42.Location = New System.Drawing.Point(289, 26)
        Me.LayoutControlItem42.Name = "LayoutControlItem42"
        Me.LayoutControlItem42.Size = New System.Drawing.Size(318, 26)
        Me.LayoutControlItem42.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem42.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.Label1
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 299)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(1238, 36)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'LayoutControlItem37
        '
        Me.LayoutControlItem37.Control = Me.lblVersion
        Me.LayoutControlItem37.Location = New System.Drawing.Point(0, 616)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(1238, 17)
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem37.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 335)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(1238, 281)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'SplashScreenManager1
        '
        Me.SplashScreenManager1.ClosingDelay = 500
        '
        'cmsFunktionen
        '
        Me.cmsFunktionen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiÖffnen, Me.tsmiTerminLöschen, Me.tsmiTerminBearbeiten, Me.tsmiDetails, Me.tsmiIcsErstellen})
        Me.cmsFunktionen.Name = "ContextMenuStrip1"
        Me.cmsFunktionen.Size = New System.Drawing.Size(177, 114)
        '
        'tsmiÖffnen
        '
        Me.tsmiÖffnen.Image = Global.Terminplaner.My.Resources.Resources.Open_16x16
        Me.tsmiÖffnen.Name = "tsmiÖffnen"
        Me.tsmiÖffnen.Size = New System.Drawing.Size(176, 22)
        Me.tsmiÖffnen.Text = "im Manager öffnen"
        '
        'tsmiTerminLöschen
        '
        Me.tsmiTerminLöschen.Image = Global.Terminplaner.My.Resources.Resources.DeleteList2_16x16
        Me.tsmiTerminLöschen.Name = "tsmiTerminLöschen"
        Me.tsmiTerminLöschen.Size = New System.Drawing.Size(176, 22)
        Me.tsmiTerminLöschen.Text = "Termin löschen"
        '
        'tsmiTerminBearbeiten
        '
        Me.tsmiTerminBearbeiten.Image = Global.Terminplaner.My.Resources.Resources.Edit_16x16
        Me.tsmiTerminBearbeiten.Name = "tsmiTerminBearbeiten"
        Me.tsmiTerminBearbeiten.Size = New System.Drawing.Size(176, 22)
        Me.tsmiTerminBearbeiten.Text = "Termin bearbeiten"
        '
        'tsmiDetails
        '
        Me.tsmiDetails.Image = Global.Terminplaner.My.Resources.Resources.Preview_16x16
        Me.tsmiDetails.Name = "tsmiDetails"
        Me.tsmiDetails.Size = New System.Drawing.Size(176, 22)
        Me.tsmiDetails.Text = "Details anzeigen"
        '
        'tsmiIcsErstellen
        '
        Me.tsmiIcsErstellen.Image = Global.Terminplaner.My.Resources.Resources.save_as_template
        Me.tsmiIcsErstellen.Name = "tsmiIcsErstellen"
        Me.tsmiIcsErstellen.Size = New System.Drawing.Size(176, 22)
        Me.tsmiIcsErstellen.Text = "ICS-Datei erstellen"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "SYRINEX-Terminplaner"
        Me.NotifyIcon1.Visible = True
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(200, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(107, 26)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 681)
        Me.Controls.Add(Me.XtraTabControlMain)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Terminplaner"
        CType(Me.XtraTabControlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControlMain.ResumeLayout(False)
        Me.XtraTabPage_TermineEinsehen.ResumeLayout(False)
        CType(Me.LayoutControlTerminEinsehen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlTerminEinsehen.ResumeLayout(False)
        CType(Me.dateVon.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateVon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateBis.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateBis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControlMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SchedulerControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SchedulerStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateNavigator.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem46, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem48, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage_TerminAnlegen.ResumeLayout(False)
        CType(Me.LayoutControlTerminAnlegen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlTerminAnlegen.ResumeLayout(False)
        CType(Me.cbGenaueSuche.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUpdateTermin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControlAusgabe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControlAusgabe.ResumeLayout(False)
        Me.XtraTabPage_Auftrag.ResumeLayout(False)
        CType(Me.GridControlAuftrag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewAuftrag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage_Position.ResumeLayout(False)
        CType(Me.GridControlPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewPosition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage_Kunde.ResumeLayout(False)
        CType(Me.GridControlKunde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewKunde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAuftragPositionKunde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAuftragPositionKunde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtÜberschrift.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotizen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teDauer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teAnfang.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSuchtext.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAuswahlSuche.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem45, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage_Einstellungen.ResumeLayout(False)
        CType(Me.LayoutControlEinstellungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlEinstellungen.ResumeLayout(False)
        CType(Me.txtManagerPfad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMailSenden.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOutlookStarten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teGeschäftAnfang.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teGeschäftEnde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTerminFarbe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teHinweis1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teHinweis2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teHinweis3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTheme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem47, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsFunktionen.ResumeLayout(False)
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
