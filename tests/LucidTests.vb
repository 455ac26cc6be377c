Imports Liquid_Dream_II

''' <summary>One test for each use of the Lucid menu and the agent, run through formLD.</summary>
Public Class LucidTests
    ''' <summary>
    ''' Year, month and day are formatted once, when the test class instance is built, and later
    ''' compared with paths and labels that the form derives from the clock at run time.
    ''' </summary>
    Private ReadOnly Y As String = Format(Now, "yyyy"), M As String = Format(Now, "MM"), D As String = Format(Now, "dd")

    ''' <summary>
    ''' The Lucid menu is expected to remember which submenu was last chosen. Picking Checks,
    ''' leaving for Dreams and coming back must restore SelDir to "Checks", not to the default
    ''' "Lucidity".
    ''' </summary>
    <Fact> Public Sub LucidMenuReopensTheLastSubmenu()
        Using H As New Harness()
            H.Run("imgLucid_Click")
            Assert.True(H.Ctl(Of GroupBox)("frmLucid").Visible)
            Assert.Equal("Lucidity", Harness.GetGlobal("SelDir"))
            H.Run("imgChecks_Click")
            H.Run("imgDreams_Click")
            Assert.False(H.Ctl(Of GroupBox)("frmLucid").Visible)
            H.Run("imgLucid_Click")
            Assert.Equal("Checks", Harness.GetGlobal("SelDir"))
        End Using
    End Sub

    <Fact> Public Sub LucidityLessons()
        Using H As New Harness()
            H.Run("imgLucid_Click")
            ' The three lessons are listed in alphabetical order, and the first one is opened
            ' without being selected.
            Assert.Equal({"Dream recall", "Lucid dreams", "Reality checks"}, H.Names())
            Assert.Equal("Dream recall", H.Ctl(Of Label)("lblDreamTitle").Text)
            Assert.StartsWith("Before you can become lucid", H.Ctl(Of RichTextBox)("rtfDreams").Text)
            H.Ctl(Of TreeView)("trvDreams").SelectedNode = H.Node("Reality checks")
            Assert.StartsWith("A reality check is", H.Ctl(Of RichTextBox)("rtfDreams").Text)
            ' Lessons are read-only, so the New button stays disabled while they are shown.
            Assert.False(H.Ctl(Of PictureBox)("imgNew").Enabled)
        End Using
        ' With the language's Lucidity folder removed before start-up, the menu must still open,
        ' showing an empty tree and a blank title.
        Using H As New Harness(Setup:=Sub(S) Directory.Delete(Path.Combine(S.Dir, "Languages", "English", "Lucidity"), True))
            H.Run("imgLucid_Click")
            Assert.Empty(H.Names())
            Assert.Equal("", H.Ctl(Of Label)("lblDreamTitle").Text)
        End Using
    End Sub

    <Fact> Public Sub RealityChecks()
        Using H As New Harness(Setup:=Sub(S)
                                          ' Each check is a script file whose TALK line is what
                                          ' the agent says when the reminder fires.
                                          S.Write("TALK Look at your hands.", "Lucid", "Checks", "Hands")
                                          S.Write("TALK Read the clock twice.", "Lucid", "Checks", "Clock")
                                      End Sub)
            H.Run("imgLucid_Click")
            H.Run("imgChecks_Click")
            ' The checks are listed alphabetically, even though Hands was written before Clock.
            Assert.Equal({"Clock", "Hands"}, H.Names())
            H.Node("Hands").Checked = True
            ' Checks.ldf holds the on/off state of the reminders as #TRUE# or #FALSE#, followed by
            ' the quoted names of the ticked checks. The trailing comma and line feed are trimmed
            ' so that Split yields only those fields.
            Assert.Equal({"#FALSE#", """Hands"""}, Split(H.Read("Lucid", "Checks", "Checks.ldf").TrimEnd(","c, ChrW(10)), ","))
            H.Ctl(Of CheckBox)("chkChecks").Checked = True
            ' Turning the reminders on rewrites the first field and keeps the ticked names.
            Assert.Equal({"#TRUE#", """Hands"""}, Split(H.Read("Lucid", "Checks", "Checks.ldf").TrimEnd(","c, ChrW(10)), ","))
            H.Ctl(Of TextBox)("txtRCI").Text = "1"
            ' An interval of "1" is expected to become 1000 ms on tmrChecks, so the reminder fires
            ' quickly enough for Pump to catch it.
            Assert.Equal(1000, H.Part(Of Timer)("tmrChecks").Interval)
            ' The reminder speaks the ticked check's TALK text.
            Assert.True(H.Pump(Function() H.Said = "Look at your hands."))
        End Using
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("TALK Look at your hands.", "Lucid", "Checks", "Hands")
                                          ' Without Checks.ldf, the check scripts must still be
                                          ' listed.
                                          File.Delete(Path.Combine(S.Dreamer, "Lucid", "Checks", "Checks.ldf"))
                                      End Sub)
            H.Run("imgLucid_Click")
            H.Run("imgChecks_Click")
            Assert.Equal({"Hands"}, H.Names())
        End Using
    End Sub

    <Fact> Public Sub IncubationAndMeditationScripts()
        Using H As New Harness()
            H.Run("imgLucid_Click")
            ' Incubation and Meditation share one code path, so the same sequence runs on each,
            ' starting from an empty folder.
            For Each Kind As String In {"Incubation", "Meditation"}
                H.Run("img" & Kind & "_Click")
                Assert.Empty(H.Names())
                H.Run("imgNew_Click")
                H.Ctl(Of RichTextBox)("rtfDreams").Text = "TALK Fly tonight."
                H.Run("imgSave_Click")
                ' Clicking the title opens an edit box, and the KeyPress with ChrW(13) (Enter)
                ' commits the new name, so the saved file is renamed to "Flying".
                H.Run("lblDreamTitle_Click")
                H.Ctl(Of TextBox)("txtDreamTitle").Text = "Flying"
                H.Run("txtDreamTitle_KeyPress", H.Ctl(Of TextBox)("txtDreamTitle"), New KeyPressEventArgs(ChrW(13)))
                Assert.Equal("TALK Fly tonight.", H.Read("Lucid", Kind, "Flying").TrimEnd())
                H.Run("imgNew_Click")
                ' New adds an unsaved item titled "New " plus the kind, listed beside "Flying".
                Assert.Equal({"Flying", "New " & Kind}, H.Names())
                ' Renaming the new item to the taken name "Flying" must give "Flying 1" and leave
                ' the first file's content untouched.
                JobTests.Rename(H, "Flying", True)
                Assert.Equal({"Flying", "Flying 1"}, H.Names())
                Assert.Equal("TALK Fly tonight.", H.Read("Lucid", Kind, "Flying").TrimEnd())
                JobTests.Rename(H, "Awake", True)
                Assert.Equal("Awake", H.Ctl(Of Label)("lblDreamTitle").Text)
                ' The queued "Yes" answers the delete confirmation.
                H.Answer("Yes")
                H.Run("imgDelete_Click")
                Assert.False(H.Exists("Lucid", Kind, "Awake"))
                Assert.Equal({"Flying"}, H.Names())
            Next
        End Using
    End Sub

    <Fact> Public Sub SleepCycles()
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("TALK Look at your hands.", "Lucid", "Checks", "Hands")
                                          ' The current year's folder exists, but no month file
                                          ' does, so the cycle view starts empty.
                                          Directory.CreateDirectory(Path.Combine(S.Dreamer, "Lucid", "Cycles", Y))
                                      End Sub)
            H.Run("imgLucid_Click")
            H.Run("imgCycles_Click")
            Dim Rows As ListView = H.Ctl(Of ListView)("lstCycles")
            Assert.True(Rows.Visible)
            ' The title shows year and month, the month without a leading zero (for example "7",
            ' not "07").
            Assert.Equal(Y & "\" & CInt(M), H.Ctl(Of Label)("lblDreamTitle").Text)
            H.Ctl(Of TextBox)("txtSleep").Text = ""
            H.Run("imgCalculate_Click")
            ' A blank sleep time is treated as 00:00, and REM phases follow in 90-minute steps:
            ' REM1 = 01:30, REM8 = 8 × 90 = 720 min = 12:00. Wake is 20 minutes after REM8, which
            ' gives 12:20.
            Assert.Equal({"01:30", "12:00", "12:20"}, {H.Ctl(Of TextBox)("txtREM1").Text, H.Ctl(Of TextBox)("txtREM8").Text, H.Ctl(Of TextBox)("txtWake").Text})
            H.Run("imgNew_Click")
            ' A new row is keyed by today's day and takes the current time as its sleep time.
            Assert.Equal(D, Rows.Items(0).Text)
            Assert.Equal(Format(Now, "HH:mm"), Rows.Items(0).SubItems(1).Text)
            H.Ctl(Of TextBox)("txtSleep").Text = "23:00"
            H.Run("imgCalculate_Click")
            Dim Times = Rows.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(1).Select(Function(S) S.Text)
            ' From 23:00: the sleep time first, then eight REM times 90 minutes apart that wrap
            ' past midnight (00:30 … 11:00), then the wake time 11:20.
            Assert.Equal({"23:00", "00:30", "02:00", "03:30", "05:00", "06:30", "08:00", "09:30", "11:00", "11:20"}, Times)
            ' A technique picked for REM2 is stored with the row. Sub-item 3 is REM2, since
            ' sub-item 1 is the sleep time and sub-item 2 is REM1.
            H.Ctl(Of ComboBox)("cmbREM2").SelectedItem = "Check: Hands"
            H.Run("imgSave_Click")
            Dim Month As String = Path.Combine(H.Dreamer, "Lucid", "Cycles", Y, M)
            Rows.Items.Clear()
            ' Clearing the rows and reloading the month file checks that the times and techniques
            ' written by Save can be read back.
            H.Run("Load_Cycle", Month)
            Assert.Equal("02:00", Rows.Items(0).SubItems(3).Text)
            Assert.Equal("Check: Hands", H.Ctl(Of ComboBox)("cmbREM2").Text)
            H.Run("imgDelete_Click")
            Assert.Equal(0, Rows.Items.Count)
            H.Run("imgSave_Click")
            ' Deleting the only row and saving leaves an empty month file rather than removing it.
            Assert.Equal("", H.Read("Lucid", "Cycles", Y, M))
        End Using
    End Sub

    <Fact> Public Sub CycleReminder()
        ' The record below is stamped with the current HH:mm, so near the end of a minute the test
        ' waits into the next one. For example, at :55 it sleeps (61 − 55) × 1000 = 6000 ms,
        ' reaching :01, and the minute cannot change before the tick.
        If Now.Second > 50 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("TALK Look at your hands.", "Lucid", "Checks", "Hands")
                                          ' The cycle record is a quoted "D" + day field, followed
                                          ' by a time field carrying "S" and the technique. The
                                          ' test writes the record directly, bypassing the UI.
                                          S.Write("""D" & D & """," & """" & Format(Now, "HH:mm") & "S  Check: Hands""", "Lucid", "Cycles", Y, M)
                                      End Sub)
            ' A single tick of the main timer is expected to find the record for this minute and
            ' speak the named check.
            H.Run("tmrLD_Tick")
            Assert.True(H.Pump(Function() H.Said = "Look at your hands."))
        End Using
    End Sub

    <Fact> Public Sub LessonsOfAMonth()
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("I swam in a lake." & vbLf & "Lesson: Water means calm.", "Dreams", Y, M, "05  Lake")
                                          S.Write("A hill.", "Dreams", Y, M, "06  Hill")
                                          ' Only text after "Lesson:" is collected. Hill has no
                                          ' lesson and is left out, and a lesson can sit mid-line,
                                          ' as in "Old".
                                          S.Write("Old. Lesson: Look twice.", "Dreams", "2025", "06", "02  Old")
                                          ' A file at the Dreams root is not a year folder, so it
                                          ' must not appear in the tree.
                                          S.Write("Notes.", "Dreams", "notes")
                                      End Sub)
            ' Years are listed in ascending order, the older year first.
            Assert.Equal({"2025", Y}, H.Names())
            H.Run("imgLucid_Click")
            H.Run("imgLessons_Click")
            Assert.Equal({"2025", Y}, H.Names())
            Dim Rows As ListView = H.Ctl(Of ListView)("lstCycles")
            Assert.True(Rows.Visible)
            ' The current month is shown first: the dream's title in column 0 and its lesson in
            ' sub-item 1.
            Assert.Equal({"05  Lake Water means calm."}, Rows.Items.Cast(Of ListViewItem)().Select(Function(R) R.Text & " " & R.SubItems(1).Text.TrimEnd()))
            ' Selecting another year's month node reloads the rows for that month.
            H.Ctl(Of TreeView)("trvDreams").SelectedNode = H.Node("2025", "06")
            Assert.Equal({"02  Old Look twice."}, Rows.Items.Cast(Of ListViewItem)().Select(Function(R) R.Text & " " & R.SubItems(1).Text.TrimEnd()))
        End Using
    End Sub

    <Fact> Public Sub ReadingAloud()
        Using H As New Harness()
            Dim Heard As List(Of String) = H.Listen()
            Dim Lines() As String = {"One.", "Two.", "Three.", "Four."}
            ' Each line is read aloud as a separate utterance, in order.
            H.Ctl(Of RichTextBox)("rtfDreams").Text = Join(Lines, vbLf)
            H.Run("imgPlay_Click")
            Assert.True(H.Ctl(Of PictureBox)("imgPause").Visible)
            Assert.True(H.Pump(Function() Heard.Count = 4))
            Assert.Equal(Lines, Heard)
            H.Run("imgPlay_Click")
            ' Play after the end produces one more utterance.
            Assert.True(H.Pump(Function() Heard.Count = 5))
            H.Run("imgPause_Click")
            ' MerlinTick is the reading position, and Forward and Back move it by exactly one.
            Dim Tick As Integer = CInt(Harness.GetGlobal("MerlinTick"))
            H.Run("imgForward_Click")
            Assert.Equal(Tick + 1, Harness.GetGlobal("MerlinTick"))
            H.Run("imgBack_Click")
            Assert.Equal(Tick, Harness.GetGlobal("MerlinTick"))
            H.Run("imgForward_Click")
            H.Run("imgPlay_Click")
            Assert.True(H.Pump(Function() Heard.Count = 6))
            ' After moving forward one step, Play resumes at Lines(Tick + 1).
            Assert.Equal(Lines(Tick + 1), Heard(5))
            H.Run("imgStop_Click")
            Assert.False(H.Part(Of Timer)("tmrMerlin").Enabled)
            ' Stop halts the reading timer and returns the agent to RestPose.
            Assert.Equal("RestPose", H.Playing)
        End Using
    End Sub

    <Fact> Public Sub AgentScripts()
        Using H As New Harness()
            Dim Heard As List(Of String) = H.Listen()
            H.Run("imgSettings_Click")
            H.Ctl(Of ComboBox)("cmbMerlinDo").SelectedItem = "Searching"
            ' Choosing an animation in settings plays it immediately.
            Assert.Equal("Searching", H.Playing)
            H.Ctl(Of ComboBox)("cmbMerlin").Text = "Intro"
            H.Answer("No")
            ' Answering "No" to the script's first question ends it with the Sad animation, after
            ' only one prompt and the welcome line.
            H.Run("imgMerlin_Click")
            Assert.True(H.Pump(Function() H.Asked = 1 AndAlso H.Playing = "Sad"))
            Assert.Equal("Welcome to your dream journal.", Heard(0))
            H.Answer("Yes")
            H.Run("imgMerlin_Click")
            ' On "Yes", the Intro script runs to its closing line. The second argument gives Pump
            ' a longer wait, because the full script takes time.
            Assert.True(H.Pump(Function() Heard.LastOrDefault() = "That is all. Sweet dreams.", 90000))
            Assert.Contains("Let me show you around.", Heard)
            ' The script creates a dream dated today and a character, opens this month's cycle
            ' file, and leaves the Dreams view selected.
            Assert.Equal("Content of Merlin's Dream.", H.Read("Dreams", Y, M, D & "  Merlin's Dream").TrimEnd())
            Assert.Equal("Description of Merlin.", H.Read("Characters", "Merlin").TrimEnd())
            Assert.True(H.Exists("Lucid", "Cycles", Y, M))
            Assert.Equal("Dreams", Harness.GetGlobal("SelDir"))
            Dim House As PictureBox = H.Ctl(Of PictureBox)("imgMerlinHouse")
            H.Run("imgMerlinHouse_Click")
            Dim Merlin As Object = Harness.GetGlobal("Merlin")
            ' Clicking the house moves the agent to 20 pixels left of the house, measured in
            ' screen terms from the form's Left. Merlin is late-bound, so its members are read as
            ' Object.
            Assert.True(H.Pump(Function() Merlin.Left = H.Form.Left + House.Left - 20))
            Assert.True(Merlin.Visible)
        End Using
    End Sub
End Class
