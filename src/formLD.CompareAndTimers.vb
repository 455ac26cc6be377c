' Runs the comparison view as a timer-driven state machine in tmrCompare_Tick, with ComparePos
' selecting the phase. Phase 0 splits rtfSearch's text into words, one character per tick. Phase 1
' drops repeated words and totals their lengths. Phase 2 scores the dream files of one Years
' folder per tick by the words each contains. Phase 3 removes words that name stored entries and
' shows the sorted results. The phases keep their progress in form fields such as I, J, TWord,
' Chkr, CPercent, CResults and TResults, and tmrChecks_Tick also writes I. The remaining handlers
' keep the Merlin character, the reality-check timer and its Checks.ldf file, the window opacity
' and the chart type in step with their controls.
Option Explicit On
Partial Public Class formLD
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Each tick scatters 240 random glyphs over frmCompare, then performs one step of the current
    ''' phase; phases 0 to 2 end with Exit Sub, so only one phase runs per tick.
    ''' </summary>
    Private Sub tmrCompare_Tick(ByVal sender As Object, ByVal e As EventArgs) _
        Handles tmrCompare.Tick

        Dim Xx As Integer
        ' Any runtime error in a step is skipped and the next line runs, so a failing step does
        ' not stop the timer.
        On Error Resume Next
        ' One surface, font and brush of each kind serve the whole tick and are released after it.
        Using Surface As Graphics = frmCompare.CreateGraphics, Font1 As New Font("ISOCP", 12), Font2 As New Font("ISOCP", 10, FontStyle.Bold), Brush1 As New SolidBrush(ScapeCN), Brush2 As New SolidBrush(ScapeCBG)
            For Xx = 1 To 80
                ' Int(Rnd() * 94) is 0 to 93, so this line uses character codes 33 to 126 and the
                ' next two use 161 to 254.
                Surface.DrawString(Chr(Int(Rnd() * 94) + 33), Font1, Brush1, Rnd() * frmCompare.Width, Rnd() * frmCompare.Height)
                Surface.DrawString(Chr(Int(Rnd() * 94) + 161), Font2, Brush2, Rnd() * frmCompare.Width, Rnd() * frmCompare.Height)
                Surface.DrawString(Chr(Int(Rnd() * 94) + 161), Font2, Brush2, Rnd() * frmCompare.Width, Rnd() * frmCompare.Height)
            Next Xx
        End Using

        If ComparePos = 0 Then
            ' Chkr counts the characters scanned so far and ends phase 0 on its own even if
            ' SelectionStart stops growing at the end of the text.
            Chkr += 1
            'add word
            If rtfSearch.SelectedText <> Chr(32) And _
                rtfSearch.SelectedText <> Chr(46) And _
                rtfSearch.SelectedText <> """" And _
                rtfSearch.SelectedText <> Chr(44) And _
                rtfSearch.SelectedText <> Chr(59) And _
                rtfSearch.SelectedText <> Chr(58) And _
                rtfSearch.SelectedText <> Chr(39) And _
                rtfSearch.SelectedText <> Chr(33) And _
                rtfSearch.SelectedText <> Chr(63) And _
                rtfSearch.SelectedText <> Chr(47) And _
                rtfSearch.SelectedText <> Chr(92) And _
                rtfSearch.SelectedText <> vbCr And _
                rtfSearch.SelectedText <> vbLf And _
                rtfSearch.SelectedText <> vbCrLf And _
                rtfSearch.SelectedText <> "" Then
                ' A word ends at any of the separators above, or at the end of the text. Only words
                ' of at least three characters are kept.
                TWord += rtfSearch.SelectedText
            Else
                If Len(TWord) >= 3 Then
                    Using Surface As Graphics = frmCompare.CreateGraphics, Font1 As New Font("ISOCP", 16, FontStyle.Bold), Brush1 As New SolidBrush(ScapeCH)
                        Surface.DrawString(TWord, Font1, Brush1, Rnd() * frmCompare.Width, Rnd() * frmCompare.Height)
                    End Using
                    trvCompare.Nodes.Add(TWord)
                End If
                TWord = ""
            End If
            rtfSearch.SelectionStart += 1

            ' At the end of the text the selection is empty, which takes the Else branch and
            ' flushes a trailing word before the phase ends.
            If Chkr > Len(rtfSearch.Text) Then ComparePos = 1
            If rtfSearch.SelectionStart > Len(rtfSearch.Text) Then ComparePos = 1
            Exit Sub
        End If
        If ComparePos = 1 Then
            'remove duplicates
            Dim SRemove As Boolean
            ' Only neighbouring nodes are compared, ignoring case, and the scan restarts after
            ' every removal until a full pass removes nothing; for example "Sea", "sea", "Sky",
            ' "sea" becomes "Sea", "Sky", "sea".
            Do
                SRemove = False
                For Xx = 1 To trvCompare.GetNodeCount(False) - 1
                    If UCase(trvCompare.Nodes(Xx).Text) = UCase(trvCompare.Nodes(Xx - 1).Text) Then
                        SRemove = True
                        trvCompare.Nodes.RemoveAt(Xx)
                        Exit For
                    End If
                Next
            Loop While SRemove
            ' CPercent is the total length of the kept words and so the highest score a dream can
            ' reach; for example "forest" and "river" give 11.
            CPercent = 0
            For Xx = 0 To trvCompare.GetNodeCount(False) - 1
                CPercent += Len(trvCompare.Nodes(Xx).Text)
            Next
            ' With no word kept every dream scores 0, and a total of 1 keeps the division defined.
            If CPercent = 0 Then CPercent = 1
            ComparePos = 2
            ' The zero-width first column holds the zero-padded percentage as the item text, so
            ' the descending sort in phase 3 orders rows by score.
            lstV.Columns.Add("Percentage", 0, HorizontalAlignment.Left)
            lstV.Columns.Add("Dream", 290, HorizontalAlignment.Left)
            lstV.Columns.Add("Points", 50, HorizontalAlignment.Left)
            lstV.Columns.Add("Percentage", 50, HorizontalAlignment.Left)
            lstV.Sorting = SortOrder.None
            I = 0
            J = 1
            CResults = 0
            Exit Sub

        End If
        If ComparePos = 2 Then
            Dim F As Integer
            ' Each file in folder Years(I, J) is loaded into rtfSearch, replacing the source text,
            ' and scored.
            If Years(I, 0) <> "" Then
                If Years(I, J) <> "" Then
                    Ldata = Dir(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Years(I, 0) & "\" & Years(I, J) & "\*.*")
                    Do While Ldata <> ""
                        rtfSearch.LoadFile((Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Years(I, 0) & "\" & Years(I, J) & "\" & Ldata), RichTextBoxStreamType.PlainText)
                        CResults = 0
                        For F = 0 To trvCompare.GetNodeCount(False) - 1
                            ' A word found anywhere in the file adds its length once, however
                            ' often it occurs, so CResults runs from 0 to CPercent.
                            If rtfSearch.Find(trvCompare.Nodes(F).Text, 0, RichTextBoxFinds.None) >= 0 Then
                                CResults += Len(trvCompare.Nodes(F).Text)
                                ' Int(Rnd() * 5) is 0 to 4, so only the first five words can draw
                                ' the file name and text.
                                If Int(Rnd() * 5) = F Then
                                    Using Surface As Graphics = frmCompare.CreateGraphics, Font1 As New Font("ISOCP", 14, FontStyle.Bold), Font2 As New Font("ISOCP", 9), Brush1 As New SolidBrush(ScapeCH)
                                        Surface.DrawString(Ldata, Font1, Brush1, Rnd() * frmCompare.Width, Rnd() * frmCompare.Height)

                                        Surface.DrawString(rtfSearch.Text, Font2, Brush1, Rnd() * frmCompare.Width, Rnd() * frmCompare.Height)
                                    End Using
                                End If
                            End If
                        Next
                        ' With CResults 9 and CPercent 11, 81.8 rounds to 82, giving "082" and
                        ' "82%"; the padding to three digits makes the text sort agree with the
                        ' numeric order.
                        lstV.Items.Add(Format(CInt(CResults / CPercent * 100), "00#"))
                        lstV.Items(lstV.Items.Count - 1).SubItems.Add(Years(I, 0) & "\" & Years(I, J) & "\" & Ldata)
                        lstV.Items(lstV.Items.Count - 1).SubItems.Add(CResults)
                        lstV.Items(lstV.Items.Count - 1).SubItems.Add(CInt(CResults / CPercent * 100) & "%")
                        ' Only scores above 70 are listed in cmbSearch and counted in TResults,
                        ' and the file shown in lblDreamTitle is left out.
                        If CInt(CResults / CPercent * 100) > 70 Then
                            If Ldata <> lblDreamTitle.Text Then
                                cmbSearch.Items.Add(Years(I, 0) & "\" & Years(I, J) & "\" & Ldata & " -  " & CResults)
                                TResults += 1
                            End If
                        End If
                        Ldata = Dir()
                    Loop
                    J += 1
                End If
            End If
            If Years(I, J) = "" Then
                I += 1
                J = 1
            End If
            ' A count of exactly 1 is followed by lDF, and every other count by lDsF.
            If TResults = 1 Then
                cmbSearch.Text = TResults & Chr(32) & lDF
            Else
                cmbSearch.Text = TResults & Chr(32) & lDsF

            End If
            If Years(I, J) = "" Then ComparePos = 3
            Exit Sub
        End If
        If ComparePos = 3 Then
            I = 1
            Do
                If I = 1 Then SelDir = "Characters"
                If I = 2 Then SelDir = "Themes"
                If I = 3 Then SelDir = "Anchors"
                If I = 4 Then SelDir = "Locations"
                If I = 5 Then SelDir = "Objects"
                ' With the ReadOnly attribute, Dir returns files that have no attributes as well
                ' as read-only files.
                Ldata = Dir(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\*.*", FileAttribute.ReadOnly)
                ' Every node equal to a stored file name, ignoring case, is removed, because the
                ' inner search repeats until nothing matches.
                Do While Ldata <> ""
                    Dim SRemove As Boolean
                    Do
                        SRemove = False
                        For J = 0 To trvCompare.GetNodeCount(False) - 1
                            If UCase(Ldata) = UCase(trvCompare.Nodes(J).Text) Then
                                SRemove = True
                                trvCompare.Nodes.RemoveAt(J)
                                Exit For
                            End If
                        Next
                    Loop While SRemove
                    Ldata = Dir()
                Loop
                I += 1
            Loop Until I > 5
            SelDir = "Compare"
            trvCompare.Visible = True
            ' Sorting by item text puts the highest zero-padded percentage first.
            lstV.Sorting = SortOrder.Descending
            lstV.Sort()
            lstV.Visible = True

            If Speaking = False Then
                Merlin.Stop()
                Merlin.Play("RestPose")
            End If
            ' Repainting frmCompare wipes the glyphs and words drawn through CreateGraphics,
            ' because those drawings are not kept.
            frmCompare.Refresh()
            tmrCompare.Enabled = False
        End If
    End Sub

    Private Sub imgExitCompare_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles imgExitCompare.Click

        ' Stopping the timer here ends a comparison even part-way through, and the rest of the
        ' method restores the buttons and the "Dreams" selection.
        frmCompare.Visible = False
        imgExitCompare.Visible = False

        Merlin.StopAll()
        Merlin.Play("RestPose")
        tmrCompare.Enabled = False
        lstV.Visible = False
        trvCompare.Visible = False
        imgNew.Enabled = True
        imgSave.Enabled = True
        imgDelete.Enabled = True
        SelDir = "Dreams"
    End Sub

    Private Sub formLD_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
        Handles Me.KeyPress


        ' Both branches show the pressed character in a message box.
        Select Case e.KeyChar
            Case "a"
                MsgBox("a")
            Case Else
                MsgBox(e.KeyChar)
        End Select

    End Sub


    Private Sub lstCycles_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lstCycles.AfterLabelEdit
        ' The edit is passed to the column-click handler together with Ee rather than this event's
        ' arguments.
        lstCycles_ColumnClick(sender, Ee)
    End Sub

    Private Sub chkChecks_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles chkChecks.CheckedChanged

        ' The first record of Checks.ldf stores this checked state, and the rest of the method
        ' rewrites that record.
        tmrChecks.Enabled = chkChecks.Checked
        ' The copy must come before the file is opened for Output, because Output mode empties
        ' Checks.ldf; every record after the first is copied back unchanged.
        FileCopy(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\Checks.ldf", Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\tmpChecks")
        FileOpen(1, Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\tmpChecks", OpenMode.Input)
        FileOpen(2, Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\Checks.ldf", OpenMode.Output)
        Write(2, chkChecks.Checked)
        Input(1, Ldata)
        Do Until EOF(1)
            Input(1, Ldata)
            Write(2, Ldata)
        Loop
        FileClose(1)
        FileClose(2)
        Kill(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\tmpChecks")
    End Sub

    Private Sub cmbMerlinDo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmbMerlinDo.SelectedIndexChanged

        ' Errors are ignored here, for example when no item is selected and SelectedIndex is -1.
        On Error Resume Next
        Merlin.StopAll()
        Merlin.Play(cmbMerlinDo.Items(cmbMerlinDo.SelectedIndex))
    End Sub

    Private Sub imgMerlinHouse_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles imgMerlinHouse.Click

        ' The form's own position is added to the image's position, so the character lands 20
        ' pixels left of the image.
        Merlin.MoveTo(Left + imgMerlinHouse.Left - 20, Top + imgMerlinHouse.Top, 0)
        Merlin.Show(False)
        rtfDreams.Focus()
    End Sub
    
    Private Sub txtOpacity_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtOpacity.TextChanged
        On Error Resume Next
        If Loading Then Exit Sub
        ' Assigning Text raises this handler again with the clamped value, and non-numeric text
        ' becomes 40 because Val returns 0; for example "25" becomes "40" and an opacity of 0.4.
        If Val(txtOpacity.Text) < 40 Then txtOpacity.Text = 40
        If Val(txtOpacity.Text) > 100 Then txtOpacity.Text = 100
        Me.Opacity = Val(txtOpacity.Text) / 100
    End Sub
    
    Private Sub tmrChecks_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrChecks.Tick


        ' No check is spoken while tmrMerlin is running.
        If tmrMerlin.Enabled Then Exit Sub
        ' The list is read from the file only while Checks(0) is empty, skipping the first record,
        ' which holds the enabled flag.
        If Checks(0) = "" Then
            FileOpen(1, Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\Checks.ldf", OpenMode.Input)
            I = 0
            Input(1, Ldata)
            Do Until EOF(1)
                Input(1, Ldata)
                Checks(I) = Ldata
                I += 1
            Loop
            ' CheckTick counts the names read; with 3 names and Rnd() at 0.7, Int(2.1) picks
            ' Checks(2).
            CheckTick = I
            FileClose(1)
        End If
        ' With no check ticked there is nothing to say. Otherwise one is picked at random from
        ' index 0 to CheckTick - 1.
        If Checks(0) = "" Then Exit Sub
        Merlin_Load(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\" & Checks(Int(CheckTick * Rnd())))
    End Sub
    
    Private Sub txtRCI_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtRCI.TextChanged
        On Error Resume Next
        ' Seconds become milliseconds, so "2.5" gives 2500; a value below 1 ms raises an error
        ' that is skipped, and the previous interval is kept.
        tmrChecks.Interval = Val(txtRCI.Text) * 1000
    End Sub

    
    Private Sub Agent_HideEvent(ByVal sender As Object, ByVal e As AxAgentObjects._AgentEvents_HideEvent) Handles Agent.HideEvent
        
        ' Hiding the agent runs the stop button's handler, passing Ee.
        imgStop_Click(sender, Ee)
    End Sub
    
    Private Sub cmbGraph_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmbGraph.SelectedIndexChanged
        ' Indexes 0 to 3 pick the 2D bar, line, area and step charts and 4 to 7 the same four in
        ' 3D; any other index leaves the chart type unchanged.
        If Initialization Then Exit Sub
        Select Case cmbGraph.SelectedIndex
            Case 0
                Graph.chartType = MSChart20Lib.VtChChartType.VtChChartType2dBar
            Case 1
                Graph.chartType = MSChart20Lib.VtChChartType.VtChChartType2dLine
            Case 2
                Graph.chartType = MSChart20Lib.VtChChartType.VtChChartType2dArea
            Case 3
                Graph.chartType = MSChart20Lib.VtChChartType.VtChChartType2dStep
            Case 4
                Graph.chartType = MSChart20Lib.VtChChartType.VtChChartType3dBar
            Case 5
                Graph.chartType = MSChart20Lib.VtChChartType.VtChChartType3dLine
            Case 6
                Graph.chartType = MSChart20Lib.VtChChartType.VtChChartType3dArea
            Case 7
                Graph.chartType = MSChart20Lib.VtChChartType.VtChChartType3dStep

        End Select
    End Sub

    ''' <summary>
    ''' Runs once after start-up and then disables itself.
    ''' </summary>
    Private Sub tmrLoad_Tick(ByVal sender As Object, ByVal e As EventArgs) _
        Handles tmrLoad.Tick


        imgLogo.Visible = False
        If MS = "#TRUE#" Then Merlin.Show()

        ' Applies txtOpacity's value, clamped to 40 to 100, unless Loading is still set.
        txtOpacity_TextChanged(sender, e)

        Refresh()
        tmrLoad.Enabled = False
    End Sub

End Class
