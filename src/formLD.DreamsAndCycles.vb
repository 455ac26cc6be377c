Option Strict Off
Option Explicit On

Partial Public Class formLD
	Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------
	Private Function Initialize_Dreams() As Object

		'================================================================================
		' Function Name: Initialize_Dreams
		' Abstract: Maps the dreams
		'================================================================================

		Initialization = True

		imgSave.Enabled = True
		imgNew.Enabled = True

		'Initialize dreams
		trvDreams.Nodes.Clear()
		' Redrawing is suspended until EndUpdate, after all nodes are added.
		trvDreams.BeginUpdate()

		Dim CurrentShown, CurrentMonth, CurrentYear As Boolean

		J = 0
		' Clearing stops at the first row with an empty year name. Column 0 holds the year and
		' columns 1 to 12 hold its months.
		Do While Years(J, 0) <> ""
			For I = 0 To 12
				Years(J, I) = ""
			Next
			J = J + 1
		Loop

		lstSort.Items.Clear()

		Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\", FileAttribute.Directory)

		' With the Directory attribute Dir also returns plain files, and on Windows "." and "..";
		' only folders are years and months.
		Do While Ldata <> ""
			If Mid(Ldata, 1, 1) <> "." And (GetAttr(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Ldata) And FileAttribute.Directory) <> 0 Then lstSort.Items.Add(Ldata)
			Ldata = Dir$()
		Loop

		For I = 0 To lstSort.Items.Count - 1
			Years(I, 0) = lstSort.Items.Item(I)
		Next

		J = 0
		Do While Years(J, 0) <> ""
			Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Years(J, 0) & "\", FileAttribute.Directory)
			I = 0
			lstSort.Items.Clear()
			Do While Ldata <> ""
				If Mid(Ldata, 1, 1) <> "." And (GetAttr(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Years(J, 0) & "\" & Ldata) And FileAttribute.Directory) <> 0 Then lstSort.Items.Add(Ldata)
				Ldata = Dir$()
			Loop
			For I = 0 To lstSort.Items.Count - 1
				Years(J, I + 1) = lstSort.Items.Item(I)
			Next
			J = J + 1
		Loop

		'Loads the dream tree
		I = 0
		Do While Years(I, 0) <> ""

			trvDreams.Nodes.Add(Years(I, 0))
			J = 1
			Do While Years(I, J) <> ""
				' The new month node becomes SelectedNode so its files are added under it.
				' LastNode.LastNode below is the file just added.
				trvDreams.SelectedNode = trvDreams.Nodes(I)
				trvDreams.Nodes(I).Nodes.Add(Years(I, J))
				trvDreams.SelectedNode = trvDreams.Nodes(I).LastNode
				Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Years(I, 0) & "\" & Years(I, J) & "\*.*")
				Do While Ldata <> ""
					trvDreams.SelectedNode.Nodes.Add(Ldata)
					LastDream = Ldata

					'Load current year/month
					If Years(I, 0) = Mid(CurrDate, 7, 4) Then
						CurrentYear = True
						If Years(I, J) = Mid(CurrDate, 4, 2) Then
							' CurrentMonth is only set when the month folder lists at least one
							' file. An empty current-month folder gets the starter entry below.
							CurrentMonth = True
							trvDreams.Nodes(I).LastNode.LastNode.EnsureVisible()
							If CurrDream = Ldata Then
								'Initialize current month
								trvDreams.Nodes(I).LastNode.LastNode.EnsureVisible()
								trvDreams.Nodes(I).LastNode.LastNode.BackColor = ScapeCH
								trvDreams.Nodes(I).LastNode.LastNode.ForeColor = ScapeCBG
								rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Years(I, 0) & "\" & Years(I, J) & "\" & Ldata, RichTextBoxStreamType.PlainText)
								rtfSave.Text = rtfDreams.Text
								lblDreamTitle.Text = CurrDream
								CurrentShown = True
							End If
						End If
					End If
					Ldata = Dir$()
				Loop
				J = J + 1
			Loop
			I = I + 1
		Loop

		'Make sure the dir exists
		trvDreams.EndUpdate()

		Initialization = False

		' A year or month folder may exist and hold no dream yet, so each is made only when missing.
		If CurrentYear <> True And Dir(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4), FileAttribute.Directory) = "" Then MkDir(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4))
		If CurrentMonth <> True Then
			If Dir(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2), FileAttribute.Directory) = "" Then MkDir(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2))
			FileCopy(Dir_LD & "Languages\" & Lang & "\00  Liquid Dream", Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Mid(CurrDate, 7, 4) & "\" & Mid(CurrDate, 4, 2) & "\00  Liquid Dream")
			' The month folder now holds a starter entry, so the repeat scan sets CurrentMonth and
			' does not come back here. It sets Initialization again, resets the tree and selects the
			' dream, so this call has nothing left to do.
			Initialize_Dreams() 'just reinitialize, since the date is correct and it will fall through here the first time.
			Exit Function
		End If

		If Not CurrentShown Then
			'Switch to the latest month if the computer date is ahead of the last dream date.
			trvDreams.Nodes(I - 1).LastNode.LastNode.BackColor = ScapeCH
			trvDreams.Nodes(I - 1).LastNode.LastNode.ForeColor = ScapeCBG
			rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\Dreams\" & Years(I - 1, 0) & "\" & Years(I - 1, J - 1) & "\" & LastDream, RichTextBoxStreamType.PlainText)
			rtfSave.Text = rtfDreams.Text
			CurrDream = LastDream
			lblDreamTitle.Text = CurrDream
		End If

	End Function
    '------------------------------------------------------------------------------
    Private Function Initialize_Cycles() As Object

        Dim CYears(10) As String
        SelDir = "Cycles"

        Initialization = True

        imgSave.Enabled = True
        imgNew.Enabled = True

        'Initialize dreams
        trvDreams.Nodes.Clear()
        trvDreams.BeginUpdate()
        Dim CurrentShown, CurrentYear As Boolean

        For J = 0 To 10
            CYears(J) = ""
        Next
        J = 0

        lstSort.Items.Clear()

        Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Cycles\", FileAttribute.Directory)

        Do While Ldata <> ""
            If Mid(Ldata, 1, 1) <> "." And (GetAttr(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Cycles\" & Ldata) And FileAttribute.Directory) <> 0 Then lstSort.Items.Add(Ldata)
            Ldata = Dir$()
        Loop
        For I = 0 To lstSort.Items.Count - 1
            CYears(I) = lstSort.Items.Item(I)
        Next

        J = 0
        I = 0
        Do While CYears(J) <> ""
            trvDreams.Nodes.Add(CYears(J))
            Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Cycles\" & CYears(J) & "\*.*")

            Do While Ldata <> ""
                LastDream = Ldata
                trvDreams.Nodes(J).Nodes.Add(Ldata)
                If CYears(J) = Mid(CurrDate, 7, 4) Then
                    CurrentYear = True
                    If Ldata = Mid(CurrDate, 4, 2) Then
                        CurrentShown = True
                        trvDreams.Nodes(J).LastNode.EnsureVisible()
                        trvDreams.Nodes(J).LastNode.BackColor = ScapeCH
                        trvDreams.Nodes(J).LastNode.ForeColor = ScapeCBG
                        trvDreams.SelectedNode = trvDreams.Nodes(J).LastNode
                    End If
                End If
                Ldata = Dir$()
                I = I + 1
            Loop

            J = J + 1
        Loop

        'Make sure the dir exists
        trvDreams.EndUpdate()

        Initialization = False

        ' The year folder may exist and hold no month yet, so it is made only when missing.
        If CurrentYear <> True And Dir(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Cycles\" & Mid(CurrDate, 7, 4), FileAttribute.Directory) = "" Then MkDir(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Cycles\" & Mid(CurrDate, 7, 4))
        If Not CurrentShown Then
            Dim HFile As Integer = 1
            ' The month is padded to two digits, so "3" becomes "03". That matches the file-name
            ' test above once Initialize_Cycles rescans.
            FileOpen(HFile, Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Cycles\" & Mid(CurrDate, 7, 4) & "\" & Format(Val(Mid(CurrDate, 4, 2)), "0#"), OpenMode.Output)
            ' Write creates a placeholder record holding "x", so the month has a file to list.
            Write(HFile, "x")
            FileClose(HFile)
            Initialize_Cycles()
        Else
            Load_Cycle(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Cycles\" & CYears(J - 1) & "\" & Format(Val(Mid(CurrDate, 4, 2)), "0#"))
            ' Format with "" drops the padding, so the title shows "3" while the file is named
            ' "03".
            lblDreamTitle.Text = CYears(J - 1) & "\" & Format(Val(Mid(CurrDate, 4, 2)), "")
        End If

    End Function 'Initialize_Cycles

End Class
