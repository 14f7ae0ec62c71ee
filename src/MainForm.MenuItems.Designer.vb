Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents OnlineDokumentationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents SpoilertexteFestlegenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ExtrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GarminBildverzeichnisAnzeigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaximaleBildgrösseFestlegenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AusgabeverzeichnisAnzeigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AufToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GarminZielverzeichnisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GarminZielverzeichnis0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GarminZielverzeichnis1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GPXDateiAufGPSKopierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GarminZielverzeichnis2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LoginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoginToolStripMenuItem0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoginToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoginToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MysteryTrackerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BilderMitKoordinatenVersehenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BilderMitAttributenErzeugenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BilderAutomatischDrehenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuerformatNachHochformatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HochformatNachQuerformatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeineBilderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EigenesBildverzeichnisFestlegenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ALLGEMEINToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VERARBEITUNGToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BILDERToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CACHESToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPTIONENToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeräteeigenschaftenAuslesenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FILEMANAGERToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TOOLSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeräteinformationAnzeigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GPXInhaltAnzeigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
