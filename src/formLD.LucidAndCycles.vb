' Handles the form's second-row navigation buttons, the graph and search buttons, and the
' sleep-cycle editor. Each navigation click asks to save while lblSave is bold (the unsaved flag),
' swaps button images, moves the lnPos2 marker and calls that screen's Initialize routine. In the
' editor, picking a row in lstCycles loads it into a strip of text and combo boxes laid over the
' columns. Editing any box calls Cycle_Change, which writes the boxes back into the row.
' ChangingCycle stops that write-back while a row is being loaded.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Public Class formLD
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Opens the check-box screen. lnPos2.Left holds the Left of the active button, so a click on
	''' the button already active does nothing.
	''' </summary>
	Private Sub imgChecks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgChecks.Click
		'—————————————————————————
		'TITLE:       Check Boxes Initialization Procedure
		'DESCRIPTION: Initializes Check Boxes Screen
		'—————————————————————————
		
		If lnPos2.Left = imgChecks.Left Then
			Exit Sub
		End If
		
		' A bold lblSave means there are unsaved edits; Cycle_Change sets it. AskSave leaves the
		' user's answer in MsgAns.
		If lblSave.Font.Bold = True Then
			
			      'ASK TO SAVE BEFORE QUITTING:
			
			AskSave("", 4)
			' On "No", only the flag is cleared, by restoring lblNew's font. Any answer other than
			' "Cancel" goes on to switch screens.
			If MsgAns = "Yes" Then
				
				      'IF YES SAVE LESSON:
				
				      imgSave_Click(sender, e)
			ElseIf MsgAns = "No" Then
				
				      'IF NO THEN UNDO CHANGES:
				
				      lblSave.Font = lblNew.Font
			ElseIf MsgAns = "Cancel" Then
				
				      'IF CANCEL THEN EXIT WITHOUT SAVING:
				
				Exit Sub
			End If
		End If
		' Default_Images_L is called first, so only the chosen button keeps its "b" bitmap, loaded
		' from the current DreamScape folder.
		Default_Images_L()
		imgChecks.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgChecksb.bmp")
		
		' Only this screen turns on tree check boxes here.
		trvDreams.CheckBoxes = True
		
		'COMPENSATION TO TRICK MOUSE MOVING EVENTS:
		
		lstCycles.Visible = False
		
		frmCycles.Visible = False
		
		' The marker moves before Initialize_Checks runs, so a second click on this button is
		' ignored from now on.
		lnPos2.Left = imgChecks.Left
		Initialize_Checks()
	End Sub
	
	''' <summary>
	''' Same steps as the check-box screen, but under On Error Resume Next. A failing line, such as
	''' a missing bitmap, is skipped rather than stopping the switch.
	''' </summary>
	Private Sub imgIncubation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgIncubation.Click
		'—————————————————————————
		'TITLE:       Incubation Load Procedure
		'DESCRIPTION: Loads Incubation Screen
		'—————————————————————————
		
		
		On Error Resume Next
		
		If lnPos2.Left = imgIncubation.Left Then
			Exit Sub
		End If
		
		If lblSave.Font.Bold = True Then
			
			      'ASK TO SAVE BEFORE QUITTING:
			
			AskSave("", 4)
			If MsgAns = "Yes" Then
				
				      'IF YES SAVE LESSON:
				
				      imgSave_Click(sender, e)
			ElseIf MsgAns = "No" Then
				
				      'IF NO THEN UNDO CHANGES:
				
				      lblSave.Font = lblNew.Font
			ElseIf MsgAns = "Cancel" Then
				
				      'IF CANCEL THEN EXIT WITHOUT SAVING:
				
				Exit Sub
			End If
		End If
		Default_Images_L()
		imgIncubation.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgIncubationb.bmp")
		
		'COMPENSATION TO TRICK MOUSE MOVING EVENTS:
		
		lstCycles.Visible = False
		
		frmCycles.Visible = False
		
		lnPos2.Left = imgIncubation.Left
		
		
		Initialize_Incubation()
		
		
	End Sub
	
	''' <summary>
	''' Shows the cycle editor. lstCycles and frmCycles are made visible here, and each of the other
	''' three screens hides them.
	''' </summary>
	Private Sub imgCycles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgCycles.Click
		'—————————————————————————
		'TITLE:       Cycle Boxes Initialization Procedure
		'DESCRIPTION: Initializes Cycle Boxes Screen
		'—————————————————————————
		
		If lnPos2.Left = imgCycles.Left Then
			Exit Sub
		End If
		
		If lblSave.Font.Bold = True Then
			
			      'ASK TO SAVE BEFORE QUITTING:
			
			AskSave("", 4)
			If MsgAns = "Yes" Then
				
				      'IF YES SAVE LESSON:
				
				      imgSave_Click(sender, e)
			ElseIf MsgAns = "No" Then
				
				      'IF NO THEN UNDO CHANGES:
				
				      lblSave.Font = lblNew.Font
			ElseIf MsgAns = "Cancel" Then
				
				      'IF CANCEL THEN EXIT WITHOUT SAVING:
				
				Exit Sub
			End If
		End If
		Default_Images_L()
		imgCycles.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgCyclesb.bmp")
		
		'COMPENSATION TO TRICK MOUSE MOVING EVENTS:
		
		lstCycles.Top = 64
		
		' The list is placed at a fixed Top of 64 and aligned with the left edge of rtfDreams.
		lstCycles.Left = rtfDreams.Left
		
		'COMPENSATION TO TRICK MOUSE MOVING EVENTS:
		
		lstCycles.Visible = True
		
		frmCycles.Visible = True
		
		lnPos2.Left = imgCycles.Left
		' Initialize_Cycles fills the list first. lstCycles_ColumnClick is then called directly to
		' size the edit boxes to the new columns.
		Initialize_Cycles()
		lstCycles_ColumnClick(sender, Ee)
	End Sub
	
	''' <summary>
	''' Same save-prompt and switch sequence as the other screens, ending in Initialize_Meditation.
	''' </summary>
	Private Sub imgMeditation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgMeditation.Click
		'—————————————————————————
		'TITLE:       Meditation Load Procedure
		'DESCRIPTION: Loads Meditation Screen
		'—————————————————————————
		
		If lnPos2.Left = imgMeditation.Left Then
			Exit Sub
		End If
		
		If lblSave.Font.Bold = True Then
			
			      'ASK TO SAVE BEFORE QUITTING:
			
			AskSave("", 4)
			If MsgAns = "Yes" Then
				
				      'IF YES SAVE LESSON:
				
				      imgSave_Click(sender, e)
			ElseIf MsgAns = "No" Then
				
				      'IF NO THEN UNDO CHANGES:
				
				      lblSave.Font = lblNew.Font
			ElseIf MsgAns = "Cancel" Then
				
				      'IF CANCEL THEN EXIT WITHOUT SAVING:
				
				Exit Sub
			End If
		End If
		Default_Images_L()
		imgMeditation.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgMeditationb.bmp")
		
		
		'COMPENSATION TO TRICK MOUSE MOVING EVENTS:
		
		lstCycles.Visible = False
		
		frmCycles.Visible = False
		
		lnPos2.Left = imgMeditation.Left
		
		Initialize_Meditation()
	End Sub
	
	''' <summary>
	''' lnPos tells which top-level view is active. With the dreams button's position, the
	''' directories are searched; otherwise the dreams are.
	''' </summary>
	Private Sub imgSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgSearch.Click
		'—————————————————————————
		'TITLE:       Search Button
		'DESCRIPTION: Searches Selected Directory
		'—————————————————————————
		
		If lnPos.Left = imgDreams.Left Then
			Search_Dirs()
			Exit Sub
		End If
		Search_Dreams()
		
	End Sub
	
	Private Sub cmbSearch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSearch.SelectedIndexChanged
	End Sub
	
	''' <summary>
	''' Shows the graph, its exit button and its combo box. It then fills the graph by directories
	''' or by dreams, using the same lnPos test as the search button.
	''' </summary>
	Private Sub lblGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGraph.Click
		'—————————————————————————
		'TITLE:       Graph Button 1
		'DESCRIPTION: Prepares Graph
		'—————————————————————————
		
		Graph.Visible = False
		Graph.Visible = True
		
		imgExitGraph.Visible = True
		cmbGraph.Visible = True
		If lnPos.Left = imgDreams.Left Then
			
			Graph_Dirs()
		Else
			Graph_Dreams()
		End If
	End Sub
	
	''' <summary>
	''' Does the same as lblGraph_Click, so either control opens the graph.
	''' </summary>
	Private Sub imgGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgGraph.Click
		'—————————————————————————
		'TITLE:       Graph Button 2
		'DESCRIPTION: Prepares Graph
		'—————————————————————————
		
		Graph.Visible = False
		Graph.Visible = True
		
		
		imgExitGraph.Visible = True
		cmbGraph.Visible = True
		
		If lnPos.Left = imgDreams.Left Then
			
			Graph_Dirs()
		Else
			Graph_Dreams()
		End If
		
	End Sub
	''' <summary>
	''' Hides the three controls that the graph buttons show.
	''' </summary>
	Private Sub imgExitGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgExitGraph.Click
		'—————————————————————————
		'TITLE:       Exit Graph Button
		'DESCRIPTION: Exits Graph Viewer
		'—————————————————————————
		Graph.Visible = False
		imgExitGraph.Visible = False
		cmbGraph.Visible = False
		
		
	End Sub
	
	''' <summary>
	''' The hover effect swaps the "a" and "b" exit bitmaps of the current DreamScape. Each swap
	''' reads the file from disk again.
	''' </summary>
	Private Sub imgExitGraph_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgExitGraph.MouseEnter
		imgExitGraph.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgExitb.bmp")
		
	End Sub
	Private Sub imgExitGraph_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgExitGraph.MouseLeave
		imgExitGraph.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgExita.bmp")
	End Sub
	
	Private Sub imgExitCompare_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgExitCompare.MouseEnter
		imgExitCompare.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgExitb.bmp")
	End Sub
	Private Sub imgExitCompare_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgExitCompare.MouseLeave
		imgExitCompare.Image = System.Drawing.Image.FromFile(Dir_LD & "DreamScapes\" & DreamScape & "\imgExita.bmp")
	End Sub
	
	''' <summary>
	''' Loads the selected row into the editor boxes. This only happens while SelDir is "Cycles" and
	''' a row is selected.
	''' </summary>
	Private Sub lstCycles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCycles.SelectedIndexChanged
		
		
		' The flag is also checked here, so this handler is not re-entered while a row is being
		' loaded.
		If ChangingCycle = True Then Exit Sub
		
		If SelDir = "Cycles" Then
			If lstCycles.SelectedIndices.Count = 0 Then
				Exit Sub
			End If
			' Setting the flag before filling the boxes matters. Each assignment fires a
			' TextChanged or SelectedIndexChanged handler, which calls Cycle_Change. Without the
			' flag, Cycle_Change would copy the old values of the boxes not yet filled into the
			' newly selected row.
			ChangingCycle = True
			' The day is padded to two digits: "7" becomes "07". Val reads only the leading
			' number.
			txtDay.Text = Format(Val(lstCycles.Items(lstCycles.SelectedIndices(0)).Text), "0#")
			txtSleep.Text = lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(1).Text
			txtREM1.Text = lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(2).Text
			txtREM2.Text = lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(3).Text
			txtREM3.Text = lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(4).Text
			txtREM4.Text = lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(5).Text
			txtREM5.Text = lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(6).Text
			txtREM6.Text = lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(7).Text
			txtREM7.Text = lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(8).Text
			txtREM8.Text = lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(9).Text
			txtWake.Text = lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(10).Text
			' Combo values come from lstCyclesData, a parallel list read at the same row index and
			' sub-item columns 1 to 10 as lstCycles. The two lists must keep the same row order.
			cmbSleep.Text = lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(1).Text
			cmbREM1.Text = lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(2).Text
			cmbREM2.Text = lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(3).Text
			cmbREM3.Text = lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(4).Text
			cmbREM4.Text = lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(5).Text
			cmbREM5.Text = lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(6).Text
			cmbREM6.Text = lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(7).Text
			cmbREM7.Text = lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(8).Text
			cmbREM8.Text = lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(9).Text
			cmbWake.Text = lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(10).Text
			
			
			' All rows get the normal colours, then the selected row gets them swapped. This keeps
			' exactly one row highlighted.
			For I = 0 To lstCycles.Items.Count - 1
				
				lstCycles.Items(I).BackColor = ScapeCBG
				lstCycles.Items(I).ForeColor = ScapeCH
			Next 
			lstCycles.Items(lstCycles.SelectedIndices(0)).BackColor = ScapeCH
			lstCycles.Items(lstCycles.SelectedIndices(0)).ForeColor = ScapeCBG
			
			ChangingCycle = False
		End If
	End Sub
	
	''' <summary>
	''' Lines up each edit box under its list column. It runs on a column click and is also called
	''' from imgCycles_Click.
	''' </summary>
	Private Sub lstCycles_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstCycles.ColumnClick
		
		On Error Resume Next
		
		' Nothing is laid out for the lessons view. On Error Resume Next skips any line whose
		' column index is missing.
		If SelDir = "Lessons" Then Exit Sub
		'PLACE TEXT BOXES:
		txtDay.Width = lstCycles.Columns(0).Width + 1
		' Each box is one pixel wider than its column and starts one pixel left of the previous
		' box's right edge, so the borders overlap. With columns 0 and 1 at 40 and 60, txtDay is
		' 41 wide, txtSleep sits at 40 with width 61, and txtREM1 starts at 100. Positions are
		' measured from txtDay's width alone, so they match the columns only while txtDay sits at
		' Left 0.
		txtSleep.Left = txtDay.Width - 1
		txtSleep.Width = lstCycles.Columns(1).Width + 1
		txtREM1.Left = txtSleep.Left + txtSleep.Width - 1
		txtREM1.Width = lstCycles.Columns(2).Width + 1
		txtREM2.Left = txtREM1.Left + txtREM1.Width - 1
		txtREM2.Width = lstCycles.Columns(3).Width + 1
		txtREM3.Left = txtREM2.Left + txtREM2.Width - 1
		txtREM3.Width = lstCycles.Columns(4).Width + 1
		txtREM4.Left = txtREM3.Left + txtREM3.Width - 1
		txtREM4.Width = lstCycles.Columns(5).Width + 1
		txtREM5.Left = txtREM4.Left + txtREM4.Width - 1
		txtREM5.Width = lstCycles.Columns(6).Width + 1
		txtREM6.Left = txtREM5.Left + txtREM5.Width - 1
		txtREM6.Width = lstCycles.Columns(7).Width + 1
		txtREM7.Left = txtREM6.Left + txtREM6.Width - 1
		txtREM7.Width = lstCycles.Columns(8).Width + 1
		txtREM8.Left = txtREM7.Left + txtREM7.Width - 1
		txtREM8.Width = lstCycles.Columns(9).Width + 1
		txtWake.Left = txtREM8.Left + txtREM8.Width - 1
		txtWake.Width = lstCycles.Columns(10).Width + 1
		
		'PLACE CALCULATION BUTTON:
		imgCalculate.Left = txtWake.Left + txtWake.Width
		
		
		'PLACE COMBO BOXES:
		cmbSleep.Left = txtSleep.Left
		' Each combo box copies the position and width of the text box above its column, after all
		' text boxes are placed.
		cmbSleep.Width = txtSleep.Width
		cmbREM1.Left = txtREM1.Left
		cmbREM1.Width = txtREM1.Width
		cmbREM2.Left = txtREM2.Left
		cmbREM2.Width = txtREM2.Width
		cmbREM3.Left = txtREM3.Left
		cmbREM3.Width = txtREM3.Width
		cmbREM4.Left = txtREM4.Left
		cmbREM4.Width = txtREM4.Width
		cmbREM5.Left = txtREM5.Left
		cmbREM5.Width = txtREM5.Width
		cmbREM6.Left = txtREM6.Left
		cmbREM6.Width = txtREM6.Width
		cmbREM7.Left = txtREM7.Left
		cmbREM7.Width = txtREM7.Width
		cmbREM8.Left = txtREM8.Left
		cmbREM8.Width = txtREM8.Width
		cmbWake.Left = txtWake.Left
		cmbWake.Width = txtWake.Width
		
	End Sub
	
	''' <summary>
	''' Each combo passes its column number in lstCyclesData: cmbSleep 1, cmbREM1 to cmbREM8 2 to 9,
	''' and cmbWake 10.
	''' </summary>
	Private Sub cmbREM3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbREM3.SelectedIndexChanged
		'CHANGE CYCLE...
		Cycle_Change(4)
	End Sub
	
	''' <summary>
	''' Fills the eight REM times and the wake time from the sleep time. Each REM comes 1 hour 30
	''' minutes after the one before, and wake comes 20 minutes after REM8. For sleep "22:00", REM1
	''' is 23:30, REM2 is 01:00, REM8 is 10:00 and wake is 10:20. Writing each box fires its
	''' TextChanged handler, which stores the value in the selected row.
	''' </summary>
	Private Sub imgCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgCalculate.Click
		Dim Minutes As Integer
		Dim Hours As Integer
		
		
		' txtSleep is read as fixed positions "HH:MM": characters 1 to 2 give the hours and 4 to 5
		' the minutes. Text that is not a number gives 0.
		Hours = CInt(Val(Mid(txtSleep.Text, 1, 2)))
		Minutes = CInt(Val(Mid(txtSleep.Text, 4, 2)))
		
		'REMS:
		'1:
		Minutes = Minutes + 30
		' Worked example from 23:45: the minutes become 75 and the hours 24. The carry makes them
		' 25 and 15, and the wrap below makes 25 into 1, giving "01:15".
		Hours = Hours + 1
		If Minutes >= 60 Then
			Hours = Hours + 1
			Minutes = Minutes - 60
		End If
		' One subtraction is enough here. Starting from hours 0 to 23, each step adds at most 2.
		If Hours > 23 Then Hours = Hours - 24
		txtREM1.Text = Format(Hours, "0#") & ":" & Format(Minutes, "0#")
		'2:
		Minutes = Minutes + 30
		Hours = Hours + 1
		If Minutes >= 60 Then
			Hours = Hours + 1
			Minutes = Minutes - 60
		End If
		If Hours > 23 Then Hours = Hours - 24
		txtREM2.Text = Format(Hours, "0#") & ":" & Format(Minutes, "0#")
		'3:
		Minutes = Minutes + 30
		Hours = Hours + 1
		If Minutes >= 60 Then
			Hours = Hours + 1
			Minutes = Minutes - 60
		End If
		If Hours > 23 Then Hours = Hours - 24
		txtREM3.Text = Format(Hours, "0#") & ":" & Format(Minutes, "0#")
		'4:
		Minutes = Minutes + 30
		Hours = Hours + 1
		If Minutes >= 60 Then
			Hours = Hours + 1
			Minutes = Minutes - 60
		End If
		If Hours > 23 Then Hours = Hours - 24
		txtREM4.Text = Format(Hours, "0#") & ":" & Format(Minutes, "0#")
		'5:
		Minutes = Minutes + 30
		Hours = Hours + 1
		If Minutes >= 60 Then
			Hours = Hours + 1
			Minutes = Minutes - 60
		End If
		If Hours > 23 Then Hours = Hours - 24
		txtREM5.Text = Format(Hours, "0#") & ":" & Format(Minutes, "0#")
		'6:
		Minutes = Minutes + 30
		Hours = Hours + 1
		If Minutes >= 60 Then
			Hours = Hours + 1
			Minutes = Minutes - 60
		End If
		If Hours > 23 Then Hours = Hours - 24
		txtREM6.Text = Format(Hours, "0#") & ":" & Format(Minutes, "0#")
		'7:
		Minutes = Minutes + 30
		Hours = Hours + 1
		If Minutes >= 60 Then
			Hours = Hours + 1
			Minutes = Minutes - 60
		End If
		If Hours > 23 Then Hours = Hours - 24
		txtREM7.Text = Format(Hours, "0#") & ":" & Format(Minutes, "0#")
		'8:
		Minutes = Minutes + 30
		Hours = Hours + 1
		If Minutes >= 60 Then
			Hours = Hours + 1
			Minutes = Minutes - 60
		End If
		If Hours > 23 Then Hours = Hours - 24
		txtREM8.Text = Format(Hours, "0#") & ":" & Format(Minutes, "0#")
		
		'Wake
		Minutes = Minutes + 20
		' Wake adds only 20 minutes, so only a minute carry can change the hour.
		If Minutes >= 60 Then
			Hours = Hours + 1
			Minutes = Minutes - 60
		End If
		If Hours > 23 Then Hours = Hours - 24
		txtWake.Text = Format(Hours, "0#") & ":" & Format(Minutes, "0#")
	End Sub
	
	''' <summary>
	''' Besides storing the edit, this handler finds which list row holds today's day of the month.
	''' </summary>
	Private Sub txtDay_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDay.TextChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(0)
		
		' This value stays unless a row matches.
		CurrDayCycle = 69
		
		' A row matches when its text equals today's two-digit day and CurrMonthCycle equals the
		' list's Tag. The loop never exits early, so with duplicate days the last matching row
		' wins.
		For I = 0 To lstCycles.Items.Count - 1
			If lstCycles.Items(I).Text = Format(Now, "dd") Then
				If CurrMonthCycle = lstCycles.Tag Then
					
					CurrDayCycle = I
					
				End If
			End If
		Next 
		
	End Sub
	
	
	''' <summary>
	''' Writes the editor boxes back into the selected row. It does nothing while ChangingCycle is
	''' set.
	''' </summary>
	Private Function Cycle_Change(ByVal Itm As Integer)
		'CHANGE CYCLE...
		
		On Error Resume Next
		
		'EXIT IF CHANGING:
		If ChangingCycle = True Then Exit Function
		
		'DIRECT EDITS
		lstCycles.Items(lstCycles.SelectedIndices(0)).Text = txtDay.Text
		' All ten text columns are copied on every call, whatever Itm is. Every text-box handler
		' passes 0, which writes no combo value.
		lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(1).Text = txtSleep.Text
		lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(2).Text = txtREM1.Text
		lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(3).Text = txtREM2.Text
		lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(4).Text = txtREM3.Text
		lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(5).Text = txtREM4.Text
		lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(6).Text = txtREM5.Text
		lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(7).Text = txtREM6.Text
		lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(8).Text = txtREM7.Text
		lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(9).Text = txtREM8.Text
		lstCycles.Items(lstCycles.SelectedIndices(0)).SubItems(10).Text = txtWake.Text
		
		' Itm picks the single combo box whose text goes to the same-numbered column of the
		' parallel lstCyclesData row. Values outside 1 to 10 write nothing there. The font change
		' after this marks the editor as unsaved.
		If (Itm = 1) Then
			lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(Itm).Text = cmbSleep.Text
		ElseIf (Itm = 2) Then 
			'COMBO BOX EDITS
			lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(Itm).Text = cmbREM1.Text
		ElseIf (Itm = 3) Then 
			lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(Itm).Text = cmbREM2.Text
		ElseIf (Itm = 4) Then 
			lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(Itm).Text = cmbREM3.Text
		ElseIf (Itm = 5) Then 
			lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(Itm).Text = cmbREM4.Text
		ElseIf (Itm = 6) Then 
			lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(Itm).Text = cmbREM5.Text
		ElseIf (Itm = 7) Then 
			lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(Itm).Text = cmbREM6.Text
		ElseIf (Itm = 8) Then 
			lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(Itm).Text = cmbREM7.Text
		ElseIf (Itm = 9) Then 
			lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(Itm).Text = cmbREM8.Text
		ElseIf (Itm = 10) Then 
			lstCyclesData.Items(lstCycles.SelectedIndices(0)).SubItems(Itm).Text = cmbWake.Text
		End If
		
		
		'GO TO UNSAVED STATE
		
		lblSave.Font = New Font(lblNew.Font, FontStyle.Bold)
		
	End Function
	
	''' <summary>
	''' Each text box passes 0, so only the text columns of the row are rewritten.
	''' </summary>
	Private Sub txtSleep_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSleep.TextChanged
		
		'CHANGE CYCLE....
		Cycle_Change(0)
	End Sub
	
	Private Sub txtREM1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtREM1.TextChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(0)
	End Sub
	
	Private Sub txtREM2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtREM2.TextChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(0)
	End Sub
	
	Private Sub txtREM3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtREM3.TextChanged
		
		'CHANGE CYCLE....
		Cycle_Change(0)
	End Sub
	
	Private Sub txtREM4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtREM4.TextChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(0)
	End Sub
	
	Private Sub txtREM5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtREM5.TextChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(0)
	End Sub
	
	Private Sub txtREM6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtREM6.TextChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(0)
	End Sub
	
	Private Sub txtREM7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtREM7.TextChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(0)
	End Sub
	
	Private Sub txtREM8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtREM8.TextChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(0)
	End Sub
	
	Private Sub txtWake_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWake.TextChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(0)
	End Sub
	
	''' <summary>
	''' Combo changes pass their column number, so the matching lstCyclesData cell is updated as
	''' well as the text columns.
	''' </summary>
	Private Sub cmbSleep_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSleep.SelectedIndexChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(1)
	End Sub
	
	Private Sub cmbREM1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbREM1.SelectedIndexChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(2)
	End Sub
	
	Private Sub cmbREM2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbREM2.SelectedIndexChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(3)
	End Sub
	
	
	Private Sub cmbREM4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbREM4.SelectedIndexChanged
		'CHANGE CYCLE....
		Cycle_Change(5)
	End Sub
	
	Private Sub cmbREM5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbREM5.SelectedIndexChanged
		'CHANGE CYCLE....
		Cycle_Change(6)
	End Sub
	
	Private Sub cmbREM6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbREM6.SelectedIndexChanged
		'CHANGE CYCLE....
		Cycle_Change(7)
	End Sub
	
	Private Sub cmbREM7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbREM7.SelectedIndexChanged
		'CHANGE CYCLE....
		Cycle_Change(8)
	End Sub
	
	
	Private Sub cmbREM8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbREM8.SelectedIndexChanged
		
		
		'CHANGE CYCLE....
		Cycle_Change(9)
	End Sub
	
	Private Sub cmbWake_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWake.SelectedIndexChanged
		'CHANGE CYCLE....
		Cycle_Change(10)
	End Sub
End Class
