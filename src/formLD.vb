' Declares the form's controls, the program's entry point, and the Win32 calls and constants for
' handing a mouse press to Windows as if it landed on the window frame. Each control is a
' WithEvents field, so handlers in other parts of the partial class attach through Handles
' clauses. Main runs the message loop on a new instance of this form. The hit-test constants
' mirror the standard Win32 values, and the e-prefixed aliases carry those same values under
' region names.
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Drawing.Printing

Partial Public Class formLD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields moves its Handles-bound
    ''' handlers from the old control to the new one. A field left as Nothing raises no events.
    ''' </summary>
    Friend WithEvents ln4 As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents cmbLanguages As System.Windows.Forms.ComboBox
    Friend WithEvents lstSort As System.Windows.Forms.ListBox
    Friend WithEvents txtWake As System.Windows.Forms.TextBox
    Friend WithEvents txtREM8 As System.Windows.Forms.TextBox
    Friend WithEvents txtREM7 As System.Windows.Forms.TextBox
    Friend WithEvents txtREM6 As System.Windows.Forms.TextBox
    Friend WithEvents txtREM5 As System.Windows.Forms.TextBox
    Friend WithEvents txtREM4 As System.Windows.Forms.TextBox
    Friend WithEvents txtREM3 As System.Windows.Forms.TextBox
    Friend WithEvents imgSearch As System.Windows.Forms.PictureBox
    Friend WithEvents lblMeditation As System.Windows.Forms.Label
    Friend WithEvents lblIncubation As System.Windows.Forms.Label
    Friend WithEvents lblChecks As System.Windows.Forms.Label
    Friend WithEvents lblCycles As System.Windows.Forms.Label
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents lnBL3 As System.Windows.Forms.Label
    Friend WithEvents imgExitGraph As System.Windows.Forms.PictureBox
    Friend WithEvents imgExit As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Agent and Graph are ActiveX controls hosted through interop wrappers, which is one reason
    ''' Main needs the STAThread attribute.
    ''' </summary>
    Friend WithEvents Agent As AxAgentObjects.AxAgent
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents imgLst As System.Windows.Forms.ImageList
    Friend WithEvents imgMax As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers can touch controls
    ''' directly, but the form is unresponsive while a handler runs.
    ''' </summary>
    Friend WithEvents tmrLD As System.Windows.Forms.Timer
    Friend WithEvents Graph As AxMSChart20Lib.AxMSChart
    Friend WithEvents imgDelete As System.Windows.Forms.PictureBox
    Friend WithEvents imgMin As System.Windows.Forms.PictureBox
    Friend WithEvents lblSettings As System.Windows.Forms.Label
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents cmbGraph As System.Windows.Forms.ComboBox
    Friend WithEvents tmrLoad As System.Windows.Forms.Timer
    Friend WithEvents imgLogo As System.Windows.Forms.PictureBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents frmDreams As System.Windows.Forms.GroupBox
    Friend WithEvents imgNew As System.Windows.Forms.PictureBox
    Friend WithEvents lblNew As System.Windows.Forms.Label
    Friend WithEvents lblLucid As System.Windows.Forms.Label
    Friend WithEvents imgLucid As System.Windows.Forms.PictureBox
    Friend WithEvents imgSave As System.Windows.Forms.PictureBox
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblLocations As System.Windows.Forms.Label
    Friend WithEvents lblDreams As System.Windows.Forms.Label
    Friend WithEvents imgDreams As System.Windows.Forms.PictureBox
    Friend WithEvents imgCharacters As System.Windows.Forms.PictureBox
    Friend WithEvents lblCharacters As System.Windows.Forms.Label
    Friend WithEvents imgThemes As System.Windows.Forms.PictureBox
    Friend WithEvents lblThemes As System.Windows.Forms.Label
    Friend WithEvents imgLocations As System.Windows.Forms.PictureBox
    Friend WithEvents imgAnchors As System.Windows.Forms.PictureBox
    Friend WithEvents lblAnchors As System.Windows.Forms.Label
    Friend WithEvents imgObjects As System.Windows.Forms.PictureBox
    Friend WithEvents lblObjects As System.Windows.Forms.Label

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Windows Forms and the hosted ActiveX controls need a single-threaded apartment.
    ''' Application.Run blocks until this form closes, and the program then ends.
    ''' </summary>
    <System.STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New formLD())
    End Sub


#End Region


    ''' <summary>
    ''' ReleaseCapture drops the mouse capture that a control takes on button-down. Without it, a
    ''' following WM_NCLBUTTONDOWN would not start the system move or size loop.
    ''' </summary>
    Private Declare Function ReleaseCapture Lib "user32" () As Integer
    ''' <summary>
    ''' wParam carries the hit-test code, and lParam is passed by reference as an Integer.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer

    ''' <summary>
    ''' nResize below copies this value, so the two change together.
    ''' </summary>
    Private Const mBORDER_SIZE As Short = 5
    Private Const mBORDER_RESIZE As Boolean = True
    Private Const mCLIENT_DRAG As Boolean = True
    ''' <summary>
    ''' Windows reads this non-client left-button-down message's wParam as a hit-test code and
    ''' starts the matching move or resize. The S suffix types the literal as Short.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Short = &HA1S
    ''' <summary>
    ''' These values must equal the Win32 hit-test codes exactly, because Windows, not this code,
    ''' interprets them. For example, HTBOTTOMRIGHT (17) starts a bottom-right corner resize.
    ''' </summary>
    Private Const HTNOWHERE As Short = 0
    Private Const HTCLIENT As Short = 1
    Private Const HTCAPTION As Short = 2
    Private Const HTLEFT As Short = 10
    Private Const HTRIGHT As Short = 11
    Private Const HTTOP As Short = 12
    Private Const HTTOPLEFT As Short = 13
    Private Const HTTOPRIGHT As Short = 14
    Private Const HTBOTTOM As Short = 15
    Private Const HTBOTTOMLEFT As Short = 16
    Private Const HTBOTTOMRIGHT As Short = 17
    ' FormHotspot's answers; formLD_MouseDown sends them as the hit-test code.
    Private Const eOutside As Short = HTNOWHERE
    ''' <summary>
    ''' Each alias keeps its Win32 value, so a region answer can go straight to SendMessage as
    ''' wParam with no translation step.
    ''' </summary>
    Private Const eAll As Short = HTCLIENT
    Private Const eWidth1 As Short = HTLEFT
    Private Const eWidth2 As Short = HTRIGHT
    Private Const eHeight1 As Short = HTTOP
    Private Const eEdgeTopLeft As Short = HTTOPLEFT
    Private Const eEdgeTopRight As Short = HTTOPRIGHT
    Private Const eHeight2 As Short = HTBOTTOM
    Private Const eEdgeBottomLeft As Short = HTBOTTOMLEFT
    Private Const eEdgeBottomRight As Short = HTBOTTOMRIGHT
    Private Const nResize As Short = mBORDER_SIZE

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
