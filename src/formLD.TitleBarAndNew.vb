Partial Public Class formLD
    Inherits System.Windows.Forms.Form

    Private Sub imgExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgExit.Click
        ' A bold save label is this form's marker for unsaved changes, so the prompt appears only
        ' when something is pending.
        Dim Shown As Boolean
        'Save Current Changes
        If lblSave.Font.Bold = True Then
            'Ask to save dream changes
            Call AskSave("", 4)
            If MsgAns = "Yes" Then
                Call imgSave_Click(sender, e)
            ElseIf MsgAns = "Cancel" Then
                ' Cancel leaves before the agent is hidden or any settings are written, so the
                ' program keeps running unchanged.
                Exit Sub
            End If
        End If
        'Unload Merlin, keeping whether he was shown for the next start
        Shown = Merlin.Visible
        Call Merlin.Hide()
        ' End below stops the process without the form's normal closing, so the tray icon is
        ' hidden here so it does not linger in the notification area.
        tskIcon.Visible = False

        'Save Liquid Dream Preferences
        FileOpen(1, Dir_LD & "Dreamers\" & LDreamer & "\" & "Settings", OpenMode.Output)

        'General
        Write(1, Lang)
        ' The order of these writes is the Settings file format; the reader must take the fields
        ' in the same order, so new fields belong at the end.
        Write(1, DreamScape)
        Write(1, Merlin.Left)
        Write(1, Merlin.Top)
        Write(1, Shown)
        Write(1, MeLeft)
        Write(1, MeTop)
        Write(1, MeWidth)
        Write(1, MeHeight)
        Write(1, Me.WindowState)
        Write(1, ln4.Left)

        'Cycles
        Write(1, CurrCharacter)
        Write(1, CurrTheme)
        Write(1, CurrAnchor)
        Write(1, CurrLocation)
        Write(1, CurrObject)
        'Dreamscope

        Write(1, txtOpacity.Text)
        Write(1, txtRCI.Text)
        Write(1, cmbGraph.Text)
        'Write number of times the program has been loaded
        Write(1, LoadedTimes + 1)

        ' The file must be closed before End, which terminates at once; otherwise buffered values
        ' may never reach disk.
        FileClose(1)

        End

    End Sub
    Private Sub imgExit_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgExit.MouseEnter
        ' A DreamScape that lacks this bitmap simply keeps the current image instead of raising an
        ' error on hover.
        On Error Resume Next
        imgExit.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\" & "imgExitb.bmp")
    End Sub
    Private Sub imgExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgExit.MouseLeave
        On Error Resume Next
        imgExit.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\" & "imgExita.bmp")
    End Sub
    Private Sub imgMax_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgMax.MouseEnter
        On Error Resume Next
        If Me.WindowState = FormWindowState.Maximized Then
            ' Suffixes: a is normal and b is hover for the restored window; c is normal and d is
            ' hover for the maximized one.
            imgMax.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\" & "imgMaxd.bmp")
        Else
            imgMax.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\" & "imgMaxb.bmp")
        End If
    End Sub
    Private Sub imgMax_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgMax.MouseLeave
        On Error Resume Next
        If Me.WindowState = FormWindowState.Maximized Then
            imgMax.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\" & "imgMaxc.bmp")
        Else
            imgMax.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\" & "imgMaxa.bmp")
        End If
    End Sub
    ''' <summary>
    ''' Unlike the hover handlers, this has no error trap, so a missing bitmap raises an error here
    ''' after the window state has already changed.
    ''' </summary>
    Private Sub imgMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgMax.Click
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
            imgMax.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\" & "imgMaxa.bmp")
        Else
            Me.WindowState = FormWindowState.Maximized
            imgMax.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\" & "imgMaxc.bmp")
        End If
    End Sub
    ''' <summary>
    ''' Loads a script as plain text and restarts the reading timer at tick 0. A script that cannot
    ''' be read starts nothing, so the last one is not read again in its place.
    ''' </summary>
    Private Function Merlin_Load(ByVal Path As String) As Object
        'Merlin_ReadTheCycle
        On Error Resume Next
        rtfMerlin.LoadFile(Path, RichTextBoxStreamType.PlainText)
        If Err.Number <> 0 Then Exit Function
        rtfMerlin.Tag = "cim"
        MerlinTick = 0
        tmrMerlin.Enabled = True
    End Function
    ''' <summary>
    ''' CurrDayCycle 69 means no row of the month's cycle is today's; the cycle handlers set it to today's row.
    ''' </summary>
    Private Sub tmrLD_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLD.Tick

        'Do only if a day cycle is defined
        If CurrMonthCycle <> "" And CurrDayCycle < 69 Then

            'Check cycle data for the selected month/day only if not in the cycles structure
            If CurrMonthCycle <> lstCycles.Tag Then
                If SelDir <> "Cycles" And SelDir <> "Lessons" Then
                    Call Load_Cycle(CurrMonthCycle)
                Else
                    Exit Sub
                End If
            End If

            'Merlin
            'IF THERE IS A CYCLE READ IT, AGENT IS READING DREAMERS INFORMATION, THEN READ CYCLE
            For I = 1 To 10
                ' Subitems 1 to 10 are sleep, REM1 to REM8 and wake; lstCyclesData holds the
                ' script for each moment at the same row and subitem.
                If Format(Now, "HH:mm") = lstCycles.Items(CurrDayCycle).SubItems(I).Text Then
                    rtfMerlin.Tag = "cim"
                    'Filter by Moment

                    'Incubation
                    If Mid(lstCyclesData.Items(CurrDayCycle).SubItems(I).Text, 1, 10) = "Incubation" Then
                        Call Merlin_Load(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Incubation\" & Mid(lstCyclesData.Items(CurrDayCycle).SubItems(I).Text, 13, Len(lstCyclesData.Items(CurrDayCycle).SubItems(I).Text) - 12))
                    End If
                    'Meditation
                    If Mid(lstCyclesData.Items(CurrDayCycle).SubItems(I).Text, 1, 10) = "Meditation" Then
                        Call Merlin_Load(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Meditation\" & Mid(lstCyclesData.Items(CurrDayCycle).SubItems(I).Text, 13, Len(lstCyclesData.Items(CurrDayCycle).SubItems(I).Text) - 12))
                    End If

                    'Checks and Experiments
                    If Mid(lstCyclesData.Items(CurrDayCycle).SubItems(I).Text, 1, 5) = "Check" Then
                        ' "Check" is 5 letters plus 2 separators, so the name starts at character
                        ' 8.
                        Call Merlin_Load(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\" & Mid(lstCyclesData.Items(CurrDayCycle).SubItems(I).Text, 8, Len(lstCyclesData.Items(CurrDayCycle).SubItems(I).Text) - 7))
                    End If

                End If
            Next
        End If
    End Sub
    Private Sub imgMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
    Private Sub imgMin_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgMin.MouseEnter
        On Error Resume Next
        imgMin.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\" & "imgMinb.bmp")
    End Sub
    Private Sub imgMin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgMin.MouseLeave
        On Error Resume Next
        imgMin.Image = Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\" & "imgMina.bmp")
    End Sub
    Private Sub lblTitle_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitle.DoubleClick
        Call imgMax_Click(sender, e)
    End Sub
    Private Sub imgNew_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNew.MouseEnter
        lblNew.ForeColor = ScapeCH
    End Sub
    Private Sub imgNew_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNew.MouseLeave
        lblNew.ForeColor = ScapeCN
    End Sub
    Private Sub imgNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNew.Click
        Dim NDreamer As String
        Dim NFolder, NFile As String
        Dim IExists As Boolean
        Dim Counter As Integer
        On Error Resume Next

        'Save Current Changes
        If SelDir <> "Cycles" Then
            If lblSave.Font.Bold = True Then
                'Ask to save dream changes
                Call AskSave("", 4)
                If MsgAns = "Yes" Then
                    Call imgSave_Click(sender, e)
                ElseIf MsgAns = "No" Then
                    lblSave.Font = lblNew.Font
                ElseIf MsgAns = "Cancel" Then
                    Exit Sub
                End If
            End If
        End If
        'NO Curr Files selected, SO NEW 
        If SelDir = "Dreams" Then

            'Dream files name is 2 digit day
            CurrDream = Mid(Format(Now, "dd"), 1, 2) & "  Untitled"
            'Find new Dream File
            Counter = 0

            ' CurrDate must hold the year at characters 7 to 10 and the month at 4 to 5. Taken
            ' names advance as "Untitled 1", "Untitled 2" and so on.
            While Dir(Dir_LD & "Dreamers\" & LDreamer & "\" & "Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2) & "\" & CurrDream) <> ""
                Counter += 1
                CurrDream = Mid(Format(Now, "dd"), 1, 2) & "  Untitled " & Counter
            End While

            'Dreams
            'Save as new file the 2 digit day of the current day its gonna be saved in default day selected in dreamscope
            lblDreamTitle.Text = CurrDream
            rtfSave.Clear()
            rtfDreams.Clear()
            ' Writing the empty file claims the name on disk before the dream list is rebuilt.
            rtfDreams.SaveFile(Dir_LD & "Dreamers\" & LDreamer & "\" & "Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2) & "\" & CurrDream, RichTextBoxStreamType.PlainText)
            Call Initialize_Dreams()

            'Cycles
        ElseIf SelDir = "Cycles" Then
            ' Held true until the row is fully built and selected, then reset below.
            ChangingCycle = True

            'Array cycles by day
            'Use "Tag" to mark those cycles days already in Dreamscope
            lstCycles.BeginUpdate()

            ' With nothing selected this index fails, and On Error Resume Next skips the line.
            lstCycles.Items(lstCycles.SelectedIndices(0)).Selected = False

            ' Ten empty subitems give indices 1 to 10, the same range the timer scans.
            lstCycles.Items.Add(Format(Now, "dd"))
            lstCycles.Items(lstCycles.Items.Count - 1).Selected = True
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add("")

            lstCyclesData.Items.Add(Format(Now, "dd"))
            ' Indexed by lstCycles' count, so both lists must stay the same length with rows in
            ' step.
            lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems.Add("")
            lstCyclesData.Items(lstCycles.Items.Count - 1).SubItems.Add("")

            'switch to textbox
            txtDay.Text = Format(Now, "dd")
            txtSleep.Text = Format(Now, "HH:mm")
            Call imgCalculate_Click(sender, e)

            'wake
            If lstCycles.Items.Count >= 2 Then txtWake.Text = lstCycles.Items(lstCycles.Items.Count - 2).SubItems(1).Text

            'Date
            lstCycles.Items(lstCycles.Items.Count - 1).Text = txtDay.Text

            'sleep
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems(1).Text = txtSleep.Text
            'rem1
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems(2).Text = txtREM1.Text
            'rem2
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems(3).Text = txtREM2.Text
            'rem3
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems(4).Text = txtREM3.Text
            'rem4
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems(5).Text = txtREM4.Text
            'rem5
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems(6).Text = txtREM5.Text
            'rem6
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems(7).Text = txtREM6.Text
            'rem7
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems(8).Text = txtREM7.Text
            'rem8
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems(9).Text = txtREM8.Text
            'wake
            lstCycles.Items(lstCycles.Items.Count - 1).SubItems(10).Text = txtWake.Text

            'Select Current day of Month Cycle
            CurrDayCycle = 69
            ' Every row is reset to normal colours; the last row for today is made current, but
            ' only when the list holds the current month cycle.
            For I = 0 To lstCycles.Items.Count - 1
                lstCycles.Items(I).BackColor = ScapeCBG
                lstCycles.Items(I).ForeColor = ScapeCH
                If lstCycles.Items(I).Text = Format(Now, "dd") Then
                    If CurrMonthCycle = lstCycles.Tag Then CurrDayCycle = I
                End If
            Next
            ' The new row is shown as selected by swapping the foreground and background colours.
            lstCycles.Items(lstCycles.Items.Count - 1).BackColor = ScapeCH
            lstCycles.Items(lstCycles.Items.Count - 1).ForeColor = ScapeCBG

            lstCycles.EndUpdate()

            lblSave.Font = New Font(lblNew.Font, FontStyle.Bold)
            ChangingCycle = False

            'Dreamers
        ElseIf SelDir = "Dreamers" Then
            Counter = 0
            ' The search is case-insensitive and retries "Day Sleeper", "Day Sleeper 1", and so on
            ' until no folder of that name exists.
            NDreamer = "Day Sleeper"
            'Look For Default Dreamer [(Day Sleeper(.ini)]
            IExists = True
            While IExists
                IExists = False
                ' Dir with the Directory attribute also returns plain files, so a file of the same
                ' name also counts as taken.
                Ldata = Dir(Dir_LD & "Dreamers\", FileAttribute.Directory)
                While Ldata <> ""
                    If UCase(NDreamer) = UCase(Ldata) Then IExists = True
                    Ldata = Dir()
                End While
                'If Exists then advance name to find a new name for default dreamer
                If IExists Then
                    Counter += 1
                    'SET Default dreamer
                    NDreamer = "Day Sleeper " & Counter
                End If
            End While

            'Deselect all nodes
            For I = 0 To trvDreams.GetNodeCount(False) - 1
                trvDreams.Nodes(I).BackColor = ScapeCBG
                trvDreams.Nodes(I).ForeColor = ScapeCH
            Next

            'Add a new Dreamer Files for it inc Day_Sleeper
            trvDreams.Nodes.Add(NDreamer)

            trvDreams.Nodes(trvDreams.GetNodeCount(False) - 1).BackColor = ScapeCH
            trvDreams.Nodes(trvDreams.GetNodeCount(False) - 1).ForeColor = ScapeCBG

            Call Dreamer_Files(NDreamer)

        Else 'Insert LUCID PHASE

            'Deselect all nodes
            For I = 0 To trvDreams.GetNodeCount(False) - 1
                trvDreams.Nodes(I).BackColor = ScapeCBG
                trvDreams.Nodes(I).ForeColor = ScapeCH
            Next

            trvDreams.EndUpdate()

            ' The new file takes the first free name, "New X", then "New X 1" and so on, as a new
            ' dream does, so no saved file is emptied. Lucid files lie under Lucid.
            NFolder = Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\"
            If SelDir = "Incubation" Or SelDir = "Meditation" Or SelDir = "Checks" Then NFolder = Dir_LD & "Dreamers\" & LDreamer & "\Lucid\" & SelDir & "\"
            NFile = "New " & SelDir
            Counter = 0
            While Dir(NFolder & NFile) <> ""
                Counter += 1
                NFile = "New " & SelDir & " " & Counter
            End While

            'Add a new node for the new file
            trvDreams.Nodes.Add(NFile)

            trvDreams.Nodes(trvDreams.GetNodeCount(False) - 1).BackColor = ScapeCH
            trvDreams.Nodes(trvDreams.GetNodeCount(False) - 1).ForeColor = ScapeCBG


            lblDreamTitle.Text = NFile
            rtfSave.Clear()
            rtfDreams.Clear()

            'New Lucid File
            rtfDreams.SaveFile(NFolder & NFile, RichTextBoxStreamType.PlainText)
        End If

    End Sub
    ''' <summary>
    ''' Builds a new dreamer folder from the Standard template. Because errors are skipped, existing
    ''' folders and missing template files do not stop the rest.
    ''' </summary>
    Private Function Dreamer_Files(ByVal NDreamer As String) As Object
        '-Create New Dreamers Inner Directories as:
        On Error Resume Next
        ' MkDir needs the parent folder first, so the dreamer folder and then Lucid must come
        ' before their subfolders.
        MkDir(Dir_LD & "Dreamers\" & NDreamer)
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\Anchors")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\Characters")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\" & "Dreams")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\Locations")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\Lucid")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\" & "Lucid\Checks")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\" & "Lucid\Cycles")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\" & "Lucid\Files")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\" & "Lucid\Incubation")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\" & "Lucid\Meditation")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\Objects")
        MkDir(Dir_LD & "Dreamers\" & NDreamer & "\Themes")

        '-Create Dreamer Setting file on new directory:

        'Copy The Main Settings File From Standard Directory
        FileCopy(Dir_LD & "Dreamers\" & "Standard\" & "Settings", Dir_LD & "Dreamers\" & NDreamer & "\" & "Settings")

        'Copy All Dreamer Related Data From Standard Directory

        'Anchors
        FileCopy(Dir_LD & "Dreamers\" & "Standard\" & "Anchors\" & "Anchors", Dir_LD & "Dreamers\" & NDreamer & "\" & "Anchors\" & "Anchors")

        'Characters
        FileCopy(Dir_LD & "Dreamers\" & "Standard\" & "Characters\" & "Characters", Dir_LD & "Dreamers\" & NDreamer & "\" & "Characters\" & "Characters")

        'Locations
        FileCopy(Dir_LD & "Dreamers\" & "Standard\" & "Locations\" & "Locations", Dir_LD & "Dreamers\" & NDreamer & "\" & "Locations\" & "Locations")

        'Objects
        FileCopy(Dir_LD & "Dreamers\" & "Standard\" & "Objects\" & "Objects", Dir_LD & "Dreamers\" & NDreamer & "\" & "Objects\" & "Objects")

        'Themes
        FileCopy(Dir_LD & "Dreamers\" & "Standard\" & "Themes\" & "Themes", Dir_LD & "Dreamers\" & NDreamer & "\" & "Themes\" & "Themes")

    End Function
    Private Sub imgSave_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgSave.MouseEnter
        lblSave.ForeColor = ScapeCH
    End Sub
    Private Sub imgSave_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgSave.MouseLeave
        lblSave.ForeColor = ScapeCN
    End Sub
End Class
