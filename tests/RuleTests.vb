Imports Liquid_Dream_II

''' <summary>Rules and branches that the jobs rest on: the save prompt, the cycle rows, checks at start.</summary>
Public Class RuleTests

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
            Assert.Equal(3, H.Asked)
        End Using
    End Sub

    <Fact> Public Sub DeletingACycleDayKeepsTheTechniquesInStep()
        Dim Month As String() = {"Lucid", "Cycles", Format(Now, "yyyy"), Format(Now, "MM")}
        Using H As New Harness(Setup:=Sub(S) S.Write("""D01"",""22:00S  Check: One"",""D02"",""22:00S  Check: Two"",""D03"",""22:00S  Check: Three"",", Month))
            H.Run("imgLucid_Click")
            H.Run("imgCycles_Click")
            H.Ctl(Of ListView)("lstCycles").Items(1).Selected = True
            H.Run("imgDelete_Click")
            H.Run("imgSave_Click")
            Dim Saved() As String = H.Read(Month).Split(","c).Where(Function(F) F.StartsWith("""D") Or F.Contains("S ")).ToArray()
            Assert.Equal({"""D01""", """22:00S  Check: One""", """D03""", """22:00S  Check: Three"""}, Saved)
        End Using
    End Sub

    <Fact> Public Sub ChecksOnAtStartLeaveNoStrayFile()
        Using H As New Harness(Setup:=Sub(S)
                                          S.Write("TALK Look at your hands.", "Lucid", "Checks", "Hands")
                                          S.Write("#TRUE#,""Hands"",", "Lucid", "Checks", "Checks.ldf")
                                      End Sub)
            Assert.True(H.Ctl(Of CheckBox)("chkChecks").Checked)
            Assert.True(H.Part(Of Timer)("tmrChecks").Enabled)
            Assert.False(H.Exists("Lucid", "Checks", "tmpChecks"))
            Assert.Equal("#TRUE#,""Hands"",", H.Read("Lucid", "Checks", "Checks.ldf").Replace(vbLf, ""))
            H.Run("imgLucid_Click")
            H.Run("imgChecks_Click")
            Assert.Equal({"Hands"}, H.Names())
        End Using
    End Sub
End Class
