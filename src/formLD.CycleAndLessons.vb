Option Strict Off
Option Explicit On
Partial Public Class formLD
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
    ''' <summary>
    ''' Rebuilds both cycle lists and the slot combos from the cycle file at Path, then loads the
    ''' last day row read into the edit controls.
    ''' </summary>
    Private Function Load_Cycle(ByVal Path As String)

        ' Any failing statement is skipped and execution continues, including a missing file or a
        ' file with no "D" record, where every Count - 1 index below is -1.
        On Error Resume Next

        'Show the current cycle at the bottom and reset the Current Cycle box if Nothing

        lstCycles.Tag = Path
        ' Only the first cycle loaded becomes CurrMonthCycle, and only for that file is
        ' CurrDayCycle recorded during the read.
        If CurrMonthCycle = "" Then CurrMonthCycle = Path

        'format the list columns for this screen

        lstCycles.Columns.Clear()
        ' Column index 0 is the day, 1 is sleep, 2 to 9 are REM1 to REM8 and 10 is wake. The reads
        ' below depend on these indices, so both lists must keep this layout.
        lstCycles.Columns.Add(lDay, 50, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lSleep, 50, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lREM & "1", 50, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lREM & "2", 50, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lREM & "3", 50, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lREM & "4", 50, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lREM & "5", 50, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lREM & "6", 50, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lREM & "7", 50, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lREM & "8", 50, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lWake, 50, HorizontalAlignment.Center)

        lstCyclesData.Columns.Clear()
        lstCyclesData.Columns.Add(lDay, 50, HorizontalAlignment.Center)
        lstCyclesData.Columns.Add(lSleep, 50, HorizontalAlignment.Center)
        lstCyclesData.Columns.Add(lREM & "1", 50, HorizontalAlignment.Center)
        lstCyclesData.Columns.Add(lREM & "2", 50, HorizontalAlignment.Center)
        lstCyclesData.Columns.Add(lREM & "3", 50, HorizontalAlignment.Center)
        lstCyclesData.Columns.Add(lREM & "4", 50, HorizontalAlignment.Center)
        lstCyclesData.Columns.Add(lREM & "5", 50, HorizontalAlignment.Center)
        lstCyclesData.Columns.Add(lREM & "6", 50, HorizontalAlignment.Center)
        lstCyclesData.Columns.Add(lREM & "7", 50, HorizontalAlignment.Center)
        lstCyclesData.Columns.Add(lREM & "8", 50, HorizontalAlignment.Center)
        lstCyclesData.Columns.Add(lWake, 50, HorizontalAlignment.Center)

        'Fill the combo boxes with the checks, incubations, meditations and files of the dreamer.
        cmbSleep.Items.Clear()
        ' The blank first entry gives every combo an empty choice.
        cmbSleep.Items.Add(" ")
        Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks" & "\*.*")
        Do While Ldata <> ""
            ' Checks.ldf is left out, so only the other files in Checks are offered.
            If Ldata <> "Checks.ldf" Then
                cmbSleep.Items.Add("Check: " & Ldata)
            End If
            Ldata = Dir()
        Loop
        Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Incubation" & "\*.*")
        Do While Ldata <> ""
            cmbSleep.Items.Add("Incubation: " & Ldata)
            Ldata = Dir()
        Loop
        Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Meditation" & "\*.*")
        Do While Ldata <> ""
            cmbSleep.Items.Add("Meditation: " & Ldata)
            Ldata = Dir()
        Loop
        Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Files" & "\*.*")
        Do While Ldata <> ""
            cmbSleep.Items.Add("File: " & Ldata)
            Ldata = Dir()
        Loop

        cmbREM1.Items.Clear()
        cmbREM2.Items.Clear()
        cmbREM3.Items.Clear()
        cmbREM4.Items.Clear()
        cmbREM5.Items.Clear()
        cmbREM6.Items.Clear()
        cmbREM7.Items.Clear()
        cmbREM8.Items.Clear()
        cmbWake.Items.Clear()
        ' Copying runs after all four folder sweeps, so each REM and wake combo gets the same
        ' entries in the same order as cmbSleep.
        For I = 0 To cmbSleep.Items.Count - 1
            cmbREM1.Items.Add(cmbSleep.Items(I))
            cmbREM2.Items.Add(cmbSleep.Items(I))
            cmbREM3.Items.Add(cmbSleep.Items(I))
            cmbREM4.Items.Add(cmbSleep.Items(I))
            cmbREM5.Items.Add(cmbSleep.Items(I))
            cmbREM6.Items.Add(cmbSleep.Items(I))
            cmbREM7.Items.Add(cmbSleep.Items(I))
            cmbREM8.Items.Add(cmbSleep.Items(I))
            cmbWake.Items.Add(cmbSleep.Items(I))
        Next I

        CyclesDataAdded = True

        'put the cycles into the list box, listcycles and the listcyclesdata

        I = 0
        lstCycles.Items.Clear()
        lstCyclesData.Items.Clear()
        ' File number 1 is fixed here and released at the FileClose after the loop.
        FileOpen(1, Path, OpenMode.Input)
        Do While Not EOF(1)
            ' Input reads the next delimited field, and each field is handled as one record.
            Input(1, Ldata)
            ' A "D" record starts a new day row with the day taken from characters 2 and 3. Every
            ' later record fills the most recently added row.
            If Mid(Ldata, 1, 1) = "D" Then
                ' The count is taken before the Add, so CurrDayCycle is the new row's index in
                ' file order, before the sort further down.
                If Mid(Ldata, 2, 2) = Format(Now, "dd") Then
                    If CurrMonthCycle = Path Then
                        CurrDayCycle = lstCycles.Items.Count
                    End If
                End If

                lstCycles.Items.Add(Mid(Ldata, 2, 2))
                lstCyclesData.Items.Add(Mid(Ldata, 2, 2))
                ' Ten empty subitems make indices 1 to 10 exist before records assign to them by
                ' index.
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
                ' The lstCycles count works as the index because rows are always added to both
                ' lists in pairs.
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
                I = I + 1
            End If
            'REM
            If Val(Mid(Ldata, 6, 1)) > 0 Then
                ' Character 6 gives the REM slot and the column is that value plus one. For
                ' example, "3" gives Val 3 and SubItems(4), the REM3 column. The data list takes
                ' the text from character 10 onward.
                lstCycles.Items(lstCycles.Items.Count - 1).SubItems(CInt(Val(Mid(Ldata, 6, 1))) + 1).Text = Mid(Ldata, 1, 5)
                lstCyclesData.Items(lstCyclesData.Items.Count - 1).SubItems(CInt(Val(Mid(Ldata, 6, 1))) + 1).Text = Mid(Ldata, 10, Len(Ldata) - 9)
            End If
            'sleep
            If Mid(Ldata, 6, 1) = "S" Then
                lstCycles.Items(lstCycles.Items.Count - 1).SubItems(1).Text = Mid(Ldata, 1, 5)
                ' Sleep and wake item text starts at character 9. For a 20-character record, Len -
                ' 8 = 12 characters are taken, which are characters 9 to 20.
                lstCyclesData.Items(lstCyclesData.Items.Count - 1).SubItems(1).Text = Mid(Ldata, 9, Len(Ldata) - 8)
            End If

            'Wake
            If Mid(Ldata, 6, 1) = "W" Then
                lstCycles.Items(lstCycles.Items.Count - 1).SubItems(10).Text = Mid(Ldata, 1, 5)
                lstCyclesData.Items(lstCyclesData.Items.Count - 1).SubItems(10).Text = Mid(Ldata, 9, Len(Ldata) - 8)
            End If
        Loop
        FileClose(1)
        ' ChangingCycle stays True while the boxes and combos are filled and goes back to False at
        ' the end of the method, so other code can tell these changes apart from user edits.
        ChangingCycle = True
        ' "0#" pads to two digits, so a day of 7 shows as "07".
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

        ' The combo text comes from the data list and is set as text, so it does not need to match
        ' an entry in the combo.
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

        For I = 0 To lstCycles.Items.Count - 1
            lstCycles.Items(I).BackColor = ScapeCBG
            lstCycles.Items(I).ForeColor = ScapeCH
        Next I
        ' The last row read gets the swapped colours and the selection, before sorting moves it.
        lstCycles.Items(lstCycles.Items.Count - 1).BackColor = ScapeCH
        lstCycles.Items(lstCycles.Items.Count - 1).ForeColor = ScapeCBG
        lstCycles.Items(lstCycles.Items.Count - 1).Selected = True

        ' Sorting is switched on for one sort by item text and then switched off, so rows added
        ' later stay where they are put. Both lists sort on the same day text, which keeps their
        ' rows paired.
        lstCycles.Sorting = SortOrder.Ascending
        lstCycles.Sort()
        lstCycles.Sorting = SortOrder.None
        lstCyclesData.Sorting = SortOrder.Ascending
        lstCyclesData.Sort()
        lstCyclesData.Sorting = SortOrder.None
        ChangingCycle = False

    End Function
    ''' <summary>
    ''' Rebuilds the Years array and the year and month tree from the dreamer's Dreams folder, then
    ''' shows the lessons for the current month, or the last month found if the current one is
    ''' absent.
    ''' </summary>
    Private Function Initialize_Lessons()
        ' Initialization stays True until the tree is finished.
        Initialization = True
        trvDreams.Nodes.Clear()
        trvDreams.BeginUpdate()
        'First, clear the array.
        J = 0
        Dim CurrentMonth As Boolean
        ' Clearing stops at the first row whose year cell is empty, and blanks columns 0 to 12 of
        ' each row before it. The scans below depend on that empty row to end.
        Do While Years(J, 0) <> ""
            For I = 0 To 12
                Years(J, I) = ""
            Next I
            J = J + 1
        Loop
        lstSort.Items.Clear()
        Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\", FileAttribute.Directory)

        ' Plain files, and on Windows "." and "..", come with the folders; only folders are kept.
        Do While Ldata <> ""
            If Mid(Ldata, 1, 1) <> "." And (GetAttr(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Ldata) And FileAttribute.Directory) <> 0 Then lstSort.Items.Add(Ldata)
            Ldata = Dir()
        Loop

        'So now, we do have a list of the directories. We have a choice in sorting this with the listbox sorted property and then going through each one, then sorting those 
        'directories, etc. Or, we can just read them in, sort only the directories and files by using a ListBox, and then get the next directory(s).
        'This would generally lead to having the amount of data of what we used the listbox sort for and then recall that data many times over.

        For I = 0 To lstSort.Items.Count - 1
            Years(I, 0) = lstSort.Items.Item(I)
        Next I

        'Now, use the Years array directories to get the MONTH directories.

        J = 0
        Do While Years(J, 0) <> ""
            Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Years(J, 0) & "\", FileAttribute.Directory)

            I = 0
            lstSort.Items.Clear()

            Do While Ldata <> ""
                ' The same filter as the year scan applies, so only month sub-folders are kept.
                If Mid(Ldata, 1, 1) <> "." And (GetAttr(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Years(J, 0) & "\" & Ldata) And FileAttribute.Directory) <> 0 Then lstSort.Items.Add(Ldata)
                Ldata = Dir()
            Loop

            For I = 0 To lstSort.Items.Count - 1
                ' The months of year J go into columns 1 upward.
                Years(J, I + 1) = lstSort.Items.Item(I)
            Next I
            J = J + 1
        Loop

        ' All Dir sweeps end before this loop. Comprehend_Lessons starts its own Dir listing, and
        ' Dir() only continues the latest one.
        I = 0
        Do While Years(I, 0) <> ""
            trvDreams.Nodes.Add(Years(I, 0))
            J = 1
            Do While Years(I, J) <> ""
                trvDreams.SelectedNode = trvDreams.Nodes(I)
                trvDreams.Nodes(I).Nodes.Add(Years(I, J))
                trvDreams.SelectedNode = trvDreams.Nodes(I).LastNode
                ' Characters 7 to 10 of CurrDate are compared to the year folder name and
                ' characters 4 and 5 to the month folder name. The comparison is exact text, so a
                ' month folder must match those two characters exactly.
                If Years(I, 0) = Mid(CurrDate, 7, 4) Then
                    If Years(I, J) = Mid(CurrDate, 4, 2) Then
                        CurrentMonth = True
                        trvDreams.Nodes(I).LastNode.BackColor = ScapeCH
                        trvDreams.Nodes(I).LastNode.ForeColor = ScapeCBG

                        lblDreamTitle.Text = Years(I, 0) & "\" & Years(I, J) & " Lessons"
                        Comprehend_Lessons(Years(I, 0), Years(I, J))

                    End If
                End If
                J = J + 1
            Loop
            I = I + 1
        Loop

        'If current year and month wasn't found by now, go to last lesson, when there is one.
        If CurrentMonth = False And I > 0 And J > 1 Then
            Comprehend_Lessons(Years(I - 1, 0), Years(I - 1, J - 1))
        End If
        trvDreams.EndUpdate()
        Initialization = False
    End Function
    ''' <summary>
    ''' Lists every file in the LY\LM dream folder that contains the lLesson marker, with the text
    ''' from the marker to the end of the file.
    ''' </summary>
    Private Function Comprehend_Lessons(ByVal LY As String, ByVal LM As String)
        ' Load_Cycle stores the cycle path in this Tag, so an empty Tag marks lstCycles as showing
        ' lessons.
        lstCycles.Tag = ""
        ' Clear removes both items and columns, which leaves only the two lesson columns added
        ' next.
        lstCycles.Clear()
        lstCycles.Columns.Add(lDream, 150, HorizontalAlignment.Center)
        lstCycles.Columns.Add(lLesson, 450, HorizontalAlignment.Left)
        Dim pntFind As Integer
        ' Without the Directory attribute, this pattern returns files only.
        Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & LY & "\" & LM & "\" & "*.*")
        Do While Ldata <> ""

            rtfSearch.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & LY & "\" & LM & "\" & Ldata, RichTextBoxStreamType.PlainText)
            ' Find returns -1 when the marker is absent, and files without a match get no row.
            pntFind = rtfSearch.Find(lLesson)
            If pntFind >= 0 Then
                ' Kept text starts eight characters after the match and runs to the end. For
                ' example, a match at 100 in a 500-character text gives start 108 and length 500 -
                ' 100 - 8 = 392, ending at the last character.
                rtfSearch.SelectionStart = pntFind + 8
                rtfSearch.SelectionLength = Len(rtfSearch.Text) - pntFind - 8
                lstCycles.Items.Add(Ldata)
                lstCycles.Items(lstCycles.Items.Count - 1).SubItems.Add(rtfSearch.SelectedText)
            End If
            Ldata = Dir()
        Loop
    End Function
End Class
