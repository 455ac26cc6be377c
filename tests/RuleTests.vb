Imports Liquid_Dream_II

''' <summary>Rules and branches that those uses rest on: the save prompt, the cycle rows, the reality checks, a rename to a taken name.</summary>
Public Class RuleTests

    ''' <summary>
    ''' The form presets MsgAns to "No", and "Cancel" is queued as the answer to the save prompt.
    ''' Every switch away from Checks is therefore refused, leaving the view and the unsaved text as
    ''' they were.
    ''' </summary>
    <Fact> Public Sub PromptAnswerDecidesTheLucidSwitches()
        Using H As New Harness()
            H.Run("imgLucid_Click")
            H.Run("imgChecks_Click")
            For Each Kind As String In {"Incubation", "Cycles", "Meditation"}
                H.Ctl(Of RichTextBox)("rtfDreams").Text = "Unsaved"
                Harness.SetGlobal("MsgAns", "No")
                H.Answer("Cancel")
                H.Run("img" & Kind & "_Click")
                Assert.Equal("Checks", Harness.GetGlobal("SelDir"))
                Assert.Equal("Unsaved", H.Ctl(Of RichTextBox)("rtfDreams").Text)
            Next
            ' One prompt per attempted switch, three in all.
            Assert.Equal(3, H.Asked)
        End Using
    End Sub

    <Fact> Public Sub DeletingACycleDayKeepsTheTechniquesInStep()
        Dim Month As String() = {"Lucid", "Cycles", Format(Now, "yyyy"), Format(Now, "MM")}
        ' Three days, each a pair of fields: a "D" + day field, then a time field that carries the
        ' technique.
        Using H As New Harness(Setup:=Sub(S) S.Write("""D01"",""22:00S  Check: One"",""D02"",""22:00S  Check: Two"",""D03"",""22:00S  Check: Three"",", Month))
            H.Run("imgLucid_Click")
            H.Run("imgCycles_Click")
            ' Deleting the middle row must remove both of its fields, so each remaining day keeps
            ' its own technique.
            H.Ctl(Of ListView)("lstCycles").Items(1).Selected = True
            H.Run("imgDelete_Click")
            H.Run("imgSave_Click")
            ' The filter keeps only day fields and technique-bearing time fields, so other columns
            ' do not affect the comparison.
            Dim Saved() As String = H.Read(Month).Split(","c).Where(Function(F) F.StartsWith("""D") Or F.Contains("S ")).ToArray()
            Assert.Equal({"""D01""", """22:00S  Check: One""", """D03""", """22:00S  Check: Three"""}, Saved)
        End Using
    End Sub

    <Fact> Public Sub ChecksOnAtStartLeaveNoStrayFile()
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("TALK Look at your hands.", "Lucid", "Checks", "Hands")
                                          S.Write("#TRUE#,""Hands"",", "Lucid", "Checks", "Checks.ldf")
                                      End Sub)
            ' A Checks.ldf starting with #TRUE# turns the reminders on at start-up and starts
            ' tmrChecks.
            Assert.True(H.Ctl(Of CheckBox)("chkChecks").Checked)
            Assert.True(H.Part(Of Timer)("tmrChecks").Enabled)
            ' Start-up must leave neither a temporary file nor changes to Checks.ldf apart from
            ' line feeds.
            Assert.False(H.Exists("Lucid", "Checks", "tmpChecks"))
            Assert.Equal("#TRUE#,""Hands"",", H.Read("Lucid", "Checks", "Checks.ldf").Replace(vbLf, ""))
            H.Run("imgLucid_Click")
            H.Run("imgChecks_Click")
            Assert.Equal({"Hands"}, H.Names())
        End Using
    End Sub

    <Fact> Public Sub TickedChecksSurviveTurningTheRemindersOnInSettings()
        Using H As New Harness(Setup:=Sub(S) S.Write("TALK Look at your hands.", "Lucid", "Checks", "Hands"))
            H.Run("imgLucid_Click")
            H.Run("imgChecks_Click")
            H.Node("Hands").Checked = True
            H.Run("imgSettings_Click")
            H.Ctl(Of TextBox)("txtRCI").Text = "1"
            H.Ctl(Of CheckBox)("chkChecks").Checked = True
            ' Ticking a check before enabling the reminders in settings must still leave its name
            ' saved beside #TRUE#.
            Assert.Equal({"#TRUE#", """Hands"""}, Split(H.Read("Lucid", "Checks", "Checks.ldf").TrimEnd(","c, ChrW(10)), ","))
            Assert.True(H.Pump(Function() H.Said = "Look at your hands."))
        End Using
    End Sub

    <Fact> Public Sub ATickWithNoCheckTickedStartsNothing()
        ' A one-line agent script is placed in the language folder, so the test can pick it by
        ' name.
        Using H As New Harness(Setup:=Sub(S) File.WriteAllText(Path.Combine(S.Dir, "Languages", "English", "Merlin", "Hello"), "TALK Hello."))
            Dim Heard As List(Of String) = H.Listen()
            H.Run("imgSettings_Click")
            H.Ctl(Of ComboBox)("cmbMerlin").Text = "Hello"
            H.Run("imgMerlin_Click")
            Dim Reading As Timer = H.Part(Of Timer)("tmrMerlin")
            ' The script is waited on until it has spoken and the reading timer has stopped, so a
            ' later restart would be visible.
            Assert.True(H.Pump(Function() Heard.Count = 1 AndAlso Not Reading.Enabled))
            H.Ctl(Of CheckBox)("chkChecks").Checked = True
            ' With reminders on but no check ticked, a forced tick must not start the reading
            ' timer or say anything more.
            H.Run("tmrChecks_Tick")
            Assert.False(Reading.Enabled)
            Assert.Equal({"Hello."}, Heard)
        End Using
    End Sub

    <Fact> Public Sub RenamingADreamToATakenNameAddsTheFirstFreeNumber()
        Dim Month As String() = {"Dreams", Format(Now, "yyyy"), Format(Now, "MM")}
        Dim Lake As String = Format(Now, "dd") & "  Lake"
        Using H As New Harness()
            Dim Dream As RichTextBox = H.Ctl(Of RichTextBox)("rtfDreams")
            For Each Text As String In {"First dream about a lake.", "Second dream about a mountain."}
                H.Run("imgNew_Click")
                Dream.Text = Text
                H.Run("imgSave_Click")
                ' Both dreams are renamed to the same "dd  Lake" title.
                JobTests.Rename(H, Lake, True)
            Next
            Assert.Equal("First dream about a lake.", H.Read(Month.Concat({Lake}).ToArray()).TrimEnd())
            ' The second rename finds the name taken and gets " 1" appended, while the first
            ' dream's file keeps its text.
            Assert.Equal("Second dream about a mountain.", H.Read(Month.Concat({Lake & " 1"}).ToArray()).TrimEnd())
            ' Renaming moves the saved file, so no "Untitled" file is left behind.
            Assert.False(H.Exists(Month.Concat({Format(Now, "dd") & "  Untitled"}).ToArray()))
            ' After the renames, the form still shows the second dream under its numbered title.
            Assert.Equal(Lake & " 1", H.Ctl(Of Label)("lblDreamTitle").Text)
            Assert.Equal("Second dream about a mountain.", Dream.Text)
        End Using
    End Sub
End Class
