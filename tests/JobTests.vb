Imports Liquid_Dream_II

''' <summary>One test for each use of the program, run through formLD.</summary>
Public Class JobTests

    ''' <summary>
    ''' Today's date as a four-digit year and two-digit month and day, read once when the class is
    ''' created; the asserts expect new dreams under Dreams/Y/M with names starting with D followed
    ''' by two spaces.
    ''' </summary>
    Private ReadOnly Y As String = Format(Now, "yyyy"), M As String = Format(Now, "MM"), D As String = Format(Now, "dd")

    ''' <summary>
    ''' Two new dreams on the same day must not collide: the second gets " 1" after "Untitled". The
    ''' month node then lists the welcome dream from the data copy ahead of both.
    ''' </summary>
    <Fact> Public Sub NewDream()
        Using H As New Harness()
            H.Run("imgNew_Click")
            H.Run("imgNew_Click")
            Assert.True(H.Exists("Dreams", Y, M, D & "  Untitled"))
            Assert.True(H.Exists("Dreams", Y, M, D & "  Untitled 1"))
            ' The title label follows the latest new dream, not the first.
            Assert.Equal(D & "  Untitled 1", H.Ctl(Of Label)("lblDreamTitle").Text)
            Assert.Equal({"00  Liquid Dream", D & "  Untitled", D & "  Untitled 1"}, H.Names(H.Node(Y, M)))
        End Using
    End Sub

    ''' <summary>
    ''' lblSave's bold font marks unsaved text: any edit sets it, and a save that writes the file
    ''' clears it.
    ''' </summary>
    <Fact> Public Sub EditAndSave()
        Using H As New Harness()
            H.Run("imgNew_Click")
            Dim Dream As RichTextBox = H.Ctl(Of RichTextBox)("rtfDreams")
            Dream.AppendText("I was flying over the sea.")
            Assert.True(H.Ctl(Of Label)("lblSave").Font.Bold)
            H.Run("imgSave_Click")
            Assert.False(H.Ctl(Of Label)("lblSave").Font.Bold)
            Assert.Equal("I was flying over the sea.", H.Read("Dreams", Y, M, D & "  Untitled").TrimEnd())
            ' Leaving the dream and selecting it again reloads it from its file, which proves the
            ' first save reached the disk and not just the box.
            H.Ctl(Of TreeView)("trvDreams").SelectedNode = H.Node(Y, M, "00  Liquid Dream")
            H.Ctl(Of TreeView)("trvDreams").SelectedNode = H.Node(Y, M, D & "  Untitled")
            Assert.Equal("I was flying over the sea.", Dream.Text)
            ' With the month's folder gone, the save has nowhere to write, and the test expects
            ' the label to stay bold so the change still shows as unsaved.
            Directory.Delete(Path.Combine(H.Dreamer, "Dreams", Y, M), True)
            Dream.AppendText(" Then I woke.")
            H.Run("imgSave_Click")
            Assert.True(H.Ctl(Of Label)("lblSave").Font.Bold)
        End Using
    End Sub

    ''' <summary>
    ''' Setup writes the June 2025 dreams before formLD starts, so the tree is built with them
    ''' already there.
    ''' </summary>
    <Fact> Public Sub OpenDreamOrMonth()
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("I fell down a well.", "Dreams", "2025", "06", "02  Falling")
                                          S.Write("Endless stairs.", "Dreams", "2025", "06", "09  Stairs")
                                      End Sub)
            Dim Tree As TreeView = H.Ctl(Of TreeView)("trvDreams")
            Tree.SelectedNode = H.Node("2025", "06", "02  Falling")
            Assert.Equal("I fell down a well.", H.Ctl(Of RichTextBox)("rtfDreams").Text)
            Assert.Equal("02  Falling", H.Ctl(Of Label)("lblDreamTitle").Text)
            ' A month node opens that month's last dream by name: "09  Stairs" sorts after "02
            ' Falling", which is why the Dir stub returns names in order.
            Tree.SelectedNode = H.Node(Y, M)
            Tree.SelectedNode = H.Node("2025", "06")
            Assert.Equal("09  Stairs", H.Ctl(Of Label)("lblDreamTitle").Text)
            Assert.Equal("Endless stairs.", H.Ctl(Of RichTextBox)("rtfDreams").Text)
        End Using
    End Sub

    ''' <summary>
    ''' Shared with other test classes. Clicking the title shows txtDreamTitle, and a rename can end
    ''' in two ways: Enter (character 13) in the box's KeyPress, or the box's Validated handler.
    ''' </summary>
    Friend Shared Sub Rename(ByVal H As Harness, ByVal Name As String, ByVal ByEnter As Boolean)
        H.Run("lblDreamTitle_Click")
        Dim Box As TextBox = H.Ctl(Of TextBox)("txtDreamTitle")
        Assert.True(Box.Visible)
        Box.Text = Name
        If ByEnter Then
            H.Run("txtDreamTitle_KeyPress", Box, New KeyPressEventArgs(ChrW(13)))
        Else
            H.Run("txtDreamTitle_Validated")
        End If
    End Sub

    <Fact> Public Sub RenameDreamPieceAndLesson()
        Using H As New Harness()
            ' Renaming a dream to its own name must still end the edit and hide the box.
            Rename(H, "00  Liquid Dream", True)
            Assert.False(H.Ctl(Of TextBox)("txtDreamTitle").Visible)
            ' A real rename moves the file, keeping its text, and the label shows the new name.
            Rename(H, D & "  Flying", True)
            Assert.False(H.Exists("Dreams", Y, M, "00  Liquid Dream"))
            Assert.StartsWith("Welcome", H.Read("Dreams", Y, M, D & "  Flying"))
            Assert.Equal(D & "  Flying", H.Ctl(Of Label)("lblDreamTitle").Text)
            ' In the Characters view the tree's only top node is the piece named "Characters".
            H.Run("imgCharacters_Click")
            Assert.Equal({"Characters"}, H.Names())
            ' This rename ends through Validated; it renames the file and must also update the
            ' CurrCharacter global.
            Rename(H, "Merlin", False)
            Assert.False(H.Exists("Characters", "Characters"))
            Assert.True(H.Exists("Characters", "Merlin"))
            Assert.Equal("Merlin", Harness.GetGlobal("CurrCharacter"))
            ' Renaming a new piece to a name already taken gives "Merlin 1", and the existing
            ' Merlin keeps its text.
            H.Run("imgNew_Click")
            Rename(H, "Merlin", True)
            Assert.Equal({"Merlin", "Merlin 1"}, H.Names())
            Assert.NotEqual("", H.Read("Characters", "Merlin"))
            H.Run("imgLucid_Click")
            ' Lessons live in the working folder under Languages/English/Lucidity, not in the
            ' dreamer's folder. The open lesson is "Dream recall"; renaming it to the taken "Lucid
            ' dreams" must create "Lucid dreams 1" and leave the other lesson's text unchanged.
            Dim Lessons As String = Path.Combine(H.Dir, "Languages", "English", "Lucidity")
            Dim Lucid As String = File.ReadAllText(Path.Combine(Lessons, "Lucid dreams"))
            Rename(H, "Lucid dreams", True)
            Assert.True(File.Exists(Path.Combine(Lessons, "Lucid dreams 1")))
            Assert.False(File.Exists(Path.Combine(Lessons, "Dream recall")))
            Assert.Equal(Lucid, File.ReadAllText(Path.Combine(Lessons, "Lucid dreams")))
        End Using
    End Sub

    ''' <summary>
    ''' Each Answer is queued before the click because the save prompt is modal and Run does not
    ''' return until it closes; the Harness timer answers it while it is open.
    ''' </summary>
    <Fact> Public Sub DeleteAsksFirst()
        Using H As New Harness()
            H.Run("imgNew_Click")
            H.Answer("No")
            H.Run("imgDelete_Click")
            Assert.True(H.Exists("Dreams", Y, M, D & "  Untitled"))
            H.Answer("Yes")
            H.Run("imgDelete_Click")
            ' Two prompts so far: the No that kept the file and the Yes that removed it.
            Assert.Equal(2, H.Asked)
            Assert.False(H.Exists("Dreams", Y, M, D & "  Untitled"))
            Assert.Equal({"00  Liquid Dream"}, H.Names(H.Node(Y, M)))
            ' Even with Yes queued, the month's only remaining dream is kept and shown. The queued
            ' answer may find no prompt to answer, and Dispose stops its timer.
            H.Answer("Yes")
            H.Run("imgDelete_Click")
            Assert.Equal({"00  Liquid Dream"}, H.Names(H.Node(Y, M)))
            Assert.StartsWith("Welcome", H.Ctl(Of RichTextBox)("rtfDreams").Text)
        End Using
    End Sub

    ''' <summary>
    ''' The same steps run for each of the five piece kinds. The view's top nodes are the kind's own
    ''' node and then its pieces, in the order they were made.
    ''' </summary>
    <Fact> Public Sub Pieces()
        Using H As New Harness()
            For Each Kind As String In {"Characters", "Themes", "Anchors", "Locations", "Objects"}
                H.Run("img" & Kind & "_Click")
                Assert.Equal(Kind, Harness.GetGlobal("SelDir"))
                Assert.Equal({Kind}, H.Names())
                Assert.Equal(Kind, H.Ctl(Of Label)("lblDreamTitle").Text)
                H.Run("imgNew_Click")
                Assert.Equal({Kind, "New " & Kind}, H.Names())
                H.Ctl(Of RichTextBox)("rtfDreams").AppendText("Seen in " & Kind)
                H.Run("imgSave_Click")
                Assert.Equal("Seen in " & Kind, H.Read(Kind, "New " & Kind).TrimEnd())
                ' A second new piece takes the " 1" suffix and must not overwrite the first one's
                ' saved text.
                H.Run("imgNew_Click")
                Assert.Equal({Kind, "New " & Kind, "New " & Kind & " 1"}, H.Names())
                Assert.Equal("Seen in " & Kind, H.Read(Kind, "New " & Kind).TrimEnd())
            Next
            ' The piece selected in a kind is remembered across a trip to Dreams and back, so its
            ' title and text reopen.
            H.Run("imgCharacters_Click")
            H.Ctl(Of TreeView)("trvDreams").SelectedNode = H.Node("New Characters")
            H.Run("imgDreams_Click")
            H.Run("imgCharacters_Click")
            Assert.Equal("New Characters", H.Ctl(Of Label)("lblDreamTitle").Text)
            Assert.Equal("Seen in Characters", H.Ctl(Of RichTextBox)("rtfDreams").Text.TrimEnd())
        End Using
    End Sub

    ''' <summary>
    ''' Setting Text directly counts as an edit, so each switch of view asks whether to save first.
    ''' </summary>
    <Fact> Public Sub SavePromptOnSwitch()
        Using H As New Harness()
            Dim Dream As RichTextBox = H.Ctl(Of RichTextBox)("rtfDreams")
            Dream.Text = "First."
            ' Cancel keeps the Dreams view and the edited text.
            H.Answer("Cancel")
            H.Run("imgCharacters_Click")
            Assert.Equal("Dreams", Harness.GetGlobal("SelDir"))
            Assert.Equal("First.", Dream.Text)
            ' No switches without writing: the file still holds its welcome text.
            H.Answer("No")
            H.Run("imgCharacters_Click")
            Assert.Equal("Characters", Harness.GetGlobal("SelDir"))
            Assert.StartsWith("Welcome", H.Read("Dreams", Y, M, "00  Liquid Dream"))
            H.Run("imgDreams_Click")
            Dream.Text = "Second."
            ' Yes writes the edit before the switch to Themes. That makes three prompts in all.
            H.Answer("Yes")
            H.Run("imgThemes_Click")
            Assert.Equal("Second.", H.Read("Dreams", Y, M, "00  Liquid Dream").TrimEnd())
            Assert.Equal(3, H.Asked)
        End Using
    End Sub

    <Fact> Public Sub SavePromptKeys()
        Using H As New Harness()
            ' Each pair is the key to press followed by the answer expected in MsgAns: y or Y for
            ' Yes, n or N for No, c or C for Cancel, Enter for Yes and Escape for Cancel. MsgAns
            ' is cleared first so an earlier answer cannot pass the check.
            For Each Pair In {"yYes", "YYes", "nNo", "NNo", "cCancel", "CCancel", ChrW(13) & "Yes", ChrW(27) & "Cancel"}
                Harness.SetGlobal("MsgAns", "")
                H.Answer("", Pair(0))
                H.Run("AskSave", "Save?", 4)
                Assert.Equal(Pair.Substring(1), Harness.GetGlobal("MsgAns"))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The open dream names both pieces written in Setup, one in each kind, so the search finds
    ''' two; "forest" matches in the same lowercase it was written in.
    ''' </summary>
    <Fact> Public Sub SearchPiecesAndDreams()
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("A wizard.", "Characters", "Merlin")
                                          S.Write("Tall trees.", "Locations", "forest")
                                          S.Write("Merlin again.", "Dreams", "2025", "06", "02  Old")
                                      End Sub)
            Dim Found As ComboBox = H.Ctl(Of ComboBox)("cmbSearch")
            H.Ctl(Of RichTextBox)("rtfDreams").Text = "I met Merlin in the forest."
            H.Run("imgSearch_Click")
            Assert.Equal("2 Elements Found", Found.Text)
            Assert.Contains("Merlin", Found.Items.Cast(Of Object)().Select(Function(I) CStr(I)))
            Assert.Contains("forest", Found.Items.Cast(Of Object)().Select(Function(I) CStr(I)))
            ' Saving puts "Merlin" into the current dream's file, so searching from the Merlin
            ' piece finds that dream and "02  Old". Dreams are listed as year\month\name.
            H.Run("imgSave_Click")
            H.Run("imgCharacters_Click")
            H.Ctl(Of TreeView)("trvDreams").SelectedNode = H.Node("Merlin")
            H.Run("lblSearch_Click")
            Assert.Equal("2 Dreams Found", Found.Text)
            Assert.Contains("2025\06\02  Old", Found.Items.Cast(Of Object)().Select(Function(I) CStr(I)))
        End Using
    End Sub

    ''' <summary>
    ''' Setup gives one dream that mentions Merlin and one that mentions no piece.
    ''' </summary>
    <Fact> Public Sub GraphDreamsAndPieces()
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("A wizard.", "Characters", "Merlin")
                                          S.Write("Merlin in the forest.", "Dreams", "2025", "06", "02  Wizard")
                                          S.Write("Nobody.", "Dreams", "2025", "06", "09  Empty")
                                      End Sub)
            Dim Chart As AxMSChart20Lib.AxMSChart = H.Ctl(Of AxMSChart20Lib.AxMSChart)("Graph")
            ' Only the ticked dreams are graphed: five rows, the first labelled Characters, and
            ' one column per dream, so Wizard counts 1 and Empty counts 0.
            H.Node("2025", "06", "02  Wizard").Checked = True
            H.Node("2025", "06", "09  Empty").Checked = True
            H.Run("imgGraph_Click")
            Assert.True(Chart.Visible)
            Assert.Equal({5, 2}, {Chart.RowCount, Chart.ColumnCount})
            Chart.Row = 1 : Chart.Column = 1
            Assert.Equal({"Characters", "02  Wizard", "1"}, {Chart.RowLabel, Chart.ColumnLabel, Chart.Data})
            Chart.Column = 2
            Assert.Equal({"09  Empty", "0"}, {Chart.ColumnLabel, Chart.Data})
            H.Run("imgExitGraph_Click")
            Assert.False(Chart.Visible)
            ' Graphing a piece swaps the axes. Rows are months, 2025-06 and the current month; the
            ' column is the piece; each cell counts its dreams in that month, and cmbSearch
            ' reports the one dream found.
            H.Run("imgCharacters_Click")
            H.Node("Merlin").Checked = True
            H.Run("lblGraph_Click")
            Assert.Equal({2, 1}, {Chart.RowCount, Chart.ColumnCount})
            Chart.Row = 1 : Chart.Column = 1
            Assert.Equal({"2025-06", "Merlin", "1"}, {Chart.RowLabel, Chart.ColumnLabel, Chart.Data})
            Chart.Row = 2
            Assert.Equal({Y & "-" & M, "0"}, {Chart.RowLabel, Chart.Data})
            Assert.Equal("1 Dream Found", H.Ctl(Of ComboBox)("cmbSearch").Text)
            ' Index 4 of cmbGraph gives VtChChartType3dBar, the fifth member of the enum.
            H.Ctl(Of ComboBox)("cmbGraph").SelectedIndex = 4
            Assert.Equal(MSChart20Lib.VtChChartType.VtChChartType3dBar, Chart.chartType)
            ' In the Cycles lesson the graph has a single column.
            H.Run("imgLucid_Click")
            H.Run("imgCycles_Click")
            H.Run("imgGraph_Click")
            Assert.Equal(1, Chart.ColumnCount)
        End Using
    End Sub

    ''' <summary>
    ''' The open text is replaced but not saved, so the welcome dream on disk scores 0% against it,
    ''' while "02  Quest" holds all three words and scores 100%.
    ''' </summary>
    <Fact> Public Sub CompareDreams()
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("A dragon in the castle by the forest.", "Dreams", "2025", "06", "02  Quest")
                                          S.Write("Sand and sea.", "Dreams", "2025", "06", "09  Beach")
                                      End Sub)
            H.Ctl(Of RichTextBox)("rtfDreams").Text = "forest castle dragon."
            H.Run("imgCompare_Click")
            Dim Scores As ListView = H.Ctl(Of ListView)("lstV")
            ' The comparison finishes later, so the test pumps messages until lstV shows. Sub-item
            ' 1 is the dream's path and sub-item 3 its score.
            Assert.True(H.Pump(Function() Scores.Visible))
            Dim Rows = Scores.Items.Cast(Of ListViewItem)().Select(Function(R) R.SubItems(1).Text & " " & R.SubItems(3).Text)
            Assert.Equal({"2025\06\02  Quest 100%", "2025\06\09  Beach 0%", Y & "\" & M & "\00  Liquid Dream 0%"}, Rows)
            Dim Found As ComboBox = H.Ctl(Of ComboBox)("cmbSearch")
            ' Only the dream with a match goes into cmbSearch.
            Assert.Equal({"2025\06\02  Quest -  18"}, Found.Items.Cast(Of String)())
            Assert.Equal("1 Dream Found", Found.Text)
            Dim Words As TreeView = H.Ctl(Of TreeView)("trvCompare")
            ' trvCompare lists the open text's words in their order, without the final full stop.
            Assert.Equal({"forest", "castle", "dragon"}, Words.Nodes.Cast(Of TreeNode)().Select(Function(N) N.Text))
            Words.Nodes(2).Checked = True
            H.Run("imgObjects_Click")
            Assert.Equal("dragon", H.Read("Objects", "dragon").TrimEnd())
            ' Ticking "dragon" and clicking Objects saves it as an Objects piece whose text is the
            ' word, and takes it off the list.
            Assert.Equal(2, Words.Nodes.Count)
            H.Run("imgExitCompare_Click")
            ' Leaving the comparison hides frmCompare and leaves SelDir at Dreams.
            Assert.False(H.Ctl(Of GroupBox)("frmCompare").Visible)
            Assert.Equal("Dreams", Harness.GetGlobal("SelDir"))
        End Using
    End Sub

    ''' <summary>
    ''' Setup makes a language "Other", an English copy whose "New" label reads "Fresh", and a
    ''' dreamscape "Day" whose settings file lists six colour names, White first.
    ''' </summary>
    <Fact> Public Sub Settings()
        Using H As New Harness(Setup:=Sub(S)
                                          Dim Other As String = Path.Combine(S.Dir, "Languages", "Other")
                                          FileIO.FileSystem.CopyDirectory(Path.Combine(S.Dir, "Languages", "English"), Other)
                                          File.WriteAllText(Path.Combine(Other, "Data.ldl"), File.ReadAllText(Path.Combine(Other, "Data.ldl")).Replace("""New""", """Fresh"""))
                                          Directory.CreateDirectory(Path.Combine(S.Dir, "DreamScapes", "Day"))
                                          File.WriteAllText(Path.Combine(S.Dir, "DreamScapes", "Day", "Settings.lds"), """White"",""Gray"",""Black"",""Gray"",""Gray"",""Gray""")
                                      End Sub)
            H.Run("imgSettings_Click")
            Assert.True(H.Ctl(Of GroupBox)("frmSettings").Visible)
            Dim Languages As ComboBox = H.Ctl(Of ComboBox)("cmbLanguages")
            Dim Scapes As ComboBox = H.Ctl(Of ComboBox)("cmbDreamScapes")
            ' Both lists hold the folder names: the new entries after English and Base.
            Assert.Equal({"English", "Other"}, Languages.Items.Cast(Of String)())
            Assert.Equal({"Base", "Day"}, Scapes.Items.Cast(Of String)())
            Assert.Equal({"Intro", "Tour"}, H.Ctl(Of ComboBox)("cmbMerlin").Items.Cast(Of String)())
            Assert.Equal("English", Languages.Text)
            ' Choosing a language relabels the form at once, and choosing a dreamscape recolours
            ' it at once.
            Languages.SelectedItem = "Other"
            Assert.Equal("Fresh", H.Ctl(Of Label)("lblNew").Text)
            Scapes.SelectedItem = "Day"
            Assert.Equal(Color.FromName("White"), H.Form.BackColor)
            Dim Opacity As TextBox = H.Ctl(Of TextBox)("txtOpacity")
            ' The opacity box is clamped to between 40 and 100 percent: 25 becomes 40 (Opacity
            ' 0.4) and 150 becomes 100 (Opacity 1).
            Opacity.Text = "25"
            Assert.Equal({"40", "0.4"}, {Opacity.Text, CStr(H.Form.Opacity)})
            Opacity.Text = "150"
            Assert.Equal({"100", "1"}, {Opacity.Text, CStr(H.Form.Opacity)})
        End Using
    End Sub

    ''' <summary>
    ''' The About page turns off New and Save and sets SelDir to "About".
    ''' </summary>
    <Fact> Public Sub About()
        Using H As New Harness()
            H.Run("imgAbout_Click")
            Assert.True(H.Ctl(Of GroupBox)("frmAbout").Visible)
            Assert.False(H.Ctl(Of PictureBox)("imgNew").Enabled)
            Assert.False(H.Ctl(Of PictureBox)("imgSave").Enabled)
            Assert.Equal("About", Harness.GetGlobal("SelDir"))
        End Using
    End Sub

    <Fact> Public Sub WindowStatesLayoutAndBorders()
        Using H As New Harness()
            H.Run("imgMin_Click")
            ' Window state changes arrive as messages, so each check pumps for up to three
            ' seconds.
            Assert.True(H.Pump(Function() H.Form.WindowState = FormWindowState.Minimized, 3000))
            H.Form.WindowState = FormWindowState.Normal
            Assert.True(H.Pump(Function() H.Form.WindowState = FormWindowState.Normal, 3000))
            ' imgMax's own click; Mono's WindowState never reports Maximized here (see README).
            H.Run("lblTitle_DoubleClick")
            Assert.True(H.Pump(Function() H.Form.Size = Screen.PrimaryScreen.Bounds.Size, 3000))
            ' At full screen the layout is worked from the form's width: frmDreams is 18 pixels
            ' narrower, rtfDreams 225 narrower, and imgExit ends 5 pixels from the right edge.
            Dim Width As Integer = H.Form.Width
            Assert.Equal(Width - 18, H.Ctl(Of GroupBox)("frmDreams").Width)
            Assert.Equal(Width - 200 - 25, H.Ctl(Of RichTextBox)("rtfDreams").Width)
            Assert.Equal(Width - 5, H.Ctl(Of PictureBox)("imgExit").Right)
            Dim Splitter As Label = H.Ctl(Of Label)("ln4")
            ' A drag of ln4 is mouse down, moves at screen x 500 and then 560, and mouse up. The
            ' splitter ends at Left 260, with trvDreams 5 pixels short of it (255) and rtfDreams
            ' starting 5 past it (265).
            H.Run("ln4_MouseDown", Splitter, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            Cursor.Position = New Point(500, 400)
            H.Run("ln4_MouseMove", Splitter, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            Cursor.Position = New Point(560, 400)
            H.Run("ln4_MouseMove", Splitter, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            H.Run("ln4_MouseUp", Splitter, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            Assert.Equal(260, Splitter.Left)
            Assert.Equal(255, H.Ctl(Of TreeView)("trvDreams").Width)
            Assert.Equal(265, H.Ctl(Of RichTextBox)("rtfDreams").Left)
            ' FormHotspot gives 13 two pixels in from the top-left corner, 17 two pixels in from
            ' the bottom-right corner, and 1 inside the form.
            Assert.Equal(13L, H.Run("FormHotspot", 2L, 2L))
            Assert.Equal(17L, H.Run("FormHotspot", CLng(Width - 2), CLng(H.Form.Height - 2)))
            Assert.Equal(1L, H.Run("FormHotspot", 500L, 300L))
            ' Near the left edge the cursor becomes SizeWE, and near the top it becomes SizeNS.
            H.Run("formLD_MouseMove", H.Form, New MouseEventArgs(MouseButtons.None, 0, 2, 300, 0))
            Assert.Equal(Cursors.SizeWE, H.Form.Cursor)
            H.Run("formLD_MouseMove", H.Form, New MouseEventArgs(MouseButtons.None, 0, 500, 2, 0))
            Assert.Equal(Cursors.SizeNS, H.Form.Cursor)
        End Using
    End Sub

    <Fact> Public Sub TrayMenuAndAgentReadTheClipboard()
        Using H As New Harness()
            Dim Items As Menu.MenuItemCollection = H.Part(Of NotifyIcon)("tskIcon").ContextMenu.MenuItems
            Assert.Equal({"Show", "Play", "Stop", "-", "Exit"}, Items.Cast(Of MenuItem)().Select(Function(I) I.Text))
            ' Listen records a line each time the agent reaches bookmark 69, so two clipboard
            ' lines give two entries in order.
            Dim Heard As List(Of String) = H.Listen()
            Clipboard.SetText("Line one." & vbLf & "Line two.")
            Items(1).PerformClick()
            Assert.True(H.Pump(Function() Heard.Count = 2))
            Assert.Equal({"Line one.", "Line two."}, Heard)
            ' Play again and then Stop turns tmrMerlin off and returns the agent to RestPose.
            Items(1).PerformClick()
            Items(2).PerformClick()
            Assert.False(H.Part(Of Timer)("tmrMerlin").Enabled)
            Assert.Equal("RestPose", H.Playing)
            H.Run("imgMerlinHouse_Click")
            Dim Window As Form = Application.OpenForms.Cast(Of Form)().First(Function(F) F.Name = "Merlin")
            ' Each pass starts a long speech of 100 letters, then puts new text on the clipboard
            ' and plays again, first from the tray and then by double-clicking the Merlin window;
            ' either way the new text must be spoken.
            For Each Again As Action In {Sub() Items(1).PerformClick(), Sub() Harness.Invoke(Window, "OnDoubleClick", EventArgs.Empty)}
                Clipboard.SetText(StrDup(100, "a"))
                Items(1).PerformClick()
                Assert.True(H.Pump(Function() Harness.GetGlobal("Speaking")))
                Dim Count As Integer = Heard.Count
                Clipboard.SetText("Once more.")
                Again()
                Assert.True(H.Pump(Function() Heard.Count > Count))
                Assert.Equal("Once more.", Heard.Last())
            Next
            ' Show brings a minimized form back to Normal.
            H.Form.WindowState = FormWindowState.Minimized
            Items(0).PerformClick()
            Assert.Equal(FormWindowState.Normal, H.Form.WindowState)
        End Using
    End Sub

    <Fact> Public Sub Editing()
        Using H As New Harness()
            Dim Dream As RichTextBox = H.Ctl(Of RichTextBox)("rtfDreams")
            Dream.Text = "Hello world"
            ' Cut takes "world" and Undo restores it. Paste at position 0 gives "Dear Hello
            ' world", and copying 5 characters from position 5 gives "Hello".
            Dream.Select(6, 5)
            H.Run("imgCut_Click")
            Assert.Equal("Hello ", Dream.Text)
            Assert.Equal("world", Clipboard.GetText())
            H.Run("imgUndo_Click")
            Assert.Equal("Hello world", Dream.Text)
            Clipboard.SetText("Dear ")
            Dream.Select(0, 0)
            H.Run("imgPaste_Click")
            Assert.Equal("Dear Hello world", Dream.Text)
            Dream.Select(5, 5)
            H.Run("imgCopy_Click")
            Assert.Equal("Hello", Clipboard.GetText())
        End Using
    End Sub

    <Fact> Public Sub Start()
        ' A count of 0 is a first start: English labels, an AliceBlue background, a tree holding
        ' only this month's welcome dream, and the agent's Intro, which the test pumps for.
        Using H As New Harness(LoadedTimes:=0)
            Assert.Equal("Characters", H.Ctl(Of Label)("lblCharacters").Text)
            Assert.Equal("Lessons", H.Ctl(Of Label)("lblLessons").Text)
            Assert.Equal(Color.FromName("AliceBlue"), H.Form.BackColor)
            Dim Year As TreeNode = H.Ctl(Of TreeView)("trvDreams").Nodes(0)
            Assert.Equal(Format(Now, "yyyy"), Year.Text)
            Assert.Equal(Format(Now, "MM"), Year.Nodes(0).Text)
            Assert.Equal("00  Liquid Dream", Year.Nodes(0).Nodes(0).Text)
            Assert.Equal("00  Liquid Dream", H.Ctl(Of Label)("lblDreamTitle").Text)
            Assert.StartsWith("Welcome to your dream journal.", H.Ctl(Of RichTextBox)("rtfDreams").Text)
            Assert.True(H.Pump(Function() H.Said = "Welcome to your dream journal."))
        End Using
    End Sub

    <Fact> Public Sub ExitWritesSettings()
        ' Exit ends the process, so the test runs Child in another process under mono and reads
        ' its output.
        Dim Start As New ProcessStartInfo("mono", """" & GetType(Child).Assembly.Location & """ exit") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Dim Lines() As String
        Using Process As Process = Process.Start(Start)
            Lines = Split(Process.StandardOutput.ReadToEnd(), vbLf)
            Process.WaitForExit()
            Assert.Equal(0, Process.ExitCode)
        End Using
        ' Child's first line is "DIR " followed by its folder; Mid from character 5 drops those
        ' four characters.
        Dim Dir As String = Mid(Lines(0), 5)
        Try
            ' The Cancel answer leaves the program running after exactly one prompt; no "STILL
            ' RUNNING" means the tray's Exit ended the process.
            Assert.Equal("RUNNING after 1 prompt", Lines(1))
            Assert.DoesNotContain("STILL RUNNING", Lines)
            ' Settings is one line of quoted fields: quotes are stripped and it is split on
            ' commas. The test expects the language and dreamscape first, then the 900 width at 7,
            ' the 260 splitter at 10 and "New Characters" at 11, with field 19 reading 4 where the
            ' child started with a count of 3.
            Dim Settings() As String = File.ReadAllText(Path.Combine(Dir, "Dreamers", "Day Sleeper", "Settings")).Replace("""", "").Split(","c)
            Assert.Equal({"English", "Base"}, Settings.Take(2))
            Assert.Equal("900", Settings(7))
            Assert.Equal("260", Settings(10))
            Assert.Equal("New Characters", Settings(11))
            Assert.Equal("4", Settings(19))
        Finally
            ' Child ends without disposing its Harness, so its copied folder is deleted here.
            Directory.Delete(Dir, True)
        End Try
    End Sub

End Class
