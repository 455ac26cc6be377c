' Handles the form's folder renaming, edit buttons, speech playback controls and the Objects,
' Lucidity and About tabs. A rename is typed into txtDreamTitle, which sits over lblDreamTitle.
' Pressing Enter or leaving the box saves the text under a free name in the folder chosen by
' SelDir, deletes the file named by the label, and reloads that folder's list. Switching tabs
' first offers to save when lblSave is bold, then moves the lnPos or lnPos2 marker and swaps in
' the highlighted "b" bitmap for the chosen tab. Playback puts text into rtfMerlin and drives it
' through tmrMerlin, using the MerlinPaused and MerlinTick state.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Public Class formLD
    Inherits System.Windows.Forms.Form

    Private Sub imgObjects_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgObjects.Click
        ' lnPos sits under the active tab, so a click on the tab that is already active does
        ' nothing.
        If lnPos.Left = imgObjects.Left Then Exit Sub
        ' From here on errors are skipped silently. A failed save in the compare move leaves the
        ' node in the tree.
        On Error Resume Next
        ' In the compare view, the Objects button does not switch tabs. Each checked compare node
        ' becomes a file in the dreamer's Objects folder, named by the node text and holding that
        ' same text.
        If SelDir = "Compare" Then
            For I = 0 To trvCompare.GetNodeCount(False) - 1
                If trvCompare.Nodes.Item(I).Checked = True Then
                    rtfSearch.Text = trvCompare.Nodes.Item(I).Text
                    Err.Clear()
                    rtfSearch.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Objects\" & trvCompare.Nodes.Item(I).Text, RichTextBoxStreamType.PlainText)
                    If Err.Number = 0 Then
                        trvCompare.Nodes.RemoveAt(I)
                        I = I - 1
                    End If
                End If
                ' The For bound was fixed when the loop began, so the loop checks the live node
                ' count here as nodes are removed.
                If I >= trvCompare.GetNodeCount(False) - 1 Then Exit Sub
            Next
            Exit Sub
        End If
        ' A bold Save label counts as unsaved work. AskSave sets MsgAns. Yes saves through
        ' imgSave_Click, No drops the bold by copying lblNew's font, and Cancel leaves the current
        ' tab open.
        If lblSave.Font.Bold = True Then
            AskSave("", 4)
            If MsgAns = "Yes" Then
                imgSave_Click(eventSender, eventArgs)
            ElseIf MsgAns = "No" Then
                lblSave.Font = lblNew.Font
            ElseIf MsgAns = "Cancel" Then
                Exit Sub
            End If
        End If
        ' The marker and SelDir change before Initialize_Dir and Default_Images run.
        ' Default_Images resets the tab bitmaps, and then only this tab gets its highlighted
        ' bitmap.
        lnPos.Left = imgObjects.Left
        SelDir = "Objects"
        Initialize_Dir()
        Default_Images()
        imgObjects.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgObjectsb.bmp")
    End Sub

    Private Sub txtDreamTitle_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDreamTitle.KeyPress
        ' Keys.Enter has the value 13, the code of the carriage-return character, so this Short
        ' can be compared with it directly.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim i As Integer
        Dim Title As String
        Select Case KeyAscii
            ' Enter commits the rename. Other keys fall through and are typed normally.
            Case Keys.Enter
                ' An unchanged title only hides the editor, so no file is written or deleted.
                If txtDreamTitle.Text = lblDreamTitle.Text Then
                    txtDreamTitle.Visible = False
                    Exit Sub
                End If
                If SelDir = "Dreams" Then
                    CurrDream = txtDreamTitle.Text
                    ' Dir returns an empty string when no file matches. Characters 7–10 and 4–5 of
                    ' CurrDate give the two folder levels under Dreams. i starts at 0, so the
                    ' first suffix tried is 1. If "Flight" and "Flight 1" both exist, the loop
                    ' stops at "Flight 2".
                    Do Until Dir(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2) & "\" & CurrDream) = ""
                        i = i + 1
                        CurrDream = txtDreamTitle.Text & " " & i
                    Loop
                    ' The new file is written before the old one is killed, so the content is
                    ' never in neither place. Dreams are saved from rtfDreams, while the other
                    ' folders save rtfSave.
                    rtfDreams.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2) & "\" & CurrDream, RichTextBoxStreamType.PlainText)
                    Kill(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2) & "\" & lblDreamTitle.Text)
                    txtDreamTitle.Text = CurrDream
                    lblDreamTitle.Text = txtDreamTitle.Text
                    txtDreamTitle.Visible = False
                    Initialize_Dreams()
                ElseIf SelDir = "Incubation" Or SelDir = "Meditation" Or SelDir = "Checks" Then
                    ' A taken name gets the first free number, as a dream's does, so no other entry
                    ' is overwritten.
                    Title = txtDreamTitle.Text
                    Do Until Dir(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & Title) = "" : i = i + 1 : Title = txtDreamTitle.Text & " " & i : Loop
                    txtDreamTitle.Text = Title
                    rtfSave.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & txtDreamTitle.Text, RichTextBoxStreamType.PlainText)
                    Kill(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & lblDreamTitle.Text)
                    lblDreamTitle.Text = txtDreamTitle.Text
                    txtDreamTitle.Visible = False
                    ' Renaming is True only while the list reload runs, and it is reset right
                    ' after.
                    Renaming = True

                    If SelDir = "Incubation" Then
                        Initialize_Incubation()
                    ElseIf SelDir = "Meditation" Then
                        Initialize_Meditation()
                    ElseIf SelDir = "Checks" Then
                        Initialize_Checks()
                    End If
                    Renaming = False
                ElseIf SelDir = "Cycles" Or SelDir = "Lessons" Then
                    ' For Cycles and Lessons, Enter does nothing, and the editor stays visible.
                    Exit Sub
                ElseIf SelDir = "Lucidity" Then
                    ' Lucidity entries are kept per language under Languages\Lang rather than per
                    ' dreamer, but are numbered the same way when a name is taken.
                    Title = txtDreamTitle.Text
                    Do Until Dir(Dir_LD & "Languages\" & Lang & "\Lucidity\" & Title) = "" : i = i + 1 : Title = txtDreamTitle.Text & " " & i : Loop
                    txtDreamTitle.Text = Title
                    rtfSave.SaveFile(Dir_LD & "Languages\" & Lang & "\Lucidity\" & txtDreamTitle.Text, RichTextBoxStreamType.PlainText)
                    Kill(Dir_LD & "Languages\" & Lang & "\Lucidity\" & lblDreamTitle.Text)
                    lblDreamTitle.Text = txtDreamTitle.Text
                    txtDreamTitle.Visible = False
                    Renaming = True
                    Initialize_Lucidity()
                    Renaming = False
                Else
                    ' Every other SelDir value is treated as a plain subfolder of the dreamer's
                    ' folder, named after SelDir itself.
                    Title = txtDreamTitle.Text
                    Do Until Dir(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & Title) = "" : i = i + 1 : Title = txtDreamTitle.Text & " " & i : Loop
                    txtDreamTitle.Text = Title
                    rtfSave.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & txtDreamTitle.Text, RichTextBoxStreamType.PlainText)
                    Kill(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & lblDreamTitle.Text)
                    lblDreamTitle.Text = txtDreamTitle.Text
                    txtDreamTitle.Visible = False
                    ' The Curr variable for the renamed folder is updated to the new name, so the
                    ' current selection follows the file.
                    If SelDir = "Characters" Then
                        CurrCharacter = lblDreamTitle.Text
                    ElseIf SelDir = "Anchors" Then
                        CurrAnchor = lblDreamTitle.Text
                    ElseIf SelDir = "Themes" Then
                        CurrTheme = lblDreamTitle.Text
                    ElseIf SelDir = "Locations" Then
                        CurrLocation = lblDreamTitle.Text
                    ElseIf SelDir = "Objects" Then
                        CurrObject = lblDreamTitle.Text
                    End If
                    Renaming = True
                    Initialize_Dir()
                    Renaming = False
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Runs when the box loses focus, using the same rename flow as Enter. After an Enter rename,
    ''' the text already equals the label, so this handler only hides the box. Unlike Enter, it
    ''' leaves Lucidity entries unrenamed along with Cycles and Lessons.
    ''' </summary>
    Private Sub txtDreamTitle_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDreamTitle.Validated
        Dim i As Integer
        Dim Title As String
        If txtDreamTitle.Text = lblDreamTitle.Text Then
            txtDreamTitle.Visible = False
            Exit Sub
        End If
        If SelDir = "Dreams" Then
            CurrDream = txtDreamTitle.Text
            ' Same numbering as the Enter path: the loop adds " 1", " 2" and so on until Dir finds
            ' no file of that name.
            Do Until Dir(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2) & "\" & CurrDream) = "" : i = i + 1 : CurrDream = txtDreamTitle.Text & " " & i : Loop
            rtfDreams.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2) & "\" & CurrDream, RichTextBoxStreamType.PlainText)
            Kill(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2) & "\" & lblDreamTitle.Text)
            txtDreamTitle.Text = CurrDream
            lblDreamTitle.Text = txtDreamTitle.Text
            txtDreamTitle.Visible = False
            Initialize_Dreams()
        ElseIf SelDir = "Incubation" Or SelDir = "Meditation" Or SelDir = "Checks" Then
            Title = txtDreamTitle.Text
            Do Until Dir(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & Title) = "" : i = i + 1 : Title = txtDreamTitle.Text & " " & i : Loop
            txtDreamTitle.Text = Title
            rtfSave.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & txtDreamTitle.Text, RichTextBoxStreamType.PlainText)
            Kill(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & lblDreamTitle.Text)
            lblDreamTitle.Text = txtDreamTitle.Text
            txtDreamTitle.Visible = False
            Renaming = True
            If SelDir = "Incubation" Then
                Initialize_Incubation()
            ElseIf SelDir = "Meditation" Then
                Initialize_Meditation()
            ElseIf SelDir = "Checks" Then
                Initialize_Checks()
            End If
            Renaming = False
        ElseIf SelDir = "Cycles" Or SelDir = "Lessons" Or SelDir = "Lucidity" Then
            Exit Sub
        Else
            ' The new name is chosen, saved and then the old file is deleted, in the same order as
            ' the Enter path.
            Title = txtDreamTitle.Text
            Do Until Dir(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & Title) = "" : i = i + 1 : Title = txtDreamTitle.Text & " " & i : Loop
            txtDreamTitle.Text = Title
            rtfSave.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & txtDreamTitle.Text, RichTextBoxStreamType.PlainText)
            Kill(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & lblDreamTitle.Text)
            lblDreamTitle.Text = txtDreamTitle.Text
            txtDreamTitle.Visible = False
            If SelDir = "Characters" Then
                CurrCharacter = lblDreamTitle.Text
            ElseIf SelDir = "Anchors" Then
                CurrAnchor = lblDreamTitle.Text
            ElseIf SelDir = "Themes" Then
                CurrTheme = lblDreamTitle.Text
            ElseIf SelDir = "Locations" Then
                CurrLocation = lblDreamTitle.Text
            ElseIf SelDir = "Objects" Then
                CurrObject = lblDreamTitle.Text
            End If
            Renaming = True
            Initialize_Dir()
            Renaming = False
        End If
    End Sub
    ''' <summary>
    ''' Each edit button swaps its "a" bitmap for the "b" one on hover and back on leave. On Error
    ''' Resume Next keeps the current image if the file cannot be loaded.
    ''' </summary>
    Private Sub imgCut_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgCut.MouseEnter
        On Error Resume Next
        imgCut.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgCutb.bmp")
    End Sub

    Private Sub imgCut_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgCut.MouseLeave
        On Error Resume Next
        imgCut.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgCuta.bmp")
    End Sub
    Private Sub imgCopy_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgCopy.MouseEnter
        On Error Resume Next
        imgCopy.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgCopyb.bmp")
    End Sub
    Private Sub imgCopy_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgCopy.MouseLeave
        On Error Resume Next
        imgCopy.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgCopya.bmp")
    End Sub
    Private Sub imgPaste_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgPaste.MouseEnter
        On Error Resume Next
        imgPaste.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgPasteb.bmp")
    End Sub
    Private Sub imgPaste_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgPaste.MouseLeave
        On Error Resume Next
        imgPaste.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgPastea.bmp")
    End Sub
    Private Sub imgUndo_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgUndo.MouseEnter
        On Error Resume Next
        imgUndo.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgUndob.bmp")
    End Sub
    Private Sub imgUndo_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgUndo.MouseLeave
        On Error Resume Next
        imgUndo.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgUndoa.bmp")
    End Sub


    ''' <summary>
    ''' The edit buttons always act on rtfDreams, whatever folder is selected.
    ''' </summary>
    Private Sub imgCut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgCut.Click
        rtfDreams.Cut()
    End Sub
    Private Sub imgCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgCopy.Click
        rtfDreams.Copy()
    End Sub
    Private Sub imgPaste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgPaste.Click
        rtfDreams.Paste()
    End Sub
    Private Sub imgUndo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgUndo.Click
        rtfDreams.Undo()
    End Sub
    Private Sub imgPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub
    Private Sub lblSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblSearch.Click
        ' The tab under lnPos decides which search routine runs.
        If lnPos.Left = imgDreams.Left Then
            Search_Dirs()
        Else
            Search_Dreams()
        End If
    End Sub

    Private Sub lblThemes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblThemes.Click

    End Sub
    Private Sub frmLucid_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles frmLucid.Enter

    End Sub
    ''' <summary>
    ''' lnPos2 marks the active tab in the second row, kept apart from lnPos.
    ''' </summary>
    Private Sub imgLucidity_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgLucidity.Click
        On Error Resume Next
        If lnPos2.Left = imgLucidity.Left Then Exit Sub
        If lblSave.Font.Bold = True Then
            AskSave("", 4)
            If MsgAns = "Yes" Then
                imgSave_Click(eventSender, eventArgs)
            ElseIf MsgAns = "No" Then
                lblSave.Font = lblNew.Font
            ElseIf MsgAns = "Cancel" Then
                Exit Sub
            End If
        End If
        Default_Images_L()
        imgLucidity.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgLucidityb.bmp")
        ' The Cycles list and frame are hidden before the Lucidity list is loaded.
        lstCycles.Visible = False
        frmCycles.Visible = False
        lnPos2.Left = imgLucidity.Left
        Initialize_Lucidity()
    End Sub
    ''' <summary>
    ''' These playback hover handlers have no On Error, so a failed bitmap load raises an error to
    ''' the caller.
    ''' </summary>
    Private Sub imgPlay_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgPlay.MouseEnter
        imgPlay.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgPlayb.bmp")
    End Sub
    Private Sub imgPlay_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgPlay.MouseLeave
        imgPlay.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgPlaya.bmp")
    End Sub
    Private Sub imgStop_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgStop.MouseEnter
        imgStop.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgStopb.bmp")
    End Sub
    Private Sub imgStop_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgStop.MouseLeave
        imgStop.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgStopa.bmp")
    End Sub
    Private Sub imgPause_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgPause.MouseEnter
        imgPause.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgPauseb.bmp")
    End Sub
    Private Sub imgPause_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgPause.MouseLeave
        imgPause.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgPausea.bmp")
    End Sub
    Private Sub imgForward_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgForward.MouseEnter
        imgForward.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgForwardb.bmp")
    End Sub
    Private Sub imgForward_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgForward.MouseLeave
        imgForward.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgForwarda.bmp")
    End Sub
    Private Sub imgBack_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgBack.MouseEnter
        imgBack.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgBackb.bmp")
    End Sub
    Private Sub imgBack_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgBack.MouseLeave
        imgBack.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgBacka.bmp")
    End Sub


    Private Sub imgPlay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgPlay.Click
        ' When paused, only the timer is restarted, and MerlinTick keeps its value, so playback
        ' goes on from where it stopped. MerlinPaused is not cleared here. imgStop_Click clears
        ' it.
        If MerlinPaused = True Then

            tmrMerlin.Enabled = True
        Else
            If Merlin.Visible = False Then
                Merlin.Show(False)
            End If
            ' Any playback still going is stopped before new text is loaded into rtfMerlin.
            Merlin.StopAll()
            ' For Checks, Incubation and Meditation, the whole of rtfDreams is played and
            ' rtfMerlin.Tag is set to "cim". Any other folder clears the Tag.
            If SelDir = "Checks" Or SelDir = "Incubation" Or SelDir = "Meditation" Then
                rtfMerlin.Tag = "cim"
                rtfMerlin.Text = rtfDreams.Text
                MerlinTick = 0
                tmrMerlin.Enabled = True
            Else

                ' Elsewhere, a selection limits playback to the selected text. With no selection,
                ' the whole text is used. Both cases reset MerlinTick to 0 so the run starts from
                ' the beginning.
                If rtfDreams.SelectedText <> "" Then
                    rtfMerlin.Tag = ""
                    rtfMerlin.Text = rtfDreams.SelectedText
                    MerlinTick = 0
                    tmrMerlin.Enabled = True
                Else
                    rtfMerlin.Tag = ""
                    rtfMerlin.Text = rtfDreams.Text
                    MerlinTick = 0
                    tmrMerlin.Enabled = True
                End If
            End If


        End If

        ' The Pause button is shown once playback starts or resumes. imgStop_Click hides it again.
        imgPause.Visible = True
    End Sub


    Private Sub imgStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgStop.Click
        ' Stop resets all playback state: Speaking and MerlinPaused are cleared and the timer
        ' interval returns to 10 ms for the next run. Sound effects are turned off, every queued
        ' action is stopped and the character goes back to "RestPose" before the timer is
        ' disabled.
        Speaking = False
        MerlinPaused = False
        tmrMerlin.Interval = 10
        Merlin.SoundEffectsOn = False
        Merlin.StopAll()
        Merlin.Play("RestPose")
        tmrMerlin.Enabled = False
        imgPause.Visible = False
    End Sub



    Private Sub imgAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgAbout.Click
        ' Unlike imgObjects_Click, the tab check comes before On Error Resume Next, so errors are
        ' skipped only from the save prompt onward.
        If lnPos.Left = imgAbout.Left Then Exit Sub
        On Error Resume Next
        If lblSave.Font.Bold = True Then
            AskSave("", 4)
            If MsgAns = "Yes" Then
                imgSave_Click(eventSender, eventArgs)
            ElseIf MsgAns = "No" Then
                lblSave.Font = lblNew.Font
            ElseIf MsgAns = "Cancel" Then
                Exit Sub
            End If
        End If
        ' The compare view is fully closed: its frame, exit button, timer, list and tree are all
        ' turned off.
        frmCompare.Visible = False
        imgExitCompare.Visible = False
        tmrCompare.Enabled = False
        lstV.Visible = False
        trvCompare.Visible = False
        Default_Images()
        imgAbout.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgAboutb.bmp")
        lnPos.Left = imgAbout.Left
        SelDir = "About"
        frmAbout.Visible = True
        ' The About page has no document, so Save and New are disabled, and focus moves to imgDf.
        imgSave.Enabled = False
        imgNew.Enabled = False
        imgDf.Focus()
    End Sub
End Class
