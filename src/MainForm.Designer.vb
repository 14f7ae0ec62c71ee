Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadGPXFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ALLGEMEINToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetOutputPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoginToolStripMenuItem0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoginToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoginToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.VERARBEITUNGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CleanupImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageSelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpoilersOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeineBilderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SpoilertexteFestlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaximaleBildgrösseFestlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeräteeigenschaftenAuslesenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BILDERToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GarminZielverzeichnisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GarminZielverzeichnis0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GarminZielverzeichnis1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GarminZielverzeichnis2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.BilderMitKoordinatenVersehenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageoffsetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoOffsetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Down1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Down2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Down3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Down4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Down5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.Up1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Up2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Up3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Up4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Up5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BilderAutomatischDrehenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuerformatNachHochformatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HochformatNachQuerformatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BilderMitAttributenErzeugenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EigenesBildverzeichnisFestlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CACHESToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CacheSelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CacheModeToolStripMenuItem0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CacheModeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CacheModeToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelayToolStripMenuItem0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelayToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelayToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelayToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelayToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.OPTIONENToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowErrorMessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FILEMANAGERToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GarminBildverzeichnisAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusgabeverzeichnisAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GPXInhaltAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TOOLSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GPXDateiAufGPSKopierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MysteryTrackerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeräteinformationAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnlineDokumentationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AufToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.DownloadImage = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.DownloadImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.ExtrasToolStripMenuItem, Me.AboutToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadGPXFileToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem1})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'LoadGPXFileToolStripMenuItem
        '
        resources.ApplyResources(Me.LoadGPXFileToolStripMenuItem, "LoadGPXFileToolStripMenuItem")
        Me.LoadGPXFileToolStripMenuItem.Name = "LoadGPXFileToolStripMenuItem"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ExitToolStripMenuItem1
        '
        resources.ApplyResources(Me.ExitToolStripMenuItem1, "ExitToolStripMenuItem1")
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ALLGEMEINToolStripMenuItem, Me.SetOutputPathToolStripMenuItem, Me.LoginToolStripMenuItem, Me.ToolStripSeparator1, Me.VERARBEITUNGToolStripMenuItem, Me.CleanupImagesToolStripMenuItem, Me.ImageSelectionToolStripMenuItem, Me.GeräteeigenschaftenAuslesenToolStripMenuItem, Me.ToolStripMenuItem2, Me.BILDERToolStripMenuItem, Me.GarminZielverzeichnisToolStripMenuItem, Me.BilderMitKoordinatenVersehenToolStripMenuItem, Me.ImageoffsetToolStripMenuItem, Me.BilderAutomatischDrehenToolStripMenuItem, Me.BilderMitAttributenErzeugenToolStripMenuItem, Me.EigenesBildverzeichnisFestlegenToolStripMenuItem, Me.ToolStripMenuItem3, Me.CACHESToolStripMenuItem, Me.CacheSelectionToolStripMenuItem, Me.DelayToolStripMenuItem, Me.ToolStripMenuItem7, Me.OPTIONENToolStripMenuItem, Me.ShowErrorMessagesToolStripMenuItem, Me.ToolStripMenuItem4, Me.OptionReset})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        resources.ApplyResources(Me.SettingsToolStripMenuItem, "SettingsToolStripMenuItem")
        '
        'ALLGEMEINToolStripMenuItem
        '
        Me.ALLGEMEINToolStripMenuItem.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.ALLGEMEINToolStripMenuItem, "ALLGEMEINToolStripMenuItem")
        Me.ALLGEMEINToolStripMenuItem.Name = "ALLGEMEINToolStripMenuItem"
        '
        'SetOutputPathToolStripMenuItem
        '
        resources.ApplyResources(Me.SetOutputPathToolStripMenuItem, "SetOutputPathToolStripMenuItem")
        Me.SetOutputPathToolStripMenuItem.Name = "SetOutputPathToolStripMenuItem"
        '
        'LoginToolStripMenuItem
        '
        Me.LoginToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoginToolStripMenuItem0, Me.LoginToolStripMenuItem1, Me.LoginToolStripMenuItem2})
        Me.LoginToolStripMenuItem.Image = My.Resources.Resources._72
        Me.LoginToolStripMenuItem.Name = "LoginToolStripMenuItem"
        resources.ApplyResources(Me.LoginToolStripMenuItem, "LoginToolStripMenuItem")
        '
        'LoginToolStripMenuItem0
        '
        Me.LoginToolStripMenuItem0.Name = "LoginToolStripMenuItem0"
        resources.ApplyResources(Me.LoginToolStripMenuItem0, "LoginToolStripMenuItem0")
        '
        'LoginToolStripMenuItem1
        '
        Me.LoginToolStripMenuItem1.Name = "LoginToolStripMenuItem1"
        resources.ApplyResources(Me.LoginToolStripMenuItem1, "LoginToolStripMenuItem1")
        '
        'LoginToolStripMenuItem2
        '
        Me.LoginToolStripMenuItem2.Name = "LoginToolStripMenuItem2"
        resources.ApplyResources(Me.LoginToolStripMenuItem2, "LoginToolStripMenuItem2")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'VERARBEITUNGToolStripMenuItem
        '
        Me.VERARBEITUNGToolStripMenuItem.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.VERARBEITUNGToolStripMenuItem, "VERARBEITUNGToolStripMenuItem")
        Me.VERARBEITUNGToolStripMenuItem.Name = "VERARBEITUNGToolStripMenuItem"
        '
        'CleanupImagesToolStripMenuItem
        '
        Me.CleanupImagesToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.CleanupImagesToolStripMenuItem.Name = "CleanupImagesToolStripMenuItem"
        resources.ApplyResources(Me.CleanupImagesToolStripMenuItem, "CleanupImagesToolStripMenuItem")
        '
        'ImageSelectionToolStripMenuItem
        '
        Me.ImageSelectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllImagesToolStripMenuItem, Me.SpoilersOnlyToolStripMenuItem, Me.KeineBilderToolStripMenuItem, Me.ToolStripMenuItem5, Me.SpoilertexteFestlegenToolStripMenuItem, Me.MaximaleBildgrösseFestlegenToolStripMenuItem})
        resources.ApplyResources(Me.ImageSelectionToolStripMenuItem, "ImageSelectionToolStripMenuItem")
        Me.ImageSelectionToolStripMenuItem.Name = "ImageSelectionToolStripMenuItem"
        '
        'AllImagesToolStripMenuItem
        '
        Me.AllImagesToolStripMenuItem.CheckOnClick = True
        Me.AllImagesToolStripMenuItem.Name = "AllImagesToolStripMenuItem"
        resources.ApplyResources(Me.AllImagesToolStripMenuItem, "AllImagesToolStripMenuItem")
        '
        'SpoilersOnlyToolStripMenuItem
        '
        Me.SpoilersOnlyToolStripMenuItem.CheckOnClick = True
        Me.SpoilersOnlyToolStripMenuItem.Name = "SpoilersOnlyToolStripMenuItem"
        resources.ApplyResources(Me.SpoilersOnlyToolStripMenuItem, "SpoilersOnlyToolStripMenuItem")
        '
        'KeineBilderToolStripMenuItem
        '
        Me.KeineBilderToolStripMenuItem.Name = "KeineBilderToolStripMenuItem"
        resources.ApplyResources(Me.KeineBilderToolStripMenuItem, "KeineBilderToolStripMenuItem")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'SpoilertexteFestlegenToolStripMenuItem
        '
        Me.SpoilertexteFestlegenToolStripMenuItem.Image = My.Resources.Resources._63
        Me.SpoilertexteFestlegenToolStripMenuItem.Name = "SpoilertexteFestlegenToolStripMenuItem"
        resources.ApplyResources(Me.SpoilertexteFestlegenToolStripMenuItem, "SpoilertexteFestlegenToolStripMenuItem")
        '
        'MaximaleBildgrösseFestlegenToolStripMenuItem
        '
        Me.MaximaleBildgrösseFestlegenToolStripMenuItem.Image = My.Resources.Resources._64
        Me.MaximaleBildgrösseFestlegenToolStripMenuItem.Name = "MaximaleBildgrösseFestlegenToolStripMenuItem"
        resources.ApplyResources(Me.MaximaleBildgrösseFestlegenToolStripMenuItem, "MaximaleBildgrösseFestlegenToolStripMenuItem")
        '
        'GeräteeigenschaftenAuslesenToolStripMenuItem
        '
        Me.GeräteeigenschaftenAuslesenToolStripMenuItem.Name = "GeräteeigenschaftenAuslesenToolStripMenuItem"
        resources.ApplyResources(Me.GeräteeigenschaftenAuslesenToolStripMenuItem, "GeräteeigenschaftenAuslesenToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'BILDERToolStripMenuItem
        '
        Me.BILDERToolStripMenuItem.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.BILDERToolStripMenuItem, "BILDERToolStripMenuItem")
        Me.BILDERToolStripMenuItem.Name = "BILDERToolStripMenuItem"
        '
        'GarminZielverzeichnisToolStripMenuItem
        '
        Me.GarminZielverzeichnisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GarminZielverzeichnis0, Me.GarminZielverzeichnis1, Me.GarminZielverzeichnis2, Me.ToolStripMenuItem8})
        Me.GarminZielverzeichnisToolStripMenuItem.Image = My.Resources.Resources._40
        Me.GarminZielverzeichnisToolStripMenuItem.Name = "GarminZielverzeichnisToolStripMenuItem"
        resources.ApplyResources(Me.GarminZielverzeichnisToolStripMenuItem, "GarminZielverzeichnisToolStripMenuItem")
        '
        'GarminZielverzeichnis0
        '
        Me.GarminZielverzeichnis0.Name = "GarminZielverzeichnis0"
        resources.ApplyResources(Me.GarminZielverzeichnis0, "GarminZielverzeichnis0")
        '
        'GarminZielverzeichnis1
        '
        Me.GarminZielverzeichnis1.Name = "GarminZielverzeichnis1"
        resources.ApplyResources(Me.GarminZielverzeichnis1, "GarminZielverzeichnis1")
        '
        'GarminZielverzeichnis2
        '
        Me.GarminZielverzeichnis2.Name = "GarminZielverzeichnis2"
        resources.ApplyResources(Me.GarminZielverzeichnis2, "GarminZielverzeichnis2")
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        resources.ApplyResources(Me.ToolStripMenuItem8, "ToolStripMenuItem8")
        '
        'BilderMitKoordinatenVersehenToolStripMenuItem
        '
        Me.BilderMitKoordinatenVersehenToolStripMenuItem.Name = "BilderMitKoordinatenVersehenToolStripMenuItem"
        resources.ApplyResources(Me.BilderMitKoordinatenVersehenToolStripMenuItem, "BilderMitKoordinatenVersehenToolStripMenuItem")
        '
        'ImageoffsetToolStripMenuItem
        '
        Me.ImageoffsetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoOffsetToolStripMenuItem, Me.Down1ToolStripMenuItem, Me.Down2ToolStripMenuItem, Me.Down3ToolStripMenuItem, Me.Down4ToolStripMenuItem, Me.Down5ToolStripMenuItem, Me.ToolStripMenuItem11, Me.Up1ToolStripMenuItem, Me.Up2ToolStripMenuItem, Me.Up3ToolStripMenuItem, Me.Up4ToolStripMenuItem, Me.Up5ToolStripMenuItem})
        Me.ImageoffsetToolStripMenuItem.Image = My.Resources.Resources._54
        Me.ImageoffsetToolStripMenuItem.Name = "ImageoffsetToolStripMenuItem"
        resources.ApplyResources(Me.ImageoffsetToolStripMenuItem, "ImageoffsetToolStripMenuItem")
        '
        'NoOffsetToolStripMenuItem
        '
        Me.NoOffsetToolStripMenuItem.Name = "NoOffsetToolStripMenuItem"
        resources.ApplyResources(Me.NoOffsetToolStripMenuItem, "NoOffsetToolStripMenuItem")
        '
        'Down1ToolStripMenuItem
        '
        Me.Down1ToolStripMenuItem.Name = "Down1ToolStripMenuItem"
        resources.ApplyResources(Me.Down1ToolStripMenuItem, "Down1ToolStripMenuItem")
        '
        'Down2ToolStripMenuItem
        '
        Me.Down2ToolStripMenuItem.Name = "Down2ToolStripMenuItem"
        resources.ApplyResources(Me.Down2ToolStripMenuItem, "Down2ToolStripMenuItem")
        '
        'Down3ToolStripMenuItem
        '
        Me.Down3ToolStripMenuItem.Name = "Down3ToolStripMenuItem"
        resources.ApplyResources(Me.Down3ToolStripMenuItem, "Down3ToolStripMenuItem")
        '
        'Down4ToolStripMenuItem
        '
        Me.Down4ToolStripMenuItem.Name = "Down4ToolStripMenuItem"
        resources.ApplyResources(Me.Down4ToolStripMenuItem, "Down4ToolStripMenuItem")
        '
        'Down5ToolStripMenuItem
        '
        Me.Down5ToolStripMenuItem.Name = "Down5ToolStripMenuItem"
        resources.ApplyResources(Me.Down5ToolStripMenuItem, "Down5ToolStripMenuItem")
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        resources.ApplyResources(Me.ToolStripMenuItem11, "ToolStripMenuItem11")
        '
        'Up1ToolStripMenuItem
        '
        Me.Up1ToolStripMenuItem.Name = "Up1ToolStripMenuItem"
        resources.ApplyResources(Me.Up1ToolStripMenuItem, "Up1ToolStripMenuItem")
        '
        'Up2ToolStripMenuItem
        '
        Me.Up2ToolStripMenuItem.Name = "Up2ToolStripMenuItem"
        resources.ApplyResources(Me.Up2ToolStripMenuItem, "Up2ToolStripMenuItem")
        '
        'Up3ToolStripMenuItem
        '
        Me.Up3ToolStripMenuItem.Name = "Up3ToolStripMenuItem"
        resources.ApplyResources(Me.Up3ToolStripMenuItem, "Up3ToolStripMenuItem")
        '
        'Up4ToolStripMenuItem
        '
        Me.Up4ToolStripMenuItem.Name = "Up4ToolStripMenuItem"
        resources.ApplyResources(Me.Up4ToolStripMenuItem, "Up4ToolStripMenuItem")
        '
        'Up5ToolStripMenuItem
        '
        Me.Up5ToolStripMenuItem.Name = "Up5ToolStripMenuItem"
        resources.ApplyResources(Me.Up5ToolStripMenuItem, "Up5ToolStripMenuItem")
        '
        'BilderAutomatischDrehenToolStripMenuItem
        '
        Me.BilderAutomatischDrehenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuerformatNachHochformatToolStripMenuItem, Me.HochformatNachQuerformatToolStripMenuItem})
        Me.BilderAutomatischDrehenToolStripMenuItem.Name = "BilderAutomatischDrehenToolStripMenuItem"
        resources.ApplyResources(Me.BilderAutomatischDrehenToolStripMenuItem, "BilderAutomatischDrehenToolStripMenuItem")
        '
        'QuerformatNachHochformatToolStripMenuItem
        '
        Me.QuerformatNachHochformatToolStripMenuItem.Name = "QuerformatNachHochformatToolStripMenuItem"
        resources.ApplyResources(Me.QuerformatNachHochformatToolStripMenuItem, "QuerformatNachHochformatToolStripMenuItem")
        '
        'HochformatNachQuerformatToolStripMenuItem
        '
        Me.HochformatNachQuerformatToolStripMenuItem.Name = "HochformatNachQuerformatToolStripMenuItem"
        resources.ApplyResources(Me.HochformatNachQuerformatToolStripMenuItem, "HochformatNachQuerformatToolStripMenuItem")
        '
        'BilderMitAttributenErzeugenToolStripMenuItem
        '
        Me.BilderMitAttributenErzeugenToolStripMenuItem.Name = "BilderMitAttributenErzeugenToolStripMenuItem"
        resources.ApplyResources(Me.BilderMitAttributenErzeugenToolStripMenuItem, "BilderMitAttributenErzeugenToolStripMenuItem")
        '
        'EigenesBildverzeichnisFestlegenToolStripMenuItem
        '
        Me.EigenesBildverzeichnisFestlegenToolStripMenuItem.Image = My.Resources.Resources._52
        Me.EigenesBildverzeichnisFestlegenToolStripMenuItem.Name = "EigenesBildverzeichnisFestlegenToolStripMenuItem"
        resources.ApplyResources(Me.EigenesBildverzeichnisFestlegenToolStripMenuItem, "EigenesBildverzeichnisFestlegenToolStripMenuItem")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'CACHESToolStripMenuItem
        '
        Me.CACHESToolStripMenuItem.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.CACHESToolStripMenuItem, "CACHESToolStripMenuItem")
        Me.CACHESToolStripMenuItem.Name = "CACHESToolStripMenuItem"
        '
        'CacheSelectionToolStripMenuItem
        '
        Me.CacheSelectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CacheModeToolStripMenuItem0, Me.CacheModeToolStripMenuItem1, Me.CacheModeToolStripMenuItem2})
        resources.ApplyResources(Me.CacheSelectionToolStripMenuItem, "CacheSelectionToolStripMenuItem")
        Me.CacheSelectionToolStripMenuItem.Name = "CacheSelectionToolStripMenuItem"
        '
        'CacheModeToolStripMenuItem0
        '
        Me.CacheModeToolStripMenuItem0.CheckOnClick = True
        Me.CacheModeToolStripMenuItem0.Name = "CacheModeToolStripMenuItem0"
        resources.ApplyResources(Me.CacheModeToolStripMenuItem0, "CacheModeToolStripMenuItem0")
        '
        'CacheModeToolStripMenuItem1
        '
        Me.CacheModeToolStripMenuItem1.CheckOnClick = True
        Me.CacheModeToolStripMenuItem1.Name = "CacheModeToolStripMenuItem1"
        resources.ApplyResources(Me.CacheModeToolStripMenuItem1, "CacheModeToolStripMenuItem1")
        '
        'CacheModeToolStripMenuItem2
        '
        Me.CacheModeToolStripMenuItem2.CheckOnClick = True
        Me.CacheModeToolStripMenuItem2.Name = "CacheModeToolStripMenuItem2"
        resources.ApplyResources(Me.CacheModeToolStripMenuItem2, "CacheModeToolStripMenuItem2")
        '
        'DelayToolStripMenuItem
        '
        Me.DelayToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DelayToolStripMenuItem0, Me.DelayToolStripMenuItem1, Me.DelayToolStripMenuItem2, Me.DelayToolStripMenuItem3, Me.DelayToolStripMenuItem4})
        resources.ApplyResources(Me.DelayToolStripMenuItem, "DelayToolStripMenuItem")
        Me.DelayToolStripMenuItem.Name = "DelayToolStripMenuItem"
        '
        'DelayToolStripMenuItem0
        '
        Me.DelayToolStripMenuItem0.CheckOnClick = True
        Me.DelayToolStripMenuItem0.Name = "DelayToolStripMenuItem0"
        resources.ApplyResources(Me.DelayToolStripMenuItem0, "DelayToolStripMenuItem0")
        '
        'DelayToolStripMenuItem1
        '
        Me.DelayToolStripMenuItem1.CheckOnClick = True
        Me.DelayToolStripMenuItem1.Name = "DelayToolStripMenuItem1"
        resources.ApplyResources(Me.DelayToolStripMenuItem1, "DelayToolStripMenuItem1")
        '
        'DelayToolStripMenuItem2
        '
        Me.DelayToolStripMenuItem2.CheckOnClick = True
        Me.DelayToolStripMenuItem2.Name = "DelayToolStripMenuItem2"
        resources.ApplyResources(Me.DelayToolStripMenuItem2, "DelayToolStripMenuItem2")
        '
        'DelayToolStripMenuItem3
        '
        Me.DelayToolStripMenuItem3.CheckOnClick = True
        Me.DelayToolStripMenuItem3.Name = "DelayToolStripMenuItem3"
        resources.ApplyResources(Me.DelayToolStripMenuItem3, "DelayToolStripMenuItem3")
        '
        'DelayToolStripMenuItem4
        '
        Me.DelayToolStripMenuItem4.CheckOnClick = True
        Me.DelayToolStripMenuItem4.Name = "DelayToolStripMenuItem4"
        resources.ApplyResources(Me.DelayToolStripMenuItem4, "DelayToolStripMenuItem4")
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        '
        'OPTIONENToolStripMenuItem
        '
        Me.OPTIONENToolStripMenuItem.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.OPTIONENToolStripMenuItem, "OPTIONENToolStripMenuItem")
        Me.OPTIONENToolStripMenuItem.Name = "OPTIONENToolStripMenuItem"
        '
        'ShowErrorMessagesToolStripMenuItem
        '
        Me.ShowErrorMessagesToolStripMenuItem.CheckOnClick = True
        Me.ShowErrorMessagesToolStripMenuItem.Name = "ShowErrorMessagesToolStripMenuItem"
        resources.ApplyResources(Me.ShowErrorMessagesToolStripMenuItem, "ShowErrorMessagesToolStripMenuItem")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'OptionReset
        '
        Me.OptionReset.Image = My.Resources.Resources._33
        Me.OptionReset.Name = "OptionReset"
        resources.ApplyResources(Me.OptionReset, "OptionReset")
        '
        'ExtrasToolStripMenuItem
        '
        Me.ExtrasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FILEMANAGERToolStripMenuItem, Me.GarminBildverzeichnisAnzeigenToolStripMenuItem, Me.AusgabeverzeichnisAnzeigenToolStripMenuItem, Me.GPXInhaltAnzeigenToolStripMenuItem, Me.ToolStripMenuItem6, Me.TOOLSToolStripMenuItem, Me.GPXDateiAufGPSKopierenToolStripMenuItem, Me.MysteryTrackerToolStripMenuItem, Me.GeräteinformationAnzeigenToolStripMenuItem})
        Me.ExtrasToolStripMenuItem.Name = "ExtrasToolStripMenuItem"
        resources.ApplyResources(Me.ExtrasToolStripMenuItem, "ExtrasToolStripMenuItem")
        '
        'FILEMANAGERToolStripMenuItem
        '
        Me.FILEMANAGERToolStripMenuItem.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.FILEMANAGERToolStripMenuItem, "FILEMANAGERToolStripMenuItem")
        Me.FILEMANAGERToolStripMenuItem.Name = "FILEMANAGERToolStripMenuItem"
        '
        'GarminBildverzeichnisAnzeigenToolStripMenuItem
        '
        Me.GarminBildverzeichnisAnzeigenToolStripMenuItem.Image = My.Resources.Resources._40
        Me.GarminBildverzeichnisAnzeigenToolStripMenuItem.Name = "GarminBildverzeichnisAnzeigenToolStripMenuItem"
        resources.ApplyResources(Me.GarminBildverzeichnisAnzeigenToolStripMenuItem, "GarminBildverzeichnisAnzeigenToolStripMenuItem")
        '
        'AusgabeverzeichnisAnzeigenToolStripMenuItem
        '
        Me.AusgabeverzeichnisAnzeigenToolStripMenuItem.Image = My.Resources.Resources._52
        Me.AusgabeverzeichnisAnzeigenToolStripMenuItem.Name = "AusgabeverzeichnisAnzeigenToolStripMenuItem"
        resources.ApplyResources(Me.AusgabeverzeichnisAnzeigenToolStripMenuItem, "AusgabeverzeichnisAnzeigenToolStripMenuItem")
        '
        'GPXInhaltAnzeigenToolStripMenuItem
        '
        Me.GPXInhaltAnzeigenToolStripMenuItem.Image = My.Resources.Resources._84
        Me.GPXInhaltAnzeigenToolStripMenuItem.Name = "GPXInhaltAnzeigenToolStripMenuItem"
        resources.ApplyResources(Me.GPXInhaltAnzeigenToolStripMenuItem, "GPXInhaltAnzeigenToolStripMenuItem")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'TOOLSToolStripMenuItem
        '
        Me.TOOLSToolStripMenuItem.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.TOOLSToolStripMenuItem, "TOOLSToolStripMenuItem")
        Me.TOOLSToolStripMenuItem.Name = "TOOLSToolStripMenuItem"
        '
        'GPXDateiAufGPSKopierenToolStripMenuItem
        '
        Me.GPXDateiAufGPSKopierenToolStripMenuItem.Image = My.Resources.Resources._57
        Me.GPXDateiAufGPSKopierenToolStripMenuItem.Name = "GPXDateiAufGPSKopierenToolStripMenuItem"
        resources.ApplyResources(Me.GPXDateiAufGPSKopierenToolStripMenuItem, "GPXDateiAufGPSKopierenToolStripMenuItem")
        '
        'MysteryTrackerToolStripMenuItem
        '
        Me.MysteryTrackerToolStripMenuItem.Image = My.Resources.Resources.Red_BG
        Me.MysteryTrackerToolStripMenuItem.Name = "MysteryTrackerToolStripMenuItem"
        resources.ApplyResources(Me.MysteryTrackerToolStripMenuItem, "MysteryTrackerToolStripMenuItem")
        '
        'GeräteinformationAnzeigenToolStripMenuItem
        '
        Me.GeräteinformationAnzeigenToolStripMenuItem.Image = My.Resources.Resources._40
        Me.GeräteinformationAnzeigenToolStripMenuItem.Name = "GeräteinformationAnzeigenToolStripMenuItem"
        resources.ApplyResources(Me.GeräteinformationAnzeigenToolStripMenuItem, "GeräteinformationAnzeigenToolStripMenuItem")
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlineDokumentationToolStripMenuItem, Me.AufToolStripMenuItem, Me.VersionToolStripMenuItem})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'OnlineDokumentationToolStripMenuItem
        '
        Me.OnlineDokumentationToolStripMenuItem.Image = My.Resources.Resources._4
        Me.OnlineDokumentationToolStripMenuItem.Name = "OnlineDokumentationToolStripMenuItem"
        resources.ApplyResources(Me.OnlineDokumentationToolStripMenuItem, "OnlineDokumentationToolStripMenuItem")
        '
        'AufToolStripMenuItem
        '
        Me.AufToolStripMenuItem.Name = "AufToolStripMenuItem"
        resources.ApplyResources(Me.AufToolStripMenuItem, "AufToolStripMenuItem")
        '
        'VersionToolStripMenuItem
        '
        Me.VersionToolStripMenuItem.Image = My.Resources.Resources._91
        Me.VersionToolStripMenuItem.Name = "VersionToolStripMenuItem"
        resources.ApplyResources(Me.VersionToolStripMenuItem, "VersionToolStripMenuItem")
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.AllowDrop = True
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripProgressBar1, Me.ToolStripStatusLabel4})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        Me.ToolStripStatusLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        '
        'ToolStripStatusLabel2
        '
        resources.ApplyResources(Me.ToolStripStatusLabel2, "ToolStripStatusLabel2")
        Me.ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        '
        'ToolStripStatusLabel3
        '
        resources.ApplyResources(Me.ToolStripStatusLabel3, "ToolStripStatusLabel3")
        Me.ToolStripStatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        resources.ApplyResources(Me.ToolStripProgressBar1, "ToolStripProgressBar1")
        Me.ToolStripProgressBar1.Step = 1
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        resources.ApplyResources(Me.ToolStripStatusLabel4, "ToolStripStatusLabel4")
        Me.ToolStripStatusLabel4.Spring = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'DownloadImage
        '
        resources.ApplyResources(Me.DownloadImage, "DownloadImage")
        Me.DownloadImage.Name = "DownloadImage"
        Me.DownloadImage.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.compass
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AcceptButton = Me.Button1
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DownloadImage)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.DownloadImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
