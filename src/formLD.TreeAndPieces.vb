' The form's tree-view selection handler loads the chosen entry's plain-text file into rtfDreams,
' using the folder layout of the category held in SelDir. It copies the loaded text into rtfSave,
' and the TextChanged handler compares against that copy to bold lblSave when there are unsaved
' edits. The label ln4 acts as a draggable splitter, and Resize_Text lays the panels out around
' its position. The category image handlers work in two ways: in Compare mode they file the
' checked compare-tree entries into a category folder; otherwise they offer to save pending edits,
' then switch SelDir and refresh the directory and images in that order.
Option Strict Off
Option Explicit On
Partial Public Class formLD
	Inherits System.Windows.Forms.Form
#Region " TreeView Click Routine "
    Private Sub trvDreams_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvDreams.AfterSelect
        ' ****************************************************************************************
        '   procedure name:     Tree View Selected Node
        '   date:               9/11/2002
        '   abstract:           Used to set selected node anchor varaibles
        '
        'This prevents execution of the TreeView Click Routine when Lucid Dream II is launched
        If Initialization = True Then Exit Sub
        'Empty the Search list
        cmbSearch.Items.Clear()
        ' The search box is emptied on every selection, so results from a previous node never
        ' carry over to the new one.
        cmbSearch.Text = ""
        'Execution Subroutine code if this is NOT the initialization process
        Dim X As Integer
        Dim Z As Integer
        Dim Y As Integer
        Dim YY As Integer
        ' Dream nodes are three levels deep: a four-character year, a two-character month, then
        ' dream files. The handler tells them apart only by the length of the node text.
        If SelDir = "Dreams" Then
            'Reset Other Tree View Nodes
            For X = 0 To trvDreams.GetNodeCount(False) - 1
                ' Every level is set back to the default colours first, so that only the node
                ' highlighted further down stands out.
                trvDreams.Nodes(X).BackColor = ScapeCBG : trvDreams.Nodes(X).ForeColor = ScapeCH
                For Y = 0 To trvDreams.Nodes(X).GetNodeCount(False) - 1
                    For YY = 0 To trvDreams.Nodes(X).Nodes(Y).GetNodeCount(False) - 1
                        trvDreams.Nodes(X).Nodes(Y).Nodes(YY).BackColor = ScapeCBG
                        trvDreams.Nodes(X).Nodes(Y).Nodes(YY).ForeColor = ScapeCH
                    Next YY
                Next Y
            Next X
            'Load dream into Text Window
            If Len(trvDreams.SelectedNode.Text) > 4 Then
                ' A node text longer than four characters is treated as a dream file, and its path
                ' is built as year folder, month folder, then file name.
                rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & trvDreams.SelectedNode.Parent.Parent.Text & "\" & trvDreams.SelectedNode.Parent.Text & "\" & trvDreams.SelectedNode.Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
                ' rtfSave keeps the text as it was loaded, and rtfDreams_TextChanged compares
                ' against it to decide whether the entry has unsaved edits.
                rtfSave.Text = rtfDreams.Text
                ' CurrDate always points at the first day of the dream's month. For example, a
                ' dream under month "MM" and year "YYYY" gives "01/MM/YYYY".
                CurrDate = "01" & "/" & trvDreams.SelectedNode.Parent.Text & "/" & trvDreams.SelectedNode.Parent.Parent.Text
                CurrDream = trvDreams.SelectedNode.Text
                lblDreamTitle.Text = CurrDream
            ElseIf Len(trvDreams.SelectedNode.Text) = 2 Then
                ' Selecting a month node expands it and opens its last child dream, so a dream is
                ' shown even though no file was clicked.
                trvDreams.SelectedNode.Expand()
                rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & trvDreams.SelectedNode.Parent.Text & "\" & trvDreams.SelectedNode.Text & "\" & trvDreams.SelectedNode.LastNode.Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
                rtfSave.Text = rtfDreams.Text
                CurrDream = trvDreams.SelectedNode.LastNode.Text
                lblDreamTitle.Text = CurrDream
                CurrDate = "01" & "/" & trvDreams.SelectedNode.Text & "/" & trvDreams.SelectedNode.Parent.Text
                ' The child dream is shown in inverted colours, and Exit Sub skips the final block
                ' so the month node itself stays unhighlighted. Year nodes match neither branch
                ' and only get the final highlight.
                trvDreams.SelectedNode.LastNode().BackColor = ScapeCH
                trvDreams.SelectedNode.LastNode().ForeColor = ScapeCBG
                Exit Sub
            End If
        ElseIf SelDir = "Lucidity" Then
            ' Lucidity entries come from the shared language folder rather than the dreamer's
            ' folder, and the TextChanged handler never flags them as unsaved.
            rtfDreams.LoadFile(Dir_LD & "Languages\" & Lang & "\Lucidity\" & trvDreams.SelectedNode.Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
            rtfSave.Text = rtfDreams.Text
            lblDreamTitle.Text = trvDreams.SelectedNode.Text
        ElseIf SelDir = "Lessons" Then
            ' The Lessons tree has two levels, so only those two are reset.
            For X = 0 To trvDreams.GetNodeCount(False) - 1
                For Z = 0 To trvDreams.Nodes(X).GetNodeCount(False) - 1
                    trvDreams.Nodes(X).Nodes(Z).BackColor = ScapeCBG
                    trvDreams.Nodes(X).Nodes(Z).ForeColor = ScapeCH
                Next Z
            Next X
            ' Only two-character child nodes count as lessons, and Comprehend_Lessons receives the
            ' parent text and the node text. The title joins both with lblLessons' caption.
            If Len(trvDreams.SelectedNode.Text) = 2 Then
                lblDreamTitle.Text = trvDreams.SelectedNode.Parent.Text & "\" & trvDreams.SelectedNode.Text & " " & lblLessons.Text
                Comprehend_Lessons(trvDreams.SelectedNode.Parent.Text, trvDreams.SelectedNode.Text)
            End If
        ElseIf SelDir = "Checks" Or SelDir = "Incubation" Or SelDir = "Meditation" Then
            ' Checks, Incubation and Meditation share one layout, a flat folder named after SelDir
            ' under the dreamer's Lucid folder.
            rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & trvDreams.SelectedNode.Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
            rtfSave.Text = rtfDreams.Text
            lblDreamTitle.Text = trvDreams.SelectedNode.Text
        ElseIf SelDir = "Cycles" Then
            'Show Slide Show
            If Len(trvDreams.SelectedNode.Text) <> 4 Then
                Load_Cycle(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & trvDreams.SelectedNode.Parent.Text & "\" & trvDreams.SelectedNode.Text)
                'Reset Other Tree View Nodes
                For X = 0 To trvDreams.GetNodeCount(False) - 1
                    For Y = 0 To trvDreams.Nodes(X).GetNodeCount(False) - 1
                        trvDreams.Nodes(X).Nodes(Y).BackColor = ScapeCBG
                        trvDreams.Nodes(X).Nodes(Y).ForeColor = ScapeCH
                    Next Y
                Next X
                lblDreamTitle.Text = trvDreams.SelectedNode.Parent.Text & "\" & trvDreams.SelectedNode.Text
            End If
        ElseIf SelDir = "Characters" Then
            'Load Character into Text Window
            CurrCharacter = trvDreams.SelectedNode.Text
            ' Characters, Anchors, Themes, Locations and Objects all follow the same pattern. The
            ' node name is stored in the matching Curr variable, and the file is loaded from the
            ' folder named by SelDir directly under the dreamer's folder.
            rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & trvDreams.SelectedNode.Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
            rtfSave.Text = rtfDreams.Text
            lblDreamTitle.Text = trvDreams.SelectedNode.Text
        ElseIf SelDir = "Anchors" Then
            'Load Anchor into Text Window
            CurrAnchor = trvDreams.SelectedNode.Text
            rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & trvDreams.SelectedNode.Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
            rtfSave.Text = rtfDreams.Text
            lblDreamTitle.Text = trvDreams.SelectedNode.Text
        ElseIf SelDir = "Themes" Then
            'Load Theme into Text Window
            CurrTheme = trvDreams.SelectedNode.Text
            rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & trvDreams.SelectedNode.Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
            rtfSave.Text = rtfDreams.Text
            lblDreamTitle.Text = trvDreams.SelectedNode.Text
        ElseIf SelDir = "Locations" Then
            'Load Location into Text Window
            CurrLocation = trvDreams.SelectedNode.Text
            rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & trvDreams.SelectedNode.Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
            rtfSave.Text = rtfDreams.Text
            lblDreamTitle.Text = trvDreams.SelectedNode.Text
        ElseIf SelDir = "Objects" Then
            'Load Object into Text Window
            CurrObject = trvDreams.SelectedNode.Text
            rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & trvDreams.SelectedNode.Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
            rtfSave.Text = rtfDreams.Text
            lblDreamTitle.Text = trvDreams.SelectedNode.Text
        End If
        ' Only the top level is reset here, because deeper levels were already reset in the
        ' category branches above.
        For X = 0 To trvDreams.GetNodeCount(False) - 1
            trvDreams.Nodes(X).BackColor = ScapeCBG
            trvDreams.Nodes(X).ForeColor = ScapeCH
        Next X
        ' The selection is marked by swapping the background and text colours.
        trvDreams.SelectedNode.BackColor = ScapeCH
        trvDreams.SelectedNode.ForeColor = ScapeCBG

    End Sub
#End Region
#Region " RichTextDreams TextChanged "
    ''' <summary>
    ''' lblSave's bold font is the form's unsaved-changes flag, and the category image handlers read
    ''' it to decide whether to prompt.
    ''' </summary>
    Private Sub rtfDreams_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtfDreams.TextChanged

        ' Loading suppresses the check while text is being put into the box by code rather than
        ' typed.
        If Loading = True Then
            Exit Sub
        End If
        If SelDir = "Lucidity" Then
            Exit Sub
        End If
        ' Text that matches the copy taken at load time restores the normal font, so undoing an
        ' edit by hand also clears the flag.
        If rtfSave.Text = rtfDreams.Text Then
            lblSave.Font = lblNew.Font
        Else
            lblSave.Font = New System.Drawing.Font(lblNew.Font, System.Drawing.FontStyle.Bold)
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Tag = 1 marks the splitter as held down, and ln4_MouseMove only drags while the mouse button
    ''' is held.
    ''' </summary>
    Private Sub ln4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ln4.MouseDown
        ln4.Tag = 1
    End Sub
    Private Sub ln4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ln4.MouseUp
        ln4.Tag = 0
        ' The panels are laid out once, when the splitter is released, not on every move.
        Resize_Text()
    End Sub
    ''' <summary>
    ''' Every position is derived from ln4.Left and the form Width, and the function is called only
    ''' for these side effects. For example, with Width 800 and ln4.Left 200, rtfDreams starts at
    ''' 205 and is 575 wide.
    ''' </summary>
    Private Function Resize_Text()
        trvDreams.Width = ln4.Left - 5
        rtfDreams.Left = ln4.Left + 5
        rtfDreams.Width = Width - ln4.Left - 25
        frmCompare.Left = ln4.Left + 15
        frmCompare.Width = Width - ln4.Left - 23
        lstCycles.Left = ln4.Left + 5
        lstCycles.Width = Width - ln4.Left - 25
        ' lstV is sized from frmCompare's width, which must be set first on the line above.
        lstV.Width = frmCompare.Width - 200
        frmCycles.Left = ln4.Left + 15
        frmCycles.Width = Width - ln4.Left - 25
        Graph.Left = ln4.Left + 5
        Graph.Width = Width - ln4.Left - 25
        lblDreamTitle.Left = ln4.Left + 5
        lblDreamTitle.Width = Width - ln4.Left - 25
        imgBack.Left = ln4.Left + 10
        ' The playback images are lined up to the right of the splitter, offset by the widths of
        ' the images before them.
        imgPlay.Left = ln4.Left + 12 + imgBack.Width
        imgPause.Left = ln4.Left + 12 + imgBack.Width
        imgStop.Left = ln4.Left + 12 + imgStop.Width + imgStop.Width
        imgForward.Left = ln4.Left + 12 + imgStop.Width + imgStop.Width + imgStop.Width
        frmDreams.Refresh()
    End Function
    Private Sub ln4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ln4.MouseMove
        'Check if the mouse button has been moved down on this control
        If ln4.Tag = 1 Then
            ' RSize1 = 0 means no start point has been taken yet, so move events pair up: one
            ' records the X position and the next applies the distance moved.
            If RSize1 = 0 Then
                RSize1 = System.Windows.Forms.Form.MousePosition.X
                Exit Sub
            Else
                ' For example, RSize1 = 500 and a current X of 480 give RSize2 = 20, so the
                ' splitter moves 20 pixels left and RSize1 is cleared for the next pair.
                RSize2 = RSize1 - System.Windows.Forms.Form.MousePosition.X
                'Change the position of the splitter label
                ln4.Left = ln4.Left - RSize2
                RSize1 = 0
                'Refresh the label
                ln4.Refresh()
            End If
        End If
    End Sub
#Region " Label Options "
    Private Sub lblDreamTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDreamTitle.Click
        'Execute checks when we left single click on Dream Titles
        'Click on the Label
        txtDreamTitle.Location = lblDreamTitle.Location
        txtDreamTitle.Size = lblDreamTitle.Size
        txtDreamTitle.Text = lblDreamTitle.Text
        txtDreamTitle.Visible = True
        txtDreamTitle.SelectAll()
        txtDreamTitle.Focus()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
#End Region
#Region " Game Pieces "
    Private Sub imgCharacters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgCharacters.Click
        ' lnPos sits under the selected category image, so clicking the category that is already
        ' active does nothing.
        If lnPos.Left = imgCharacters.Left Then Exit Sub
        ' On Error Resume Next lets any failed step fall through, and Err.Number is checked after
        ' each save.
        On Error Resume Next
        If SelDir = "Compare" Then
            'Save To Character Directory
            For I = 0 To trvCompare.GetNodeCount(False) - 1
                If trvCompare.Nodes(I).Checked = True Then
                    rtfSearch.Text = trvCompare.Nodes(I).Text
                    Err.Clear()
                    rtfSearch.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Characters\" & trvCompare.Nodes(I).Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
                    If Err.Number = 0 Then
                        trvCompare.Nodes.RemoveAt(I)
                        I = I - 1
                    End If
                End If
                If I >= trvCompare.GetNodeCount(False) - 1 Then
                    Exit Sub
                End If
            Next I
            ' Compare mode only files entries here and never switches the active category.
            Exit Sub
        Else
            'Check if our label is bold
            'because we made a change to the text
            If lblSave.Font.Bold = True Then
                ' AskSave fills MsgAns. Yes saves through imgSave_Click, No discards the unsaved
                ' flag, and Cancel leaves the current category selected.
                AskSave("", 4)
                If MsgAns = "Yes" Then
                    imgSave_Click(sender, e)
                ElseIf MsgAns = "No" Then
                    Me.lblSave.Font = lblNew.Font

                ElseIf MsgAns = "Cancel" Then
                    Exit Sub
                End If
            End If
        End If
        'Select a Game Piece
        lnPos.Left = imgCharacters.Left
        ' SelDir is changed before Initialize_Dir and Default_Images run, so both see the new
        ' category.
        SelDir = "Characters"
        Initialize_Dir()
        Default_Images()
        ' The highlighted image comes from the current DreamScape folder and replaces the one
        ' Default_Images just set.
        imgCharacters.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgCharactersb.bmp")
    End Sub
    ''' <summary>
    ''' Works the same way as imgCharacters_Click, but uses the Themes folder and category.
    ''' </summary>
    Private Sub imgThemes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgThemes.Click
        If lnPos.Left = imgThemes.Left Then Exit Sub
        On Error Resume Next
        If SelDir = "Compare" Then
            'Save To Theme Directory
            For I = 0 To trvCompare.GetNodeCount(False) - 1
                If trvCompare.Nodes(I).Checked = True Then
                    rtfSearch.Text = trvCompare.Nodes(I).Text
                    Err.Clear()
                    rtfSearch.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Themes\" & trvCompare.Nodes(I).Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
                    If Err.Number = 0 Then
                        trvCompare.Nodes.RemoveAt(I)
                        I = I - 1
                    End If
                End If
                If I >= trvCompare.GetNodeCount(False) - 1 Then
                    Exit Sub
                End If
            Next I
            Exit Sub
        Else
            'Check if our label is bold
            'because we made a change to the text
            If lblSave.Font.Bold = True Then
                AskSave("", 4)
                If MsgAns = "Yes" Then
                    imgSave_Click(sender, e)
                ElseIf MsgAns = "No" Then
                    Me.lblSave.Font = lblNew.Font

                ElseIf MsgAns = "Cancel" Then
                    Exit Sub
                End If
            End If
        End If
        'Select a Game Piece
        lnPos.Left = imgThemes.Left
        SelDir = "Themes"
        Initialize_Dir()
        Default_Images()
        Default_Images()
        imgThemes.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgThemesb.bmp")

    End Sub
    ''' <summary>
    ''' Works the same way as imgCharacters_Click, but uses the Anchors folder and category.
    ''' </summary>
    Private Sub imgAnchors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgAnchors.Click
        If lnPos.Left = imgAnchors.Left Then Exit Sub
        On Error Resume Next
        If SelDir = "Compare" Then
            'Save To Anchor Directory
            For I = 0 To trvCompare.GetNodeCount(False) - 1
                If trvCompare.Nodes(I).Checked = True Then
                    rtfSearch.Text = trvCompare.Nodes(I).Text
                    Err.Clear()
                    rtfSearch.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Anchors\" & trvCompare.Nodes(I).Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
                    If Err.Number = 0 Then
                        trvCompare.Nodes.RemoveAt(I)
                        I = I - 1
                    End If
                End If
                If I >= trvCompare.GetNodeCount(False) - 1 Then
                    Exit Sub
                End If
            Next I
            Exit Sub
        Else
            'Check if our label is bold
            'because we made a change to the text
            If lblSave.Font.Bold = True Then
                AskSave("", 4)
                If MsgAns = "Yes" Then
                    imgSave_Click(sender, e)
                ElseIf MsgAns = "No" Then
                    Me.lblSave.Font = lblNew.Font

                ElseIf MsgAns = "Cancel" Then
                    Exit Sub
                End If
            End If
        End If
        'Select a Game Piece
        lnPos.Left = imgAnchors.Left
        SelDir = "Anchors"
        Initialize_Dir()
        Default_Images()
        imgAnchors.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgAnchorsb.bmp")

    End Sub
    ''' <summary>
    ''' Works the same way as imgCharacters_Click, but uses the Locations folder and category.
    ''' </summary>
    Private Sub imgLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgLocations.Click
        If lnPos.Left = imgLocations.Left Then Exit Sub
        On Error Resume Next
        If SelDir = "Compare" Then
            'Save To Location Directory
            For I = 0 To trvCompare.GetNodeCount(False) - 1
                If trvCompare.Nodes(I).Checked = True Then
                    rtfSearch.Text = trvCompare.Nodes(I).Text
                    Err.Clear()
                    rtfSearch.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\Locations\" & trvCompare.Nodes(I).Text, System.Windows.Forms.RichTextBoxStreamType.PlainText)
                    If Err.Number = 0 Then
                        trvCompare.Nodes.RemoveAt(I)
                        I = I - 1
                    End If
                End If
                If I >= trvCompare.GetNodeCount(False) - 1 Then
                    Exit Sub
                End If
            Next I
            Exit Sub
        Else
            'Check if our label is bold
            'because we made a change to the text
            If lblSave.Font.Bold = True Then
                AskSave("", 4)
                If MsgAns = "Yes" Then
                    imgSave_Click(sender, e)
                ElseIf MsgAns = "No" Then
                    Me.lblSave.Font = lblNew.Font

                ElseIf MsgAns = "Cancel" Then
                    Exit Sub
                End If
            End If
        End If
        'Select a Game Piece
        lnPos.Left = imgLocations.Left
        SelDir = "Locations"
        Initialize_Dir()
        Default_Images()
        imgLocations.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgLocationsb.bmp")

    End Sub
#End Region
End Class
