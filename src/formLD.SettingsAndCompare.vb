' Event handlers for switching the form between its lessons, settings and comparison views,
' deleting the selected entry, and playing a Merlin script. They share form-level state: SelDir
' names the active view, the lnPos/lnPos2 marker lines sit under the selected tab image, and a
' bold lblSave font marks unsaved edits. Leaving a view with unsaved edits goes through AskSave,
' which reports the choice in MsgAns. The Initialization flag stops the combo-box change handlers
' from acting while Initialize_Settings refills those combos.
Partial Public Class formLD
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


    Private Sub imgLessons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgLessons.Click
        ' The marker line already sits under the Lessons image when that view is active, so a
        ' repeat click does nothing.
        If lnPos2.Left = imgLessons.Left Then Exit Sub
        ' A bold Save label marks unsaved changes, so this asks only when the label is bold.
        If lblSave.Font.Bold = True Then
            ' AskSave leaves the answer in MsgAns. Yes saves first, No drops the unsaved mark by
            ' restoring the regular font, and Cancel stays in the current view.
            Call AskSave("", 4)
            If MsgAns = "Yes" Then
                Call imgSave_Click(sender, e)
            ElseIf MsgAns = "No" Then
                lblSave.Font = lblNew.Font
            ElseIf MsgAns = "Cancel" Then
                Exit Sub
            End If
        End If
        Call Default_Images_L()
        ' The "b" variant of the bitmap, taken from the current dreamscape folder, marks Lessons
        ' as the selected tab after Default_Images_L resets the images.
        imgLessons.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgLessonsb.bmp")
        SelDir = "Lessons"
        ' The lessons list takes over the exact bounds of rtfDreams, so it fills the same area on
        ' screen.
        lstCycles.Top = rtfDreams.Top
        lstCycles.Left = rtfDreams.Left
        lstCycles.Size = rtfDreams.Size
        lstCycles.Visible = True
        frmCycles.Visible = False
        lnPos2.Left = imgLessons.Left
        imgSave.Enabled = False
        imgNew.Enabled = False
        imgDelete.Enabled = False
        Call Initialize_Lessons()
    End Sub

    Private Sub imgDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgDelete.Click
        ' With On Error Resume Next, a failing statement is skipped and the next one runs. For
        ' example, the SelectedIndices(0) lookup fails when nothing is selected.
        On Error Resume Next
        If SelDir = "Lessons" Then Exit Sub
        If SelDir = "Cycles" Then
            ' The same index is removed from the data list and the display list, which keeps their
            ' rows parallel.
            lstCyclesData.Items.RemoveAt(lstCycles.SelectedIndices(0))
            lstCycles.Items.Remove(lstCycles.SelectedItems(0))
            ChangingCycle = True
            ' The editors are refilled from the last remaining row. Display columns 1–10 go to the
            ' text boxes, and the same columns of lstCyclesData go to the combos. Format with "0#"
            ' pads the day, so Val("7") becomes "07".
            txtDay.Text = Format(Val(lstCycles.Items(lstCycles.Items.Count - 1).Text), "0#")
            txtSleep.Text = lstCycles.Items(lstCycles.Items.Count - 1).SubItems(1).Text
            txtREM1.Text = lstCycles.Items(lstCycles.Items.Count - 1).SubItems(2).Text
            txtREM2.Text = lstCycles.Items(lstCycles.Items.Count - 1).SubItems(3).Text
            txtREM3.Text = lstCycles.Items(lstCycles.Items.Count - 1).SubItems(4).Text
            txtREM4.Text = lstCycles.Items(lstCycles.Items.Count - 1).SubItems(5).Text
            txtREM5.Text = lstCycles.Items(lstCycles.Items.Count - 1).SubItems(6).Text
            txtREM6.Text = lstCycles.Items(lstCycles.Items.Count - 1).SubItems(7).Text
            txtREM7.Text = lstCycles.Items(lstCycles.Items.Count - 1).SubItems(8).Text
            txtREM8.Text = lstCycles.Items(lstCycles.Items.Count - 1).SubItems(9).Text
            txtWake.Text = lstCycles.Items(lstCycles.Items.Count - 1).SubItems(10).Text
            cmbSleep.Text = lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems(1).Text
            cmbREM1.Text = lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems(2).Text
            cmbREM2.Text = lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems(3).Text
            cmbREM3.Text = lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems(4).Text
            cmbREM4.Text = lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems(5).Text
            cmbREM5.Text = lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems(6).Text
            cmbREM6.Text = lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems(7).Text
            cmbREM7.Text = lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems(8).Text
            cmbREM8.Text = lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems(9).Text
            cmbWake.Text = lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems(10).Text
            CurrDayCycle = 69
            ' Each row is recoloured to the normal scheme. A row whose text equals today's
            ' two-digit day, while CurrMonthCycle equals the list's Tag, sets CurrDayCycle to that
            ' row's index. Otherwise CurrDayCycle keeps the value set just above.
            For I = 0 To lstCycles.Items.Count - 1
                lstCycles.Items(I).BackColor = ScapeCBG
                lstCycles.Items(I).ForeColor = ScapeCH
                If lstCycles.Items(I).Text = Format(Now, "dd") Then
                    If CurrMonthCycle = lstCycles.Tag Then
                        CurrDayCycle = I
                    End If
                End If
            Next
            Me.Text = CurrDayCycle
            ' The last row is highlighted with inverted colours and selected, so it matches the
            ' values now in the editors.
            lstCycles.Items(lstCycles.Items.Count - 1).BackColor = ScapeCH
            lstCycles.Items(lstCycles.Items.Count - 1).ForeColor = ScapeCBG
            lstCycles.Items(lstCycles.Items.Count - 1).Selected = True
            ChangingCycle = False
            ' The deletion is only in the lists, so the bold Save label marks it as unsaved.
            lblSave.Font = New Font(lblNew.Font, FontStyle.Bold)
            Exit Sub
        End If
        ' Every view other than Cycles deletes the file named by lblDreamTitle, and only after the
        ' user confirms.
        Call AskSave("Are you sure you want to delete '" & lblDreamTitle.Text & "'?", 3)
        If MsgAns = "Yes" Then
            If SelDir = "Dreams" Then
                ' Dream files are stored under two folder levels taken from CurrDate: characters
                ' 7–10, then characters 4–5.
                Kill(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2) & "\" & lblDreamTitle.Text)
                CurrDream = ""
                Call Initialize_Dreams()
            ElseIf SelDir = "Checks" Then
                Kill(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & lblDreamTitle.Text)
                I = 0
                ' Checks is cleared from index 0 up to the first empty entry, and
                ' Initialize_Checks then reloads it.
                Do Until Checks(I) = ""
                    Checks(I) = ""
                    I = I + 1
                Loop
                Call Initialize_Checks()
            ElseIf SelDir = "Incubation" Then
                Kill(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & lblDreamTitle.Text)
                Call Initialize_Incubation()
            ElseIf SelDir = "Meditation" Then
                Kill(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\" & lblDreamTitle.Text)
                Call Initialize_Meditation()
            Else
                ' Any other view keeps its files in a folder of the same name directly under the
                ' dreamer's folder.
                Kill(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & lblDreamTitle.Text)
                Call Initialize_Dir()
            End If
        End If

    End Sub

    Private Sub imgMerlin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgMerlin.Click
        Merlin.SoundEffectsOn = True
        If Not Merlin.Visible Then Merlin.Show()
        rtfMerlin.Tag = "cim"
        ' The script file picked in cmbMerlin is loaded as plain text. Resetting MerlinTick and
        ' starting tmrMerlin makes its playback begin from the start.
        rtfMerlin.LoadFile(Dir_LD & "Languages\" & Lang & "\Merlin\" & cmbMerlin.Text, RichTextBoxStreamType.PlainText)
        MerlinTick = 0
        tmrMerlin.Enabled = True
    End Sub

    Private Sub lblCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCompare.Click
        Call Compare_Dreams()
    End Sub


    Private Function Initialize_Settings()
        cmbSearch.Items.Clear()
        cmbSearch.Text = ""
        ' While this flag is set, the combo SelectedIndexChanged handlers exit at once, so
        ' refilling the lists does not switch language or dreamscape.
        Initialization = True
        cmbLanguages.Items.Clear()
        ' A first Dir$ call with a path starts the listing, and each later argument-less call
        ' returns the next name until it returns an empty string.
        Ldata = Dir$(Dir_LD & "Languages\", FileAttribute.Directory)
        Do Until Ldata = ""
            cmbLanguages.Items.Add(Ldata)
            Ldata = Dir$()
        Loop
        cmbLanguages.Text = Lang
        cmbDreamScapes.Items.Clear()
        Ldata = Dir$(Dir_LD & "DreamScapes\", FileAttribute.Directory)
        Do Until Ldata = ""
            cmbDreamScapes.Items.Add(Ldata)
            Ldata = Dir$()
        Loop
        cmbDreamScapes.Text = DreamScape
        cmbMerlin.Items.Clear()
        Ldata = Dir$(Dir_LD & "Languages\" & Lang & "\Merlin\*.*")
        ' The combo shows the first script name found, or stays empty when the folder has no
        ' files.
        cmbMerlin.Text = Ldata
        Do Until Ldata = ""
            cmbMerlin.Items.Add(Ldata)
            Ldata = Dir$()
        Loop
        ' The per-dreamer Settings file is read in a fixed order: the language first, then the
        ' dreamscape. Only the combo texts change, not Lang or DreamScape.
        FileOpen(1, Dir_LD & "Dreamers\" & LDreamer & "\Settings", OpenMode.Input)
        Input(1, Ldata)
        cmbLanguages.Text = Ldata
        Input(1, Ldata)
        cmbDreamScapes.Text = Ldata
        FileClose(1)
        ' Once the flag is cleared, later selections by the user take effect.
        Initialization = False
    End Function

    Private Sub cmbDreamScapes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDreamScapes.SelectedIndexChanged
        If Initialization Then Exit Sub
        On Error Resume Next
        ' If the image load fails, On Error Resume Next lets the handler finish anyway.
        DreamScape = cmbDreamScapes.SelectedItem
        Call Initialize_DreamScape()
        ' The highlighted Settings image is reloaded from the newly chosen dreamscape folder.
        imgSettings.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgSettingsb.bmp")
    End Sub

    Private Sub cmbLanguages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLanguages.SelectedIndexChanged
        If Initialization Then Exit Sub
        Lang = cmbLanguages.SelectedItem
        Call Initialize_Language()
    End Sub

    Private Sub imgSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgSettings.Click
        ' lnPos marks the selected tab for this group of images, so clicking the already-active
        ' Settings image does nothing.
        If lnPos.Left = imgSettings.Left Then Exit Sub
        On Error Resume Next
        If lblSave.Font.Bold = True Then
            Call AskSave("", 4)
            If MsgAns = "Yes" Then
                Call imgSave_Click(sender, e)
            ElseIf MsgAns = "No" Then
                lblSave.Font = lblNew.Font
            ElseIf MsgAns = "Cancel" Then
                Exit Sub
            End If
        End If
        Call Default_Images()
        imgSettings.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgSettingsb.bmp")
        frmSettings.Visible = True
        frmSettingsHeader.Visible = True
        lstCycles.Visible = False
        frmCycles.Visible = False
        trvDreams.CheckBoxes = False
        SelDir = "Settings"
        lnPos.Left = imgSettings.Left
        imgNew.Enabled = False
        imgSave.Enabled = False
        ' Initialize_Settings runs last, after the settings panels are visible and SelDir is
        ' already "Settings".
        Call Initialize_Settings()
    End Sub

    Private Sub imgCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgCompare.Click
        Call Compare_Dreams()
    End Sub

    Private Function Compare_Dreams()
        ' Comparing starts only from the Dreams view; in any other view the call does nothing.
        If SelDir = "Dreams" Then
            cmbSearch.Items.Clear()
            frmCompare.Visible = True
            imgExitCompare.Visible = True
            trvCompare.Nodes.Clear()
            ' The dream text is copied into rtfSearch with the selection on its first character.
            ' The scan counters are zeroed, and tmrCompare then drives the comparison.
            rtfSearch.Text = rtfDreams.Text
            rtfSearch.SelectionStart = 0
            rtfSearch.SelectionLength = 1
            Chkr = 0
            ComparePos = 0
            CResults = 0
            TResults = 0
            lstV.Clear()
            tmrCompare.Enabled = True
            ' The Processing animation plays only when Speaking is false.
            If Not Speaking Then Merlin.Play("Processing")
            ' With SelDir set to "Compare", a second call does nothing until another view is
            ' chosen.
            SelDir = "Compare"
            imgNew.Enabled = False
            imgSave.Enabled = False
            imgDelete.Enabled = False
        End If
    End Function

End Class
