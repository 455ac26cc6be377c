' Drives the Merlin agent as a scripted guide for the form and shows the styled Yes/No save
' prompt. A timer walks the lines of rtfMerlin one per tick. Each line is either spoken or, when
' the box's Tag is "cim", run as a TALK, MOVE, PLAY, WAIT or ASKQ command. Every spoken line ends
' with bookmark 69, whose event clears Speaking so the timer can move on. Other bookmarks inside
' spoken text click the form's buttons or recolour its labels, so a script can demonstrate the
' interface, while back, forward, pause and double-click handlers steer playback through
' MerlinTick, Speaking and the timer. AskSave serves both script questions and the unsaved-changes
' check, which treats a bold lblSave as the dirty flag, and callers read its answer from MsgAns.
Partial Public Class formLD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one script step per tick. While Speaking is True nothing happens and MerlinTick stays
    ''' put, so the 10 ms interval set after a TALK just polls until bookmark 69 clears the flag.
    ''' Errors are passed over by On Error Resume Next, so a line that fails is not retried.
    ''' </summary>
    Private Sub tmrMerlin_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrMerlin.Tick
        On Error Resume Next
        Dim Moved As Boolean
        If Speaking = False Then
            If MerlinTick <= (rtfMerlin.Lines.Length - 1) Then
                Ldata = rtfMerlin.Lines(MerlinTick)
                ' Without the "cim" tag every line is plain speech; the \mrk=69\ tag appended to
                ' it raises bookmark 69 when the agent reaches the end, and Agent_Bookmark turns
                ' that back into Speaking = False.
                If rtfMerlin.Tag <> "cim" Then
                    Speaking = True
                    Merlin.Speak(Ldata & "\mrk=69\")
                    tmrMerlin.Interval = 10
                Else
                    ' Commands are a four-letter verb, one separator character, then the argument
                    ' from position 6 on; for "WAIT 1500", Mid(Ldata, 6, 9 - 5) yields "1500".
                    If UCase(Mid(Ldata, 1, 4)) = "TALK" Then
                        Speaking = True
                        Merlin.Speak(Mid(Ldata, 6, Len(Ldata) - 5) & "\mrk=69\")
                        tmrMerlin.Interval = 10
                    ElseIf UCase(Mid(Ldata, 1, 4)) = "MOVE" Then
                        Dim Coords() As String
                        ' MOVE takes target;dx;dy. For "MOVE lblSave;10;5" the agent goes to the
                        ' form's Left plus lblSave.Left plus 10, and the form's Top plus
                        ' lblSave.Top minus 40 plus 5, placing it above the control.
                        Coords = Split(Mid(Ldata, 6, Len(Ldata) - 5), ";")
                        ' A target of MERLIN applies the offsets to the agent's current position.
                        If UCase(Coords(0)) = "MERLIN" Then
                            Merlin.MoveTo(Me.Left + Merlin.Left + CDbl(Coords(1)), Me.Top + Merlin.Top + CDbl(Coords(2)))
                            Moved = True
                        Else
                            ' Names are compared case-insensitively among the form's own controls
                            ' and one level into containers whose names start with "frm".
                            For I = 0 To Me.Controls.Count - 1
                                If UCase(Me.Controls.Item(I).Name) = UCase(Coords(0)) Then
                                    Merlin.MoveTo(Me.Left + Me.Controls.Item(I).Left + CDbl(Coords(1)), Me.Top + Me.Controls.Item(I).Top - 40 + CDbl(Coords(2)))
                                    Moved = True
                                    Exit For
                                ElseIf Mid(Me.Controls.Item(I).Name, 1, 3) = "frm" Then
                                    For J = 0 To Me.Controls.Item(I).Controls.Count - 1
                                        If UCase(Me.Controls.Item(I).Controls.Item(J).Name) = UCase(Coords(0)) Then
                                            Merlin.MoveTo(Me.Left + Me.Controls.Item(I).Controls.Item(J).Left + CDbl(Coords(1)), Me.Top + Me.Controls.Item(I).Controls.Item(J).Top - 40 + CDbl(Coords(2)))
                                            Moved = True
                                        End If
                                    Next J
                                End If
                            Next I
                        End If
                        ' When no control matched, the first two fields are used as plain
                        ' coordinates, as in "MOVE 300;200".
                        If Moved = False Then
                            Merlin.MoveTo(Coords(0), Coords(1))
                        End If
                    ElseIf UCase(Mid(Ldata, 1, 4)) = "PLAY" Then
                        ' Sound effects stay on from here until the script runs out.
                        Merlin.SoundEffectsOn = True
                        Merlin.Play(Mid(Ldata, 6, Len(Ldata) - 5))
                        tmrMerlin.Interval = 10
                    ElseIf UCase(Mid(Ldata, 1, 4)) = "WAIT" Then
                        ' WAIT only lengthens the interval. It keeps that value until a later TALK
                        ' or PLAY resets it to 10, so MOVE and ASKQ lines after a WAIT also run at
                        ' the waiting pace.
                        tmrMerlin.Interval = Val(Mid(Ldata, 6, Len(Ldata) - 5))
                    ElseIf UCase(Mid(Ldata, 1, 4)) = "ASKQ" Then
                        Dim Quest() As String
                        ' ASKQ takes question;script file, and Merlin_Ask receives both parts.
                        Quest = Split(Mid(Ldata, 6, Len(Ldata) - 5), ";")
                        Merlin_Ask(Quest(0), Quest(1))
                    End If
                End If
            Else
                ' Past the last line the script ends: the pause image is hidden, sound is turned
                ' off and the timer stops.
                imgPause.Visible = False
                Merlin.SoundEffectsOn = False
                tmrMerlin.Enabled = False
            End If
            ' Advances after every step taken while not speaking, including the one that ends the
            ' script; Merlin_Ask relies on this when it sets MerlinTick to -1.
            MerlinTick = MerlinTick + 1
        End If
    End Sub

    ''' <summary>
    ''' Asks a Yes/No question. Yes loads the named script from the current language's Merlin folder
    ''' and plays it from the start in command mode: the tick that asked adds one to MerlinTick, so it
    ''' is set to -1. No leaves the timer stopped, so the script ends.
    ''' </summary>
    Private Function Merlin_Ask(ByVal Quest, ByVal Res)
        ' Timer ticks still arrive while a modal dialog is open, so stopping the timer first keeps
        ' further lines from running during the question.
        tmrMerlin.Enabled = False
        Merlin.Speak(Quest)
        AskSave(Quest, 3)
        If MsgAns = "Yes" Then
            Merlin.Play("Pleased")
            rtfMerlin.Tag = "cim"
            ' Read as plain text, so each line of the file becomes one command for the tick
            ' handler.
            rtfMerlin.LoadFile(Dir_LD & "Languages\" & Lang & "\Merlin\" & Res, RichTextBoxStreamType.PlainText)
            MerlinTick = -1
            tmrMerlin.Enabled = True
        Else
            Merlin.Play("Sad")
        End If
    End Function

    ''' <summary>
    ''' Bookmarks are \mrk=n\ tags inside spoken text and fire as the agent reaches them. 69
    ''' releases the tick handler. 1 to 20 click form buttons, and 3 and 8 also fill in a title.
    ''' From 200 to 231 the numbers come in pairs: the even one highlights a label with ScapeCH and
    ''' the odd one restores ScapeCN, while 208/209 and 220/221 swap bitmaps instead.
    ''' </summary>
    Private Sub Agent_Bookmark(ByVal sender As Object, ByVal e As AxAgentObjects._AgentEvents_BookmarkEvent) Handles Agent.Bookmark
        Select Case e.bookmarkID
            Case 1
                imgDreams_Click(sender, Ee)
            Case 69
                Speaking = False
            Case 2
                imgNew_Click(sender, Ee)
            Case 3
                lblDreamTitle_Click(sender, Ee)
                ' Format(Now, "dd") puts the two-digit day of the month in front of the title.
                ' Validated is called by hand because setting Text does not raise it.
                txtDreamTitle.Text = Format(Now, "dd") & "  Merlin's Dream"
                txtDreamTitle_Validated(sender, Ee)
            Case 4
                rtfDreams.Text = "Content of Merlin's Dream."
            Case 5
                imgSave_Click(sender, Ee)
            Case 6
                imgCharacters_Click(sender, Ee)
            Case 7
                imgNew_Click(sender, Ee)
            Case 8
                lblDreamTitle_Click(sender, Ee)
                txtDreamTitle.Text = "Merlin"
                txtDreamTitle_Validated(sender, Ee)
            Case 9
                rtfDreams.Text = "Description of Merlin."
            Case 10
                imgGraph_Click(sender, Ee)
            Case 11
                imgExitGraph_Click(sender, Ee)
            Case 12
                imgCompare_Click(sender, Ee)
            Case 13
                imgExitCompare_Click(sender, Ee)
            Case 14
                imgSettings_Click(sender, Ee)
            Case 15
                imgLucid_Click(sender, Ee)
            Case 16
                imgLessons_Click(sender, Ee)
            Case 17
                imgMeditation_Click(sender, Ee)
            Case 18
                imgIncubation_Click(sender, Ee)
            Case 19
                imgChecks_Click(sender, Ee)
            Case 20
                imgCycles_Click(sender, Ee)
            Case 200 'Dreams color up 
                lblDreams.ForeColor = ScapeCH
            Case 201 'Dreams color down
                lblDreams.ForeColor = ScapeCN
            Case 202
                lblNew.ForeColor = ScapeCH
            Case 203
                lblNew.ForeColor = ScapeCN
            Case 204
                lblSave.ForeColor = ScapeCH
            Case 205
                lblSave.ForeColor = ScapeCN
            Case 206
                lblCharacters.ForeColor = ScapeCH
            Case 207
                lblCharacters.ForeColor = ScapeCN
            Case 208
                ' The "b" bitmap goes with the even (highlight) bookmark and the "a" bitmap with
                ' the odd one, both taken from the current DreamScape folder.
                imgDelete.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgDeleteb.bmp")
            Case 209
                imgDelete.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgDeletea.bmp")
            Case 210
                lblGraph.ForeColor = ScapeCH
            Case 211
                lblGraph.ForeColor = ScapeCN
            Case 212
                lblCompare.ForeColor = ScapeCH
            Case 213
                lblCompare.ForeColor = ScapeCN
            Case 214
                lblSettings.ForeColor = ScapeCH
            Case 215
                lblSettings.ForeColor = ScapeCN
            Case 216
                lblLucid.ForeColor = ScapeCH
            Case 217
                lblLucid.ForeColor = ScapeCN
            Case 218
                lblLucidity.ForeColor = ScapeCH
            Case 219
                lblLucidity.ForeColor = ScapeCN
            Case 220
                imgPlay.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgPlayb.bmp")
            Case 221
                imgPlay.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgPlaya.bmp")
            Case 222  'Lessons color up 
                lblLessons.ForeColor = ScapeCH
            Case 223 'Lessons color down
                lblLessons.ForeColor = ScapeCN
            Case 224 'Meditation color up 
                lblMeditation.ForeColor = ScapeCH
            Case 225 'Meditation color down
                lblMeditation.ForeColor = ScapeCN
            Case 226 'Incubation color up 
                lblIncubation.ForeColor = ScapeCH
            Case 227 'Incubation color down
                lblIncubation.ForeColor = ScapeCN
            Case 228 'Checks color up 
                lblChecks.ForeColor = ScapeCH
            Case 229 'Checks color down
                lblChecks.ForeColor = ScapeCN
            Case 230
                lblCycles.ForeColor = ScapeCH
            Case 231
                lblCycles.ForeColor = ScapeCN
        End Select

    End Sub

    Private Sub imgBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBack.Click
        If MerlinTick > 1 Then
            If MerlinPaused = True Then
                MerlinTick = MerlinTick - 1
            Else
                MerlinTick = MerlinTick - 2
                Merlin.Stop()
                ' Clearing Speaking lets the very next tick speak the line at the new index.
                Speaking = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' While playing, stopping the speech is enough: MerlinTick already names the next line, so the
    ''' next tick skips the rest of the current one. When paused only the index advances. The guard
    ''' keeps the index from passing the last line.
    ''' </summary>
    Private Sub imgForward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgForward.Click
        If MerlinTick < (rtfMerlin.Lines.Length) - 1 Then
            If MerlinPaused = True Then
                MerlinTick = MerlinTick + 1
            Else
                Merlin.Stop()
                Speaking = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Speaking is cleared along with the stop, since the timer is off and no end bookmark will
    ''' arrive. MerlinPaused tells imgBack and imgForward to move only the index.
    ''' </summary>
    Private Sub imgPause_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgPause.Click
        MerlinPaused = True
        Merlin.Stop()
        tmrMerlin.Enabled = False
        Speaking = False
        imgPause.Visible = False
    End Sub

    ''' <summary>
    ''' Reads out any text on the clipboard: the empty Tag selects plain speech mode and playback
    ''' restarts from the first line. Clipboard content without text is ignored.
    ''' </summary>
    Private Sub Agent_DblClick(ByVal sender As Object, ByVal e As AxAgentObjects._AgentEvents_DblClickEvent) Handles Agent.DblClick
        Dim objAgentIn As IDataObject
        objAgentIn = Clipboard.GetDataObject()
        If objAgentIn.GetDataPresent(DataFormats.Text) Then
            ' A stopped speech raises no bookmark 69, so Speaking is cleared here.
            Merlin.StopAll()
            Speaking = False
            rtfMerlin.Tag = ""
            rtfMerlin.Text = objAgentIn.GetData(DataFormats.Text)
            MerlinTick = 0
            tmrMerlin.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Stores a new menu and its Delete and Rename items in fields; it does not attach the menu to
    ''' the form here.
    ''' </summary>
    Public Sub DreamMenu()
        MnuDreams = New Windows.Forms.MainMenu()
        MnuItmDelete = New MenuItem("&Delete")
        MnuItmRename = New MenuItem("&Rename")
        MnuDreams.MenuItems.Add(MnuItmDelete)
        MnuDreams.MenuItems.Add(MnuItmRename)
    End Sub

    ''' <summary>
    ''' In the Checks view every check or uncheck rewrites Checks.ldf in full. Output mode truncates
    ''' the file, then Write stores the chkChecks state followed by the text of each checked node.
    ''' The handler is skipped during Initialization, so loading the tree does not rewrite the file.
    ''' </summary>
    Private Sub trvDreams_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvDreams.AfterCheck
        If Initialization = False Then
            If SelDir = "Checks" Then
                FileOpen(1, Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\Checks.ldf", OpenMode.Output)
                Write(1, chkChecks.Checked)
                ' Blanks the in-memory Checks list up to its first empty entry; nothing here
                ' refills it.
                I = 0
                Do While Checks(I) <> ""
                    Checks(I) = ""
                    I = I + 1
                Loop
                ' GetNodeCount(False) counts only root nodes, so checked child nodes are not
                ' written.
                For I = 0 To trvDreams.GetNodeCount(False) - 1
                    If trvDreams.Nodes(I).Checked = True Then
                        Write(1, trvDreams.Nodes(I).Text)
                    End If
                Next I
                FileClose(1)
            End If
        End If
        ' Focus returns to the dream text even during initialization.
        rtfDreams.Focus()
    End Sub

    ''' <summary>
    ''' Shows a modal formSave styled with the current scape colours. Btns picks the buttons: 0 Yes,
    ''' 1 No, 2 Cancel, 3 Yes and No, 4 all three, and any other value shows none. An empty Msg
    ''' becomes a prompt to save the dream named in lblDreamTitle. The function assigns no result,
    ''' so callers read MsgAns after the dialog closes.
    ''' </summary>
    Private Function AskSave(ByVal Msg As String, ByVal Btns As Integer) As Boolean
        If Msg = "" Then
            Msg = "Would you like to save changes to '" & lblDreamTitle.Text & "'?"
        End If
        Dim Ask As New formSave
        ' Position comes from half the main form's width and height, not from its Left and Top.
        Ask.Left = Me.Width / 2
        Ask.Top = Me.Height / 2
        Ask.lblMsg.Text = Msg
        Ask.lblYes.Visible = False
        Ask.lblNo.Visible = False
        Ask.lblCancel.Visible = False
        Ask.imgYes.Visible = False
        Ask.imgNo.Visible = False
        Ask.imgCancel.Visible = False
        Ask.BackColor = Me.BackColor

        Ask.lblYes.ForeColor = ScapeCN
        Ask.lblNo.ForeColor = ScapeCN
        Ask.lblCancel.ForeColor = ScapeCN
        Ask.lblTitle.ForeColor = lblTitle.ForeColor
        Ask.lblTitle.BackColor = lblTitle.BackColor

        Ask.lblMsg.ForeColor = ScapeCH
        Ask.lblMsg.BackColor = ScapeCBG

        ' Three nested lines per side, inset by 0, 1 and 2 pixels and shortened by 0, 2 and 4,
        ' draw a bevelled border; on a dialog 300 wide the top lines span 300, 298 and 296.
        Ask.lnBL1.Left = 0
        Ask.lnBL1.Top = 0
        Ask.lnBL1.Height = Ask.Height
        Ask.lnBL2.Left = 1
        Ask.lnBL2.Top = 1
        Ask.lnBL2.Height = Ask.Height - 2
        Ask.lnBL3.Left = 2
        Ask.lnBL3.Top = 2
        Ask.lnBL3.Height = Ask.Height - 4
        Ask.lnBR1.Left = Ask.Width - 1
        Ask.lnBR1.Top = 0
        Ask.lnBR1.Height = Ask.Height
        Ask.lnBR2.Left = Ask.Width - 2
        Ask.lnBR2.Top = 1
        Ask.lnBR2.Height = Ask.Height - 2
        Ask.lnBR3.Left = Ask.Width - 3
        Ask.lnBR3.Top = 2
        Ask.lnBR3.Height = Ask.Height - 4
        Ask.lnBT1.Left = 0
        Ask.lnBT1.Top = 0
        Ask.lnBT1.Width = Ask.Width
        Ask.lnBT2.Left = 1
        Ask.lnBT2.Top = 1
        Ask.lnBT2.Width = Ask.Width - 2
        Ask.lnBT3.Left = 2
        Ask.lnBT3.Top = 2
        Ask.lnBT3.Width = Ask.Width - 4
        Ask.lnBB1.Left = 0
        Ask.lnBB1.Top = Ask.Height - 1
        Ask.lnBB1.Width = Ask.Width
        Ask.lnBB2.Left = 1
        Ask.lnBB2.Top = Ask.Height - 2
        Ask.lnBB2.Width = Ask.Width - 2
        Ask.lnBB3.Left = 2
        Ask.lnBB3.Top = Ask.Height - 3
        Ask.lnBB3.Width = Ask.Width - 4

        ' Every control named "ln..." first gets ScapeCN. Border lines named "lnB..." are then
        ' recoloured: those whose fifth character is 2, the middle ring such as lnBT2, get
        ' ScapeCL2, and the rest get ScapeCL.
        For I = 0 To Ask.Controls.Count - 1
            If Mid(Ask.Controls.Item(I).Name, 1, 2) = "ln" Then
                Ask.Controls.Item(I).BackColor = ScapeCN
                If Mid(Ask.Controls.Item(I).Name, 1, 3) = "lnB" Then
                    If Mid(Ask.Controls.Item(I).Name, 5, 1) = "2" Then
                        Ask.Controls.Item(I).BackColor = ScapeCL2
                    Else
                        Ask.Controls.Item(I).BackColor = ScapeCL
                    End If
                End If
            End If
        Next I
        If Btns = 0 Then
            Ask.lblYes.Visible = True
            Ask.imgYes.Visible = True
        ElseIf Btns = 1 Then
            Ask.lblNo.Visible = True
            Ask.imgNo.Visible = True
        ElseIf Btns = 2 Then
            Ask.lblCancel.Visible = True
            Ask.imgCancel.Visible = True
        ElseIf Btns = 3 Then
            Ask.lblYes.Visible = True
            Ask.lblNo.Visible = True
            Ask.imgYes.Visible = True
            Ask.imgNo.Visible = True
        ElseIf Btns = 4 Then
            Ask.lblYes.Visible = True
            Ask.lblNo.Visible = True
            Ask.lblCancel.Visible = True
            Ask.imgYes.Visible = True
            Ask.imgNo.Visible = True
            Ask.imgCancel.Visible = True
        End If
        ' Makes the dialog one tenth more transparent than the main form.
        Ask.Opacity = Me.Opacity - 0.1
        Ask.ShowDialog()
        ' Disposed as soon as ShowDialog returns.
        Ask.Dispose()
    End Function

    Private Sub frmHeader_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmHeader.Enter

    End Sub

    ''' <summary>
    ''' Runs when rtfSave changes. rtfSave holds the text to compare against, and any difference
    ''' from rtfDreams makes lblSave bold, which trvDreams_BeforeSelect reads as unsaved changes.
    ''' </summary>
    Private Sub rtfSave_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtfSave.TextChanged
        If rtfSave.Text = rtfDreams.Text Then
            lblSave.Font = lblNew.Font
        Else
            lblSave.Font = New Font(lblNew.Font, FontStyle.Bold)
        End If
    End Sub

    Private Sub Graph_ChartSelected(ByVal sender As Object, ByVal e As AxMSChart20Lib._DMSChartEvents_ChartSelectedEvent) Handles Graph.ChartSelected

    End Sub


    ''' <summary>
    ''' Before another node is selected, a bold lblSave brings up a Yes/No save prompt, and Yes
    ''' saves through imgSave_Click. MsgAns is cleared afterwards so a later check cannot reuse this
    ''' answer, and the flag is reset whatever the answer was. An open Compare view is closed before
    ''' the selection moves.
    ''' </summary>
    Private Sub trvDreams_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trvDreams.BeforeSelect
        If Initialization = False Then
            If lblSave.Font.Bold = True Then
                AskSave("", 3)
                If MsgAns = "Yes" Then
                    imgSave_Click(sender, e)
                End If
                MsgAns = ""
                lblSave.Font = lblNew.Font
            End If
            If SelDir = "Compare" Then
                imgExitCompare_Click(sender, Ee)
            End If
        End If
    End Sub

End Class
