' Offers a Yes/No/Cancel choice: each image button's click stores its answer in the shared MsgAns
' and closes the form, and key presses are routed to those same click handlers. Hovering over an
' image switches its label to ScapeCH, and leaving restores ScapeCN. Dragging the title label
' moves the window by handing the drag to Windows as if the caption bar had been pressed.
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Public Class formSave
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Releasing the mouse capture first lets the window manager take over the pointer for the
    ''' simulated caption drag.
    ''' </summary>
    Private Declare Function ReleaseCapture _
        Lib "user32" () As Integer

    Private Declare Function SendMessage _
        Lib "user32" Alias "SendMessageA" _
            (ByVal hWnd As Integer, _
             ByVal wMsg As Integer, _
             ByVal wParam As Integer, _
             ByRef lParam As Integer) As Integer

    Private Sub imgCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgCancel.Click
        MsgAns = "Cancel"
        Close()
    End Sub

    Private Sub imgYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgYes.Click
        MsgAns = "Yes"
        Close()
    End Sub

    Private Sub imgYes_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgYes.MouseEnter
        lblYes.ForeColor = ScapeCH
    End Sub
    Private Sub imgYes_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgYes.MouseLeave
        lblYes.ForeColor = ScapeCN
    End Sub

    Private Sub imgNo_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNo.MouseEnter
        lblNo.ForeColor = ScapeCH
    End Sub
    Private Sub imgNo_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNo.MouseLeave
        lblNo.ForeColor = ScapeCN
    End Sub

    Private Sub imgCancel_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgCancel.MouseEnter
        lblCancel.ForeColor = ScapeCH
    End Sub
    Private Sub imgCancel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgCancel.MouseLeave
        lblCancel.ForeColor = ScapeCN
    End Sub

    Private Sub imgNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNo.Click
        MsgAns = "No"
        Close()
    End Sub

    ''' <summary>
    ''' Enter, y and Y choose Yes; n and N choose No; c, C and Escape choose Cancel; other keys do
    ''' nothing. Chr(Keys.Enter) is the carriage return that KeyPress delivers for Enter.
    ''' </summary>
    Private Sub formSave_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Select Case e.KeyChar
            Case Chr(Keys.Enter)
                imgYes_Click(sender, Ee)
            Case "y"
                imgYes_Click(sender, Ee)
            Case "Y"
                imgYes_Click(sender, Ee)
            Case "n"
                imgNo_Click(sender, Ee)
            Case "N"
                imgNo_Click(sender, Ee)
            Case "c"
                imgCancel_Click(sender, Ee)
            Case "C"
                imgCancel_Click(sender, Ee)
            Case Else
                If Asc(e.KeyChar) = Keys.Escape Then
                    imgCancel_Click(sender, Ee)
                End If
        End Select
    End Sub
    Private Sub lblTitle_MouseMove(ByVal eventSender As Object, _
                                   ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
        ' MouseButtons are bit flags, so integer division by Left gives 1 only when Left is the
        ' sole button held. Left plus Right gives 3, and Right alone gives 2.
        Dim Button As Short = eventArgs.Button \ MouseButtons.Left
        Me.Cursor = Cursors.Default
        ' The form is dragged only while the left button is held.
        If Button = 1 Then
            ReleaseCapture()
            ' &HA1 is WM_NCLBUTTONDOWN and 2 is HTCAPTION, so Windows treats the press as a click
            ' on the title bar and moves the form while the button stays down.
            SendMessage(Me.Handle.ToInt32, &HA1, 2, 0)
        End If
    End Sub
    Private Sub formSave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
