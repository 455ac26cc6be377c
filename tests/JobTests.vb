Imports Liquid_Dream_II

''' <summary>One test a job of the program (see shared/jobs.md), run through formLD.</summary>
Public Class JobTests

    Private ReadOnly Y As String = Format(Now, "yyyy"), M As String = Format(Now, "MM"), D As String = Format(Now, "dd")

    <Fact> Public Sub NewDream()
        Using H As New Harness()
            H.Run("imgNew_Click")
            H.Run("imgNew_Click")
            Assert.True(H.Exists("Dreams", Y, M, D & "  Untitled"))
            Assert.True(H.Exists("Dreams", Y, M, D & "  Untitled 1"))
            Assert.Equal(D & "  Untitled 1", H.Ctl(Of Label)("lblDreamTitle").Text)
            Assert.Equal({"00  Liquid Dream", D & "  Untitled", D & "  Untitled 1"}, H.Names(H.Node(Y, M)))
        End Using
    End Sub

    <Fact> Public Sub EditAndSave()
        Using H As New Harness()
            H.Run("imgNew_Click")
            Dim Dream As RichTextBox = H.Ctl(Of RichTextBox)("rtfDreams")
            Dream.AppendText("I was flying over the sea.")
            Assert.True(H.Ctl(Of Label)("lblSave").Font.Bold)
            H.Run("imgSave_Click")
            Assert.False(H.Ctl(Of Label)("lblSave").Font.Bold)
            Assert.Equal("I was flying over the sea.", H.Read("Dreams", Y, M, D & "  Untitled").TrimEnd())
            H.Ctl(Of TreeView)("trvDreams").SelectedNode = H.Node(Y, M, "00  Liquid Dream")
            H.Ctl(Of TreeView)("trvDreams").SelectedNode = H.Node(Y, M, D & "  Untitled")
            Assert.Equal("I was flying over the sea.", Dream.Text)
        End Using
    End Sub

    <Fact> Public Sub OpenDreamOrMonth()
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("I fell down a well.", "Dreams", "2025", "06", "02  Falling")
                                          S.Write("Endless stairs.", "Dreams", "2025", "06", "09  Stairs")
                                      End Sub)
            Dim Tree As TreeView = H.Ctl(Of TreeView)("trvDreams")
            Tree.SelectedNode = H.Node("2025", "06", "02  Falling")
            Assert.Equal("I fell down a well.", H.Ctl(Of RichTextBox)("rtfDreams").Text)
            Assert.Equal("02  Falling", H.Ctl(Of Label)("lblDreamTitle").Text)
            Tree.SelectedNode = H.Node(Y, M)
            Tree.SelectedNode = H.Node("2025", "06")
            Assert.Equal("09  Stairs", H.Ctl(Of Label)("lblDreamTitle").Text)
            Assert.Equal("Endless stairs.", H.Ctl(Of RichTextBox)("rtfDreams").Text)
        End Using
    End Sub

    Private Shared Sub Rename(ByVal H As Harness, ByVal Name As String, ByVal ByEnter As Boolean)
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
            Rename(H, "00  Liquid Dream", True)
            Assert.False(H.Ctl(Of TextBox)("txtDreamTitle").Visible)
            Rename(H, D & "  Flying", True)
            Assert.False(H.Exists("Dreams", Y, M, "00  Liquid Dream"))
            Assert.StartsWith("Welcome", H.Read("Dreams", Y, M, D & "  Flying"))
            Assert.Equal(D & "  Flying", H.Ctl(Of Label)("lblDreamTitle").Text)
            H.Run("imgCharacters_Click")
            Rename(H, "Merlin", False)
            Assert.False(H.Exists("Characters", "Characters"))
            Assert.True(H.Exists("Characters", "Merlin"))
            Assert.Equal("Merlin", Harness.GetGlobal("CurrCharacter"))
            H.Run("imgLucid_Click")
            Rename(H, "Being lucid", True)
            Assert.True(File.Exists(Path.Combine(H.Dir, "Languages", "English", "Lucidity", "Being lucid")))
            Assert.False(File.Exists(Path.Combine(H.Dir, "Languages", "English", "Lucidity", "Dream recall")))
        End Using
    End Sub

    <Fact> Public Sub DeleteAsksFirst()
        Using H As New Harness()
            H.Run("imgNew_Click")
            H.Answer("No")
            H.Run("imgDelete_Click")
            Assert.True(H.Exists("Dreams", Y, M, D & "  Untitled"))
            H.Answer("Yes")
            H.Run("imgDelete_Click")
            Assert.Equal(2, H.Asked)
            Assert.False(H.Exists("Dreams", Y, M, D & "  Untitled"))
            Assert.Equal({"00  Liquid Dream"}, H.Names(H.Node(Y, M)))
        End Using
    End Sub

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
            Next
            H.Run("imgCharacters_Click")
            H.Ctl(Of TreeView)("trvDreams").SelectedNode = H.Node("New Characters")
            H.Run("imgDreams_Click")
            H.Run("imgCharacters_Click")
            Assert.Equal("New Characters", H.Ctl(Of Label)("lblDreamTitle").Text)
            Assert.Equal("Seen in Characters", H.Ctl(Of RichTextBox)("rtfDreams").Text.TrimEnd())
        End Using
    End Sub

    <Fact> Public Sub SavePromptOnSwitch()
        Using H As New Harness()
            Dim Dream As RichTextBox = H.Ctl(Of RichTextBox)("rtfDreams")
            Dream.Text = "First."
            H.Answer("Cancel")
            H.Run("imgCharacters_Click")
            Assert.Equal("Dreams", Harness.GetGlobal("SelDir"))
            Assert.Equal("First.", Dream.Text)
            H.Answer("No")
            H.Run("imgCharacters_Click")
            Assert.Equal("Characters", Harness.GetGlobal("SelDir"))
            Assert.StartsWith("Welcome", H.Read("Dreams", Y, M, "00  Liquid Dream"))
            H.Run("imgDreams_Click")
            Dream.Text = "Second."
            H.Answer("Yes")
            H.Run("imgThemes_Click")
            Assert.Equal("Second.", H.Read("Dreams", Y, M, "00  Liquid Dream").TrimEnd())
            Assert.Equal(3, H.Asked)
        End Using
    End Sub

    <Fact> Public Sub SavePromptKeys()
        Using H As New Harness()
            For Each Pair In {"yYes", "YYes", "nNo", "NNo", "cCancel", "CCancel", ChrW(13) & "Yes", ChrW(27) & "Cancel"}
                Harness.SetGlobal("MsgAns", "")
                H.Answer("", Pair(0))
                H.Run("AskSave", "Save?", 4)
                Assert.Equal(Pair.Substring(1), Harness.GetGlobal("MsgAns"))
            Next
        End Using
    End Sub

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
            H.Run("imgSave_Click")
            H.Run("imgCharacters_Click")
            H.Ctl(Of TreeView)("trvDreams").SelectedNode = H.Node("Merlin")
            H.Run("lblSearch_Click")
            Assert.Equal("2 Dreams Found", Found.Text)
            Assert.Contains("2025\06\02  Old", Found.Items.Cast(Of Object)().Select(Function(I) CStr(I)))
        End Using
    End Sub

    <Fact> Public Sub Start()
        Using H As New Harness(LoadedTimes:=0)
            Assert.Equal("Characters", H.Ctl(Of Label)("lblCharacters").Text)
            Assert.Equal("Lessons", H.Ctl(Of Label)("lblLessons").Text)
            Assert.Equal(Color.FromName("Black"), H.Form.BackColor)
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
        Dim Start As New ProcessStartInfo("mono", """" & GetType(Child).Assembly.Location & """ exit") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Dim Lines() As String
        Using Process As Process = Process.Start(Start)
            Lines = Split(Process.StandardOutput.ReadToEnd(), vbLf)
            Process.WaitForExit()
            Assert.Equal(0, Process.ExitCode)
        End Using
        Dim Dir As String = Mid(Lines(0), 5)
        Try
            Assert.Equal("RUNNING after 1 prompt", Lines(1))
            Assert.DoesNotContain("STILL RUNNING", Lines)
            Dim Settings() As String = File.ReadAllText(Path.Combine(Dir, "Dreamers", "Day Sleeper", "Settings")).Replace("""", "").Split(","c)
            Assert.Equal({"English", "Base"}, Settings.Take(2))
            Assert.Equal("900", Settings(7))
            Assert.Equal("260", Settings(10))
            Assert.Equal("New Characters", Settings(11))
            Assert.Equal("4", Settings(19))
        Finally
            Directory.Delete(Dir, True)
        End Try
    End Sub

End Class
