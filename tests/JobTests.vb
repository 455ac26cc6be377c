Imports Liquid_Dream_II

''' <summary>One test a job of the program (see shared/jobs.md), run through formLD.</summary>
Public Class JobTests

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
