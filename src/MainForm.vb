' Declares the state of the application's main Windows Forms window: settings fields for output
' paths, download, image and cache options, plus two worker Thread objects and a shared device
' object created with the form. The designer-declared menu, label, button, picture and
' status-strip controls are WithEvents fields, so handlers can attach to them through Handles
' clauses. Construction runs the field initializers first and then InitializeComponent, which
' builds the controls. A kernel32 import exposes SetProcessWorkingSetSize to the class.
Imports System.Collections
Imports System.Threading
Imports System.Drawing.Imaging

Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.Win32
Imports System.Security.Cryptography

Imports mshtml

Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

Imports System.Web
Imports Newtonsoft.Json
Imports System.Windows.Forms.VisualStyles.VisualStyleElement


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private outputPath As String        ' Speicherverzeichnis für die Spoilerbilder
    Private cleanupImg As Integer       ' Auto-Cleanup für Bilder
    Private loginwww As Integer         ' Login gegenüber Dritten
    Private gpxFile As String           ' Aktuelle GPX-Datei
    Private zipfile As String           ' Aktuelle ZIP Datei
    Private getAllFiles As Integer      ' Komplette Datei ziehen?
    Private cancelFlag As Boolean       ' Prozess abbrechen
    Private selMode As Integer          ' Cache-Modus
    Private dnlDelay As Integer
    Private offsetMode As Integer
    Private garminDir As Integer
    Private ownDir As String
    Private addCoordinates As Integer
    Private rotateImage As Integer
    Private createAttributes As Integer
    Private mysteryTrackerPath As String
    Private mysteryTrackerFile As String
    ''' <summary>
    ''' Both lists start as Nothing because no New appears here, so any access before assignment
    ''' throws NullReferenceException.
    ''' </summary>
    Private spoilerText As ArrayList
    Private spoilerExclude As ArrayList
    Private useCookie As String
    Private startOption As Integer = 0
    ''' <summary>
    ''' The Thread is only constructed here, not started. A Thread instance can be started once, so
    ''' running the work again needs a fresh instance.
    ''' </summary>
    Private thread As New Thread(AddressOf ProcessGPX)

    Private Const minMB As Integer = 10

    ''' <summary>
    ''' As a Const, this value is fixed at compile time and any branches on it are resolved then, so
    ''' changing it needs a rebuild.
    ''' </summary>
    Private Const debugLog As Boolean = True

    Private deviceAnalyze As Integer = 0 ' 0=nicht analyisert, 1=wird an deviceAnalyzerThread übergeben, 2= in Arbeit
    ''' <summary>
    ''' One deviceClass instance is created per form when the fields initialize, before the
    ''' constructor body runs.
    ''' </summary>
    Private device As New deviceClass
    ''' <summary>
    ''' Like the other thread, this one is created unstarted when the form is built.
    ''' </summary>
    Private deviceAnalyzerThread As New Thread(AddressOf DeviceAnalyzer)

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind with Handles clauses, and assigning a new control to the field
    ''' rewires those handlers automatically.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetOutputPathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CleanupImagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DownloadImage As System.Windows.Forms.PictureBox
    Friend WithEvents ImageSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllImagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpoilersOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CacheSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The numbered suffixes give three cache-mode items, numbered 0 to 2.
    ''' </summary>
    Friend WithEvents CacheModeToolStripMenuItem0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CacheModeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CacheModeToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadGPXFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Five delay items follow, numbered 0 to 4.
    ''' </summary>
    Friend WithEvents DelayToolStripMenuItem0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelayToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelayToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelayToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelayToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowErrorMessagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageoffsetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The offset menu has eleven items: no offset, five Down steps and five Up steps.
    ''' </summary>
    Friend WithEvents NoOffsetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Down1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Down2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Down3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Down4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Down5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Up1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Up2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Up3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Up4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Up5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' Both sizes are passed as 32-bit Integers. The Win32 function returns nonzero on success and
    ''' zero on failure, and the Windows convention of passing -1 for both sizes asks the system to
    ''' trim the working set.
    ''' </summary>
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal process As IntPtr, ByVal minimumWorkingSetSize As Integer, ByVal maximumWorkingSetSize As Integer) As Integer

    ''' <summary>
    ''' Field initializers, including both Thread objects and the device object, run before this
    ''' body, so they exist before InitializeComponent creates the controls. The controls stay
    ''' Nothing until InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
