Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Threading
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Imports System.Resources
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Security
Imports System.IO.Ports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SiteDateTimePicker As DateTimePicker
    Friend WithEvents HealthStatusLabel As Label
    Friend WithEvents HealthStatusText As TextBox
    ''' <summary>
    ''' A PictureBox only animates a GIF while the control is visible and its Image is set. A
    ''' non-animated image here will not move on its own.
    ''' </summary>
    Friend WithEvents HealthSpinner As PictureBox
    Friend WithEvents HealthStatusLabel2 As Label
    Friend WithEvents HighlightLabel As Label
    Friend WithEvents SiteCountryList As ComboBox
    Friend WithEvents InstallerGroupBox As GroupBox
    Friend WithEvents SiteGroupBox As GroupBox
    Friend WithEvents SaveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents HistoryReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents DetectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents NetworkOrganiseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CheckMissingNodesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ReorganiseNetworkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents PrintHistoryButton As Button
    Friend WithEvents PrintEventsButton As Button
    Friend WithEvents HomePageDisplayBox As PictureBox
    Friend WithEvents HomeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HealthLocateButton As Button
    Friend WithEvents HealthStatusText1 As TextBox
    Friend WithEvents HealthStatusText2 As TextBox
    Friend WithEvents HealthStatusText3 As TextBox
    Friend WithEvents HealthStatusText4 As TextBox
    Friend WithEvents HealthStatusText5 As TextBox
    Friend WithEvents HealthStatusText6 As TextBox
    Friend WithEvents HealthStatusText7 As TextBox
    Friend WithEvents HealthStatusText8 As TextBox
    Friend WithEvents Transparentbox1 As PictureBox
    Friend WithEvents TESTTEXT As TextBox

#Region " Variables "

    ''' <summary>
    ''' This is not declared WithEvents, so Handles clauses cannot bind to it and its events must be
    ''' attached with AddHandler. DoWork runs on a thread-pool thread and must not touch controls.
    ''' ProgressChanged and RunWorkerCompleted come back on the UI thread when the worker is started
    ''' from it.
    ''' </summary>
    Private CheckSoftwareUpdateProcessWork As System.ComponentModel.BackgroundWorker 'Declare a new background worker for the software update process check

    'Public Bitmap files

    ''' <summary>
    ''' iTextSharp.text is imported and defines its own Image, Font and Rectangle. Those names can
    ''' resolve to the PDF types instead of the drawing types, so drawing types in this class are
    ''' best written in full, as here.
    ''' </summary>
    Private img As System.Drawing.Bitmap                     'Image holder
    ''' <summary>
    ''' A Bitmap wraps an unmanaged GDI+ image. Dispose the old one before replacing any of these
    ''' four fields, or memory grows with every redraw.
    ''' </summary>
    Private imgClone As System.Drawing.Bitmap                'Used to hold original image data in order to redraw larger fonts etc
    Private img2 As System.Drawing.Bitmap                    'Image holder
    Private imgClone2 As System.Drawing.Bitmap               'Used to hold original image data in order to redraw larger fonts etc

    Private widthInterval As Integer

    'Controls
    Private pct As MyPictureBox

    Private ToolTipBox As MyToolTipBox

    'Array to hold Z-Wave 'NodeTest' and 'Alarm' information e.g. for Monitor

    'Keep a count of how many times a node has responded

    'Network Health flags

    Private Transparentbox2 As PictureBox
    Private Transparentbox3 As PictureBox
    Private Transparentbox4 As PictureBox

    ''' <summary>
    ''' ULong is an unsigned 64-bit value, so setting bit 63 does not make it negative. For example,
    ''' 1UL &lt;&lt; 63 is 9223372036854775808. Any one-bit-per-position use of these maps is
    ''' limited to 64 positions.
    ''' </summary>
    Public Mesh_Map As ULong
    Public Confirmation_Map As ULong
    Public Missing_Map As ULong
    Public Remote_Map As ULong

    'Position holding variables - for labels & Name etc

    'Position holding variables for main scroll bar

    'declare toolTip to each node button

    'Scroll bar control variables
    Private vscrollBar1Saved As Integer

    'New scroll bar for local menu items
    Private vscrollBar2Saved As Integer

    'New scroll bar for health view
    Private HealthvscrollBarSaved As Integer

    Public NetSite As SiteDetails
    Private NewNetSite As SiteDetails

    Public Installer As InstallerDetails
    Private NewInstaller As InstallerDetails

    Public ThisNetwork As Networks

#End Region

End Class
