' Declares the main window's controls and per-window state for a partial form class whose layout
' and event code are kept elsewhere in the class. Dispose releases the designer component
' container before the base form, and the constructor only builds the controls. The fields set
' initial values for dark mode, window dragging, settings-panel sizing, download and upload
' history buffers, a first-tick flag and a screenshot tick counter.
Imports System.Diagnostics
Imports System.Drawing
Imports System.Net.NetworkInformation
Imports System.Threading
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if releasing the component container throws,
        ' so the form's own handle is still freed.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone and only the base cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance moves
    ''' any handlers to it automatically.
    ''' </summary>
    Friend WithEvents chkShowGridlines As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkShowProgressbar As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents butShow As System.Windows.Forms.Button
    Friend WithEvents mnuShow1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuShow1DL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShow1UL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timMain As System.Windows.Forms.Timer
    Friend WithEvents pnlPingText As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblPingAVG As System.Windows.Forms.Label
    Friend WithEvents lblPingCurrent As System.Windows.Forms.Label
    ''' <summary>
    ''' The ping, CPU and RAM bars share the IMonProgressBar type, so code written for one bar works
    ''' on all three.
    ''' </summary>
    Friend WithEvents progressPing As IMonProgressBar
    Friend WithEvents mnuShowPing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtPingAddress As System.Windows.Forms.TextBox
    Friend WithEvents pnlLoading As System.Windows.Forms.Panel
    Friend WithEvents lblLoading As System.Windows.Forms.Label
    Friend WithEvents pnlHistory As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents butHistoryClear As System.Windows.Forms.Button
    Friend WithEvents mnuTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuTrayShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrayResetWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrayExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTrayClearHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents chkHideWindow As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents progressCPU As IMonProgressBar
    Friend WithEvents progressRAM As IMonProgressBar
    Friend WithEvents pnlRAMText As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblRAMAVG As System.Windows.Forms.Label
    Friend WithEvents lblRAMCurrent As System.Windows.Forms.Label
    Friend WithEvents pnlCPUText As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCPUAVG As System.Windows.Forms.Label
    Friend WithEvents lblCPUCurrent As System.Windows.Forms.Label
    Friend WithEvents mnuShowCPU1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowRAM1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label20 As Label
    Friend WithEvents tblSettingsScreenshot As TableLayoutPanel
    Friend WithEvents numScreenshotTickCount As NumericUpDown
    Friend WithEvents txtScreenshotFilename As TextBox
    Friend WithEvents chkScreenshot As CheckBox
    Friend WithEvents SaveFileDialog1 As SaveFileDialog

    Dim bolFormLoaded As Boolean = False
    Dim bolDarkMode As Boolean = False
    ''' <summary>
    ''' Public, so code outside this class can read or set the drag flag and its starting mouse
    ''' point.
    ''' </summary>
    Public MoveForm As Boolean
    Public MoveForm_MousePosition As Point
    Dim strScaleText As String = ""
    Dim decHistoryFontSizeDivider As Decimal = 1.3D
    ''' <summary>
    ''' The 480-pixel base height is multiplied by GetDPI() when the form is created, so a factor of
    ''' 1.25 gives 600; CInt rounds to the nearest integer.
    ''' </summary>
    Dim intSettingsHeight As Integer = CInt(480 * GetDPI())
    Dim intSettingsRow As Integer = 6
    Dim intHistory As Integer = 4
    Dim intDLHistoryCurrent As Integer = 0
    ''' <summary>
    ''' New Decimal(intHistory) {} sets the upper bound, so with intHistory = 4 the array has five
    ''' slots, indices 0 to 4. intHistory must be declared above, since field initializers run in
    ''' order, and changing it later does not resize either array.
    ''' </summary>
    Dim decDLHistory() As Decimal = New Decimal(intHistory) {}
    Dim intULHistoryCurrent As Integer = 0
    Dim decULHistory() As Decimal = New Decimal(intHistory) {}
    Dim bolFirstTick As Boolean = True

    ''' <summary>
    ''' Starts at 0 for each new form instance.
    ''' </summary>
    Dim screenshotTickCount As Integer = 0

    ''' <summary>
    ''' The controls declared above stay Nothing until InitializeComponent assigns them, so no form
    ''' code should touch them before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
