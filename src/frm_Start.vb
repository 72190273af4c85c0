' Declares a Windows Forms form class whose fields hold menu items, a button, file and folder
' dialogs, a timer and a background worker, all declared WithEvents so Handles clauses in the
' class can bind to their events. Private Boolean fields keep enabled flags next to the menu
' items. The constructor calls InitializeComponent, and the controls are only usable once that
' call has run.
Imports System.Security.Cryptography
Imports System.Drawing.Printing

Imports ElteLix.My.Resources
Imports GemBox.Spreadsheet
Imports System.Threading
Imports System.Data.SqlClient
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form

#Region " General declarations "

    ''' <summary>
    ''' Fifteen flags with indices 0 through 14, since a VB array bound gives the highest index, not
    ''' the count.
    ''' </summary>
    Private tsmiEnabeledMenu(14) As Boolean
    ''' <summary>
    ''' Like the array entries, each of these starts as False, the default for a Boolean field,
    ''' until code assigns it.
    ''' </summary>
    Private tsmiEnabeledSubMenuDelFiles As Boolean
    Private tsmiEnabeledSubMenuRace As Boolean
    Private tsmiEnabeledSubMenuEqu As Boolean
    Private tsmiEnabeledSubMenuBackup As Boolean
    Private tsmiEnabeledSubMenuRestore As Boolean
    Private tsmiEnabeledSubMenuGP As Boolean
    ''' <summary>
    ''' Holds the carriage return plus line feed pair, so text joined with CR breaks lines in the
    ''' Windows style.
    ''' </summary>
    Private Const CR As String = vbCrLf

#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class bind to these objects' events with Handles clauses;
    ''' assigning a new object to one of these fields detaches those handlers from the old object
    ''' and attaches them to the new one.
    ''' </summary>
    Friend WithEvents tsmi3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllPrintoutsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewDocumentationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_UserDocWord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NETFrameworkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewDocumentationPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_UserDocPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_InstalPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_FrameworkPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewPresentationPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutSyveVelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Its DoWork handler runs on a thread-pool thread and must not touch the controls directly,
    ''' while ProgressChanged and RunWorkerCompleted are raised back on the thread that started it.
    ''' </summary>
    Friend WithEvents bgw_DownloadNewestVersion As System.ComponentModel.BackgroundWorker
    Friend WithEvents ofd_ImportComp As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fbd_ExportComp As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler may change controls
    ''' without marshalling.
    ''' </summary>
    Friend WithEvents tmr_COCBlink As System.Windows.Forms.Timer
    Friend WithEvents FileMaintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_DeleteComps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_DeleteRaceLists As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_Licence As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_README As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfigureLogos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultLogosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_LogosThisCompOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ExitSyveVel As System.Windows.Forms.Button
    Friend WithEvents tsmi_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_Test As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_M14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M0_ConfigureEquipmentLayout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutInt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutIntInd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutIntPair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutIntTeam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutDom As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Until InitializeComponent runs, every WithEvents field above is still Nothing, so any code
    ''' that touches the controls must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
