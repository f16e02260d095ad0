' Declares the controls and private state of the application's main window form. The controls are
' menus, a tool strip, a status bar, a split layout, a notification list and settings inputs, all
' held as Friend WithEvents fields. The private state covers a refresh timer and counter, the
' sorted list column, a certificate password, trial and expiry flags and window geometry. Nothing
' is initialized here, so every control field stays Nothing until assigned, and Handles clauses
' bound to a field attach only once it holds an instance.
Imports System.DirectoryServices.AccountManagement
Imports System.Windows.Forms
Imports System.DirectoryServices
Imports System.Drawing.Imaging
Imports System.Threading
Imports System.ComponentModel
Imports System.IO.Compression
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Imports Google.Apis.Auth.OAuth2

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because these are WithEvents, assigning a new control to a field detaches Handles-based
    ''' handlers from the old instance and attaches them to the new one, so replacing a control at
    ''' run time keeps its event wiring.
    ''' </summary>
    Friend WithEvents ToolStripContainer As System.Windows.Forms.ToolStripContainer
    Friend WithEvents tStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ListViewLargeImageList As System.Windows.Forms.ImageList
    Friend WithEvents ListViewSmallImageList As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so Elapsed code that touches any control here must marshal to the UI thread, for
    ''' example through Invoke.
    ''' </summary>
    Private _refreshTimer As System.Timers.Timer
    ''' <summary>
    ''' A Short tops out at 32767; with VB's default overflow checking, adding 1 to 32767 throws
    ''' OverflowException instead of wrapping.
    ''' </summary>
    Private _refreshStatusCnt As Short
    Private _client64BitPatchPath As String
    Friend WithEvents lnkWhatsNewServer As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlMobileAppNotification As System.Windows.Forms.Panel
    Friend WithEvents CustomLine10 As QuadaLio.CustomLine
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lstMobileAppNotification As System.Windows.Forms.ListView
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents pnlDepartmentSearch As System.Windows.Forms.Panel
    Friend WithEvents pnlNameSearch As System.Windows.Forms.Panel
    Friend WithEvents lnkSyncAD As System.Windows.Forms.LinkLabel
    Friend WithEvents cboTwoWayAuthentication As System.Windows.Forms.ComboBox
    Friend WithEvents chkTwoWayAuthentication As System.Windows.Forms.CheckBox
    Friend WithEvents DeviceHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtFileSizeLimit As System.Windows.Forms.TextBox
    Friend WithEvents chkLimitFileSize As System.Windows.Forms.CheckBox
    Friend WithEvents ReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChatLogReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkTimeReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnArchive As System.Windows.Forms.Label
    Friend WithEvents chkNewDeviceNotification As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Starts as Nothing, so sorting code has to treat Nothing as the case where no column has been
    ''' sorted yet.
    ''' </summary>
    Private m_SortingColumn As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Width, height and location are stored as text, so using them as sizes needs parsing, e.g.
    ''' "800" becomes 800 through Integer.Parse, which throws on non-numeric text.
    ''' </summary>
    Public MAIN_WIDTH As String
    Public MAIN_HEIGHT As String
    Public MAIN_LOCATIONX As String
    Public MAIN_LOCATIONY As String
    Private _customCertificatePassword As String
    Private _isTrial As Boolean
    Private _isExpired As Boolean
    ''' <summary>
    ''' Until assigned this holds FormWindowState.Normal, the enum's zero value.
    ''' </summary>
    Private _lastWindowState As System.Windows.Forms.FormWindowState
End Class
