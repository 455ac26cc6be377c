' Handles the form's toolbar: hover handlers switch each caption's color between ScapeCH and
' ScapeCN, and click handlers move between sections. Section state is kept in SelDir, in the Left
' position of the marker lines lnPos and lnPos2, and in lblSave's bold font, which flags unsaved
' edits. A section switch checks that flag, asks through AskSave and reads the answer from MsgAns,
' and calls imgSave_Click if the answer is Yes. It then resets the toolbar with Default_Images and
' loads the chosen section's highlighted bitmap. Bitmaps come from the active DreamScape folder:
' names ending in "a" are the plain state and names ending in "b" the selected or hovered state.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Threading
Imports System.Convert
Imports System.IO

Imports System.DirectoryServices
Imports System.String
Imports AxMSChart20Lib
Imports MSChart20Lib

Partial Public Class formLD
    Inherits System.Windows.Forms.Form

    'Calls Dreamscape color from Module1 when mouse goes over a label (MouseEnter)
    Private Sub imgDreams_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgDreams.MouseEnter
        ' Only the caption's ForeColor changes; the matching MouseLeave handler puts ScapeCN back,
        ' and every toolbar image below follows the same Enter/Leave pairing.
        Me.lblDreams.ForeColor = ScapeCH
    End Sub

    Private Sub imgDreams_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgDreams.MouseLeave
        Me.lblDreams.ForeColor = ScapeCN
    End Sub

    Private Sub imgCharacters_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCharacters.MouseEnter
        Me.lblCharacters.ForeColor = ScapeCH
    End Sub

    Private Sub imgCharacters_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCharacters.MouseLeave
        Me.lblCharacters.ForeColor = ScapeCN
    End Sub

    Private Sub imgThemes_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgThemes.MouseEnter
        Me.lblThemes.ForeColor = ScapeCH
    End Sub

    Private Sub imgThemes_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgThemes.MouseLeave
        Me.lblThemes.ForeColor = ScapeCN
    End Sub

    Private Sub imgAnchors_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAnchors.MouseEnter
        Me.lblAnchors.ForeColor = ScapeCH
    End Sub

    Private Sub imgAnchors_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAnchors.MouseLeave
        Me.lblAnchors.ForeColor = ScapeCN
    End Sub

    Private Sub imgLocations_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLocations.MouseEnter
        Me.lblLocations.ForeColor = ScapeCH
    End Sub

    Private Sub imgLocations_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLocations.MouseLeave
        Me.lblLocations.ForeColor = ScapeCN
    End Sub

    Private Sub imgObjects_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgObjects.MouseEnter
        Me.lblObjects.ForeColor = ScapeCH
    End Sub

    Private Sub imgObjects_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgObjects.MouseLeave
        Me.lblObjects.ForeColor = ScapeCN
    End Sub

    ''' <summary>
    ''' The Lucid image toggles the submenu whose images (Lucidity, Cycles, Checks, Incubation,
    ''' Meditation, Lessons) get the same hover pairs below.
    ''' </summary>
    Private Sub imgLucid_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLucid.MouseEnter
        Me.lblLucid.ForeColor = ScapeCH
    End Sub

    Private Sub imgLucid_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLucid.MouseLeave
        Me.lblLucid.ForeColor = ScapeCN
    End Sub

    Private Sub imgSettings_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSettings.MouseEnter
        Me.lblSettings.ForeColor = ScapeCH
    End Sub

    Private Sub imgSettings_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSettings.MouseLeave
        Me.lblSettings.ForeColor = ScapeCN
    End Sub

    Private Sub imgAbout_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAbout.MouseEnter
        Me.lblAbout.ForeColor = ScapeCH
    End Sub

    Private Sub imgAbout_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAbout.MouseLeave
        Me.lblAbout.ForeColor = ScapeCN
    End Sub

    Private Sub imgLucidity_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLucidity.MouseEnter
        Me.lblLucidity.ForeColor = ScapeCH
    End Sub

    Private Sub imgLucidity_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLucidity.MouseLeave
        Me.lblLucidity.ForeColor = ScapeCN
    End Sub

    Private Sub imgCycles_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCycles.MouseEnter
        Me.lblCycles.ForeColor = ScapeCH
    End Sub

    Private Sub imgCycles_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCycles.MouseLeave
        Me.lblCycles.ForeColor = ScapeCN
    End Sub

    Private Sub imgChecks_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgChecks.MouseEnter
        Me.lblChecks.ForeColor = ScapeCH
    End Sub

    Private Sub imgChecks_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgChecks.MouseLeave
        Me.lblChecks.ForeColor = ScapeCN
    End Sub

    Private Sub imgIncubation_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgIncubation.MouseEnter
        Me.lblIncubation.ForeColor = ScapeCH
    End Sub

    Private Sub imgIncubation_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgIncubation.MouseLeave
        Me.lblIncubation.ForeColor = ScapeCN
    End Sub

    Private Sub imgMeditation_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgMeditation.MouseEnter
        Me.lblMeditation.ForeColor = ScapeCH
    End Sub

    Private Sub imgMeditation_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgMeditation.MouseLeave
        Me.lblMeditation.ForeColor = ScapeCN
    End Sub

    Private Sub imgLessons_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLessons.MouseEnter
        Me.lblLessons.ForeColor = ScapeCH
    End Sub

    Private Sub imgLessons_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLessons.MouseLeave
        Me.lblLessons.ForeColor = ScapeCN
    End Sub

    Private Sub imgDelete_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgDelete.MouseEnter
        On Error Resume Next
        ' Hover swaps the delete button's picture rather than a caption color, loading the "b"
        ' bitmap on enter and the "a" bitmap on leave. If the bitmap file is missing, On Error
        ' Resume Next skips the assignment, so the current picture stays.
        Me.imgDelete.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgDeleteb.bmp")
    End Sub

    Private Sub imgDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgDelete.MouseLeave
        On Error Resume Next
        Me.imgDelete.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgDeletea.bmp")
    End Sub

    Private Sub imgSearch_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSearch.MouseEnter
        Me.lblSearch.ForeColor = ScapeCH '...for images & labels attached
    End Sub

    Private Sub imgSearch_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSearch.MouseLeave
        Me.lblSearch.ForeColor = ScapeCN
    End Sub

    ''' <summary>
    ''' The caption handles hover itself as well as its image, so the highlight stays on while the
    ''' pointer moves from the icon onto the text.
    ''' </summary>
    Private Sub lblSearch_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSearch.MouseEnter
        Me.lblSearch.ForeColor = ScapeCH
    End Sub

    Private Sub lblSearch_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSearch.MouseLeave
        Me.lblSearch.ForeColor = ScapeCN
    End Sub

    Private Sub imgGraph_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgGraph.MouseEnter
        Me.lblGraph.ForeColor = ScapeCH
    End Sub

    Private Sub imgGraph_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgGraph.MouseLeave
        Me.lblGraph.ForeColor = ScapeCN
    End Sub

    ''' <summary>
    ''' Same image-plus-caption hover pairing as Search, so either control lights the Graph caption.
    ''' </summary>
    Private Sub lblGraph_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblGraph.MouseEnter
        Me.lblGraph.ForeColor = ScapeCH
    End Sub

    Private Sub lblGraph_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblGraph.MouseLeave
        Me.lblGraph.ForeColor = ScapeCN
    End Sub

    Private Sub imgCompare_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCompare.MouseEnter
        Me.lblCompare.ForeColor = ScapeCH
    End Sub

    Private Sub imgCompare_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCompare.MouseLeave
        Me.lblCompare.ForeColor = ScapeCN
    End Sub

    ''' <summary>
    ''' Compare follows the same pairing; each Leave restores ScapeCN even if the pointer moves
    ''' straight onto the partner control, whose Enter then sets ScapeCH again.
    ''' </summary>
    Private Sub lblCompare_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCompare.MouseEnter
        Me.lblCompare.ForeColor = ScapeCH
    End Sub

    Private Sub lblCompare_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCompare.MouseLeave
        Me.lblCompare.ForeColor = ScapeCN
    End Sub

    Private Sub imgSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSave.Click
        '... saves changes based on current directory
        On Error Resume Next
        ' For dreams, the folder comes from CurrDate by position: characters 7 to 10 become the
        ' year folder and characters 4 and 5 the month folder. For a value laid out as dd/MM/yyyy
        ' this gives Dreams\yyyy\MM\title, and the file name is the title shown in lblDreamTitle.
        If SelDir = "Dreams" Then
            Me.rtfDreams.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid$(CurrDate, 7, 4) & "\" & Mid$(CurrDate, 4, 2) & "\" & Me.lblDreamTitle.Text, RichTextBoxStreamType.PlainText)
        ElseIf SelDir = "Incubation" Or SelDir = "Meditation" Or SelDir = "Checks" Then
            ' These three lucid sections share one tree under the dreamer's Lucid folder, with
            ' SelDir itself used as the subfolder name.
            Me.rtfDreams.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" + SelDir & "\" & Me.lblDreamTitle.Text, RichTextBoxStreamType.PlainText)
        ElseIf SelDir = "Lucidity" Then
            ' Lucidity text is stored per language under Languages\Lang, not per dreamer, so an
            ' edit here applies to every dreamer using that language.
            Me.rtfDreams.SaveFile(Dir_LD & "Languages\" & Lang & "\Lucidity\" & Me.lblDreamTitle.Text, RichTextBoxStreamType.PlainText)
        ElseIf SelDir = "Cycles" Then
            ' Output mode truncates the file named in lstCycles.Tag, and the loop rewrites it in
            ' full from the list. Each row becomes 11 Write records: the date with a "D" prefix,
            ' then ten stage records (S, 1N to 8N, W). Each stage record joins the lstCycles cell,
            ' the stage tag, two spaces and the lstCyclesData cell at the same row and column.
            FileOpen(1, Me.lstCycles.Tag, OpenMode.Output)
            ' lstCyclesData is read with lstCycles' row index, so both lists must hold matching
            ' rows with at least 11 columns each. A short row raises an error that On Error Resume
            ' Next passes over, and the Err check after the branches then keeps the unsaved flag
            ' set.
            For I = 0 To lstCycles.Items.Count - 1
                Write(1, "D" & Me.lstCycles.Items(I).Text) 'Date
                ' Example: a lstCycles cell "x" with a lstCyclesData cell "y" is written as the
                ' quoted field "xS  y". Write quotes each string and separates records with commas
                ' or line ends.
                Write(1, Me.lstCycles.Items(I).SubItems(1).Text & "S" & "  " & Me.lstCyclesData.Items(I).SubItems(1).Text) 'S
                Write(1, Me.lstCycles.Items(I).SubItems(2).Text & "1N" & "  " & Me.lstCyclesData.Items(I).SubItems(2).Text) '1N
                Write(1, Me.lstCycles.Items(I).SubItems(3).Text & "2N" & "  " & Me.lstCyclesData.Items(I).SubItems(3).Text) '2N
                Write(1, Me.lstCycles.Items(I).SubItems(4).Text & "3N" & "  " & Me.lstCyclesData.Items(I).SubItems(4).Text) '3N
                Write(1, Me.lstCycles.Items(I).SubItems(5).Text & "4N" & "  " & Me.lstCyclesData.Items(I).SubItems(5).Text) '4N
                Write(1, Me.lstCycles.Items(I).SubItems(6).Text & "5N" & "  " & Me.lstCyclesData.Items(I).SubItems(6).Text) '5N
                Write(1, Me.lstCycles.Items(I).SubItems(7).Text & "6N" & "  " & Me.lstCyclesData.Items(I).SubItems(7).Text) '6N
                Write(1, Me.lstCycles.Items(I).SubItems(8).Text & "7N" & "  " & Me.lstCyclesData.Items(I).SubItems(8).Text) '7N
                Write(1, Me.lstCycles.Items(I).SubItems(9).Text & "8N" & "  " & Me.lstCyclesData.Items(I).SubItems(9).Text) '8N
                Write(1, Me.lstCycles.Items(I).SubItems(10).Text & "W" & "  " & Me.lstCyclesData.Items(I).SubItems(10).Text) 'W
            Next I
            ' File number 1 is hard-coded, so this must close before anything else in the form
            ' opens number 1 again.
            FileClose(1)
        ElseIf SelDir = "Dreamers" Then ' <---This settings is specific to dreamers and saves to dream dir of the dreamer not project
            ' Here lblDreamTitle holds a dreamer name, so the Settings file goes into that
            ' dreamer's own folder and not under LDreamer. The two Write calls store the chosen
            ' language and then the dreamscape, in that order.
            FileOpen(1, Dir_LD + "Dreamers\" + Me.lblDreamTitle.Text + "\Settings", OpenMode.Output)
            Write(1, (Me.cmbLanguages.SelectedItem))
            Write(1, (Me.cmbDreamScapes.SelectedItem))
            FileClose(1)
        ElseIf SelDir = "Settings" Then
        Else
            ' Any other section name maps directly to a folder under the current dreamer, named
            ' exactly as SelDir.
            Me.rtfDreams.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\" + SelDir & "\" & Me.lblDreamTitle.Text, RichTextBoxStreamType.PlainText)
        End If
        ' A bold Save label marks unsaved changes, and the section switches read it to decide
        ' whether to ask. Copying lblNew's font clears it, once the save went through.
        If Err.Number <> 0 Then Exit Sub
        ' rtfSave gets a copy of the text just written, so it mirrors the last saved content of
        ' the editor.
        Me.rtfSave.Text = Me.rtfDreams.Text
        Me.lblSave.Font = Me.lblNew.Font 'turns bold name off
    End Sub

    Private Sub imgDreams_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgDreams.Click
        ' lnPos sits under the active section; if it is already at the Dreams image, the click
        ' does nothing and no save prompt appears.
        If Me.lnPos.Left = Me.imgDreams.Left Then Exit Sub

        On Error Resume Next
        ' AskSave returns its choice through the shared MsgAns. Yes saves through the same handler
        ' as the toolbar button, No drops the edits by unbolding the Save caption, and Cancel
        ' leaves before any state changes, so the current section stays open.
        If Me.lblSave.Font.Bold = True Then
            AskSave("", 4)
            If MsgAns = "Yes" Then
                '... saves changes
                imgSave_Click(sender, e)
            ElseIf MsgAns = "No" Then
                Me.lblSave.Font = Me.lblNew.Font
            ElseIf MsgAns = "Cancel" Then
                Exit Sub
            End If
        End If
        Me.frmLucid.Visible = False
        Me.cmbSearch.Items.Clear()
        Me.cmbSearch.Text = ""
        ' SelDir must be set before Initialize_Dreams and before any later save, because
        ' imgSave_Click picks its target path from it.
        SelDir = "Dreams"
        Me.lnPos.Left = Me.imgDreams.Left
        Initialize_Dreams()
        ' Default_Images resets every main toolbar image to its "a" bitmap. It must run before the
        ' highlighted "b" bitmap is loaded, or that highlight would be overwritten.
        Default_Images()
        Me.imgDreams.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgDreamsb.bmp")
    End Sub

    ''' <summary>
    ''' Puts the form back in its base layout for the main sections. It hides the graph, settings,
    ''' cycles and about panels, reloads the plain bitmaps, turns on tree checkboxes and re-enables
    ''' the Save, New and Delete buttons. With On Error Resume Next, a missing bitmap leaves that
    ''' image unchanged and the remaining steps still run.
    ''' </summary>
    Private Function Default_Images()
        On Error Resume Next
        Me.Graph.Visible = False
        Me.imgExitGraph.Visible = False
        Me.cmbGraph.Visible = False
        Me.imgCharacters.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgCharactersa.bmp")
        Me.imgDreams.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgDreamsa.bmp")
        Me.imgThemes.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgThemesa.bmp")
        Me.imgAnchors.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgAnchorsa.bmp")
        Me.imgLocations.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgLocationsa.bmp")
        Me.imgObjects.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgObjectsa.bmp")
        Me.imgLucid.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgLucida.bmp")
        Me.imgSettings.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgSettingsa.bmp")
        Me.imgAbout.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgAbouta.bmp")
        Me.trvDreams.CheckBoxes = True
        Me.frmSettingsHeader.Visible = False
        Me.lstCycles.Visible = False
        Me.frmCycles.Visible = False
        Me.frmSettings.Visible = False
        Me.frmAbout.Visible = False
        Me.imgSave.Enabled = True
        Me.imgNew.Enabled = True
        Me.imgDelete.Enabled = True '... resets the form back to default state
        Me.rtfDreams.Focus() 'sets focus to textbox so text is ready for typing
    End Function

    ''' <summary>
    ''' The lucid-submenu version of the reset: it closes the compare view and stops tmrCompare,
    ''' reloads the submenu's plain bitmaps, and turns tree checkboxes off, where Default_Images
    ''' turns them on.
    ''' </summary>
    Private Function Default_Images_L()
        On Error Resume Next
        Me.frmCompare.Visible = False
        Me.imgExitCompare.Visible = False
        Me.tmrCompare.Enabled = False
        Me.lstV.Visible = False
        Me.trvCompare.Visible = False
        Me.imgLucidity.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgLuciditya.bmp")
        Me.imgChecks.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgChecksa.bmp")
        Me.imgCycles.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgCyclesa.bmp")
        Me.imgIncubation.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgIncubationa.bmp")
        Me.imgMeditation.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgMeditationa.bmp")
        Me.imgLessons.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgLessonsa.bmp")
        Me.trvDreams.CheckBoxes = False
        Me.lstCycles.Visible = False
        Me.frmCycles.Visible = False
        Me.imgSave.Enabled = True
        Me.imgNew.Enabled = True
        Me.imgDelete.Enabled = True 'resets form back to default
        Me.rtfDreams.Focus() 'sets focus to textbox so text is ready for typing
    End Function

    Private Sub imgLucid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLucid.Click
        ' Compare mode is closed first, so its panels and timer are torn down before the save
        ' prompt and section change.
        If Me.lnPos.Left = Me.imgLucid.Left Then Exit Sub 'clicking on same sets off

        If SelDir = "Compare" Then imgExitCompare_Click(sender, Ee)
        ' Same save prompt as the Dreams switch; Cancel leaves lnPos, the panels and the images as
        ' they were.
        If Me.lblSave.Font.Bold = True Then
            AskSave("", 4)
            If MsgAns = "Yes" Then
                '... saves changes
                imgSave_Click(sender, e)
            ElseIf MsgAns = "No" Then
                Me.lblSave.Font = Me.lblNew.Font
            ElseIf MsgAns = "Cancel" Then
                Exit Sub
            End If
        End If
        Me.lnPos.Left = Me.imgLucid.Left
        Me.frmLucid.Visible = True
        Default_Images()
        Me.imgLucid.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgLucidb.bmp")
        ' lnPos2 remembers which lucid submenu was last selected, so reopening Lucid restores it;
        ' with no match, Lucidity is the default.
        If Me.lnPos2.Left = Me.imgCycles.Left Then 'If submenu is visible then show'
            ' lnPos2 is first moved to -69, a position that matches none of the submenu images.
            ' The re-invoked submenu handler then starts with no submenu marked as current before
            ' it marks its own.
            Me.lnPos2.Left = -69
            imgCycles_Click(sender, e)
        ElseIf Me.lnPos2.Left = Me.imgChecks.Left Then
            Me.lnPos2.Left = -69
            imgChecks_Click(sender, e)
        ElseIf Me.lnPos2.Left = Me.imgIncubation.Left Then
            Me.lnPos2.Left = -69
            imgIncubation_Click(sender, e)
        ElseIf Me.lnPos2.Left = Me.imgMeditation.Left Then
            Me.lnPos2.Left = -69
            imgMeditation_Click(sender, e)
        ElseIf Me.lnPos2.Left = Me.imgLessons.Left Then
            Me.lnPos2.Left = -69
            imgLessons_Click(sender, e)
        Else 'default to this if no submenu
            Me.lnPos2.Left = -69
            imgLucidity_Click(sender, e)
        End If
    End Sub

End Class
