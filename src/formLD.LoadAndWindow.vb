' Runs the main window's startup, layout and border resizing, and drives the Merlin agent through
' its tray menu. At load the form reads the dreamer's Settings file field by field and runs the
' initializers. It then reapplies the saved Merlin position, window bounds, divider, current items
' and graph settings, and builds the tray menu whose Show, Play, Stop and Exit handlers act on
' Merlin and the window. Resize lays out the panels from the form's width, height and the ln4
' divider, and records the normal-state bounds. MouseMove and MouseDown share FormHotspot to map a
' point to a border zone, then either pick a cursor or hand the press to Windows for sizing.
Partial Public Class formLD
	Inherits System.Windows.Forms.Form

#Region "Designer"
    ''' <summary>
    ''' Four colours, indexes 0 to 3.
    ''' </summary>
    Private miGradient(3) As System.Drawing.Color

    Public Sub New()
        MyBase.New()
        ' Errors raised while building the controls are skipped, so the form can come up with some
        ' controls left unset.
        On Error Resume Next
        InitializeComponent()
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "Agent Icons in System Tray"
    Public Sub ExitSelect(ByVal sender As Object, ByVal e As EventArgs)
        ' The icon is hidden before the exit handler runs, so it is taken off the tray first.
        tskIcon.Visible = False
        imgExit_Click(sender, e)
    End Sub

    Public Sub ShowFormSelect(ByVal sender As Object, ByVal e As EventArgs)
        ' Only restores a minimized or maximized window to normal size; it does not activate or
        ' show a hidden form.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Public Sub PlaySelect(ByVal sender As Object, ByVal e As EventArgs)
        Dim CB As IDataObject = Clipboard.GetDataObject()
        ' Does nothing when the clipboard holds no text.
        If CB.GetDataPresent(DataFormats.Text) Then
            ' Stop any speech in progress so the new text does not queue behind it. A stopped
            ' speech raises no bookmark 69, so Speaking is cleared here.
            Merlin.StopAll()
            Speaking = False

            ' An empty Tag marks this text as clipboard text, unlike the intro, which sets the Tag
            ' to "cim".
            Me.rtfMerlin.Tag = ""
            Me.rtfMerlin.Text = CB.GetData(DataFormats.Text)
            ' Resets MerlinTick and enables tmrMerlin, the same sequence Load uses to start the
            ' intro text.
            MerlinTick = 0
            Me.tmrMerlin.Enabled = True
        End If
    End Sub

    Public Sub StopSelect(ByVal sender As Object, ByVal e As EventArgs)
        ' Clears both the speaking and paused flags and resets the timer interval, so a later Play
        ' starts from a clean state.
        Speaking = False
        MerlinPaused = False
        tmrMerlin.Interval = 10
        Merlin.SoundEffectsOn = False
        Merlin.StopAll()
        ' Merlin is returned to its rest pose after his queued actions are stopped.
        Merlin.Play("RestPose")
        tmrMerlin.Enabled = False
        imgPause.Visible = False
    End Sub
#End Region

	Private Sub formLD_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Any failing read or conversion below is skipped, so a missing or short Settings file
        ' leaves the earlier values in place.
        On Error Resume Next

        ' Ensure the form is loaded before renaming
		Loading = True

		' Every data path is built from the working directory at start-up, not from the
		' executable's folder.
		Dir_LD = CurDir() & "\"

        ' Load Language Dir Info
		Ldata = Dir$(Dir_LD & "Dreamers\", vbDirectory)
		' The name returned first by the directory listing is used as the dreamer.
		LDreamer = Ldata
		lblUser.Text = Ldata
		lblLogo.Text = Ldata

		FileOpen(1, (Dir_LD & "Dreamers\") & LDreamer & "\Settings", OpenMode.Input)
		Input(1, Ldata)
		Lang = Ldata
		' A field equal to the dreamer name falls back to a default: English here, Base for the
		' dream scape below.
		If Lang = LDreamer Then Lang = "English"

		Input(1, Ldata)
		DreamScape = Ldata
		If DreamScape = LDreamer Then DreamScape = "Base"

		FileClose(1)

        ' Initialize
		SelDir = "Dreams"
		LDate = Today
		CurrDate = Format(Now, "dd/MM/yyyy")
		lnPos.Left = imgDreams.Left
		Initialize_Language()
		Initialize_DreamScape()
		' Merlin must be loaded here, before the Settings file is read a second time, because
		' fields four and five are written to Merlin.Left and Merlin.Top.
		Initialize_Merlin()
		Initialize_Cycles()
		' SelDir is set again just before Initialize_Dreams, so whatever the earlier initializers
		' leave in it does not change the folder shown.
		SelDir = "Dreams"
		Initialize_Dreams()
		Resize_Text()

		' Read the window position/size
		FileOpen(1, (Dir_LD & "Dreamers\" & LDreamer & "\Settings"), OpenMode.Input)
		' The file is reopened from the start, so the first three fields are read and discarded:
		' language, dream scape and one unused field.
		Input(1, Ldata)
		Input(1, Ldata)
		Input(1, Ldata)
		Merlin.Left = CShort(Ldata)
		Input(1, Ldata)
		Merlin.Top = CShort(Ldata)
		Input(1, Ldata)
		MS = Ldata
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Input(1, Ldata)
		' Saved bounds are clamped: a negative left or top becomes 0, a width under 800 becomes
		' 800 and a height under 600 becomes 600, so a stored width of 640 opens at 800.
		If CDbl(Ldata) < 0 Then Ldata = "0"
		Me.Left = CInt(Ldata)
		MeLeft = CInt(Ldata)
		Input(1, Ldata)
		If CDbl(Ldata) < 0 Then Ldata = "0"
		Me.Top = CInt(Ldata)
		MeTop = CInt(Ldata)
		Input(1, Ldata)
		If CDbl(Ldata) < 800 Then Ldata = "800"
		Me.Width =CInt(Ldata)
		MeWidth = CInt(Ldata)
		Input(1, Ldata)
		If CDbl(Ldata) < 600 Then Ldata = "600"
		Me.Height = CInt(Ldata)
		MeHeight = CInt(Ldata)
		Input(1, Ldata)
		' The eleventh field holds the saved window state, compared with the numeric value of
		' FormWindowState.Maximized.
		If CDbl(Ldata) = FormWindowState.Maximized Then
			imgMax_Click(sender, e)
			imgLogo.Height = Screen.PrimaryScreen.Bounds.Height
			imgLogo.Width = Screen.PrimaryScreen.Bounds.Width
		Else
			imgLogo.Height = Me.Height
			imgLogo.Width = Me.Width
		End If
		Input(1, Ldata)
		ln4.Left = CInt(Ldata)
		' The divider is kept at least 100 pixels from the left, and Resize_Text is run again
		' because the text layout depends on its position.
		If ln4.Left < 100 Then ln4.Left = 100
		Resize_Text()

        ' Load Current Dream Info
		Input(1, Ldata)
		CurrCharacter = Ldata
		Input(1, Ldata)
		CurrTheme = Ldata
		Input(1, Ldata)
		CurrAnchor = Ldata
		Input(1, Ldata)
		CurrLocation = Ldata
		Input(1, Ldata)
		CurrObject = Ldata
		Input(1, Ldata)
		' Opacity is never restored below 40.
		If CDbl(Ldata) < 40 Then Ldata = "40"
		Me.txtOpacity.Text = Ldata

        ' Load the RCI values
		Input(1, Ldata)
		Me.txtRCI.Text = Ldata
		Input(1, Ldata)
		Me.cmbGraph.Text = Ldata
		Me.cmbGraph.SelectedItem = Ldata
		Input(1, Ldata)
		' Val turns a missing or non-numeric count into 0, which starts the first-run intro below.
		LoadedTimes = Val(Ldata)

		FileClose(1)

		' Add or not the Lucid Button to the Toolbar
		FileOpen(1, (Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\" & "Checks.ldf"), OpenMode.Input)
		Input(1, Ldata)
		' Only the exact field "#TRUE#" checks the box; any other value leaves it as the designer
		' set it.
		If Ldata = "#TRUE#" Then Me.chkChecks.Checked = True
		FileClose(1)
        ' Loading stays True until all saved settings have been applied.
        Loading = False

        ' Focus the window on your Dream Text Part
		Me.rtfDreams.Focus()

	    ' Initialize font specifics
	    lblSave.Font = lblNew.Font

	    ' Start Merlin the first time the user launches LD2
	    If LoadedTimes = 0 Then
		   Merlin.SoundEffectsOn = True
		    If Merlin.Visible = False Then Merlin.Show()
		    ' The "cim" Tag marks the loaded text as the intro, as opposed to clipboard text from
		    ' PlaySelect.
		    rtfMerlin.Tag = "cim"
		    rtfMerlin.LoadFile((Dir_LD & "Languages\" & Lang) & "\Merlin\Intro", RichTextBoxStreamType.PlainText)
		    MerlinTick = 0
		    tmrMerlin.Enabled = True
	    End If

	    ' Initialize the Agent System Tray icon
	    Dim TrayMenuItem(4) As MenuItem

        ' Initialize the system tray elements
	    TrayMenuItem(0) = New MenuItem("Show", New System.EventHandler(AddressOf ShowFormSelect))
	    TrayMenuItem(0).DefaultItem = True
	    TrayMenuItem(1) = New MenuItem("Play", New System.EventHandler(AddressOf PlaySelect))
	    TrayMenuItem(2) = New MenuItem("Stop", New System.EventHandler(AddressOf StopSelect))
	    ' A caption of "-" makes this entry a separator between Stop and Exit.
	    TrayMenuItem(3) = New MenuItem("-")
	    TrayMenuItem(4) = New MenuItem("Exit", New System.EventHandler(AddressOf ExitSelect))
	    Dim myTrayMenu As New ContextMenu(TrayMenuItem)

	    ' Initialize it
	    Me.tskIcon.ContextMenu = myTrayMenu
	End Sub

    'This subroutine set the border cursors of the form, depending of the mouse position.
	Private Sub formLD_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

		' Dividing by MouseButtons.Left gives 1 for left, 2 for right, 4 for middle and 0 for none.
		Dim Button As Short = eventArgs.Button \ MouseButtons.Left
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		Dim eHotspot As Integer
		' A cursor is chosen only while no button is held; during a drag the cursor is left alone.
		If Button = 0 Then
			eHotspot = FormHotspot(X, Y)
			Select Case eHotspot
				Case eAll
					Me.Cursor = System.Windows.Forms.Cursors.Default
				' Codes not matched here, including any outside the eWidth1 to eEdgeBottomRight
				' range, leave the cursor as it is.
				Case eWidth1 To eEdgeBottomRight
					Me.Cursor = FormMousePointer(eHotspot)
			End Select
		End If
	End Sub

	Private Sub formLD_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

		On Error Resume Next
		' A minimized form has no usable size, so no layout is done for it.
		If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then 'Error if you dont do this
			' Setting Width or Height raises Resize again, so this pass exits and the nested call
			' does the layout with the corrected size.
			If Me.Width < 799 Then
				Me.Width = 799
				Exit Sub
			ElseIf Me.Height < 599 Then
				Me.Height = 599
				Exit Sub
			End If
		Else
			Exit Sub
		End If
		lblTitle.Width = Me.Width -30
        imgExit.Left = Me.Width - imgExit.Width - 5
        imgMax.Left = Me.Width - imgExit.Width * 2 - 5
        imgMin.Left = Me.Width - imgExit.Width * 3 - 5
        frmDreams.Width = Me.Width - 18
        frmDreams.Height = Me.Height - 160
        trvDreams.Height = Me.Height - 205
        rtfDreams.Height = Me.Height - 212
        ' Right-hand panels take the width from the ln4 divider to the right edge, less a margin,
        ' so moving ln4 changes their widths on the next resize.
        rtfDreams.Width = Me.Width - ln4.Left - 25
        frmSettings.Width = Me.Width - 15
        frmSettings.Height = Me.Height - 160
        frmAbout.Width = Me.Width - 19
        frmAbout.Height = Me.Height - 110
        imgDf.Width = Me.Width - 19
        imgDf.Height = Me.Height - 120
        frmCompare.Left = ln4.Left + 15
        frmCompare.Width = Me.Width - ln4.Left - 23
        frmCompare.Height = Me.Height - 160
        trvCompare.Height = frmCompare.Height - 10
        lstV.Height = frmCompare.Height - 10
        lstV.Width = frmCompare.Width - 200
        lstCycles.Height = rtfDreams.Height - 20
        lstCycles.Width = Me.Width - ln4.Left - 25
        frmCycles.Width = Me.Width - ln4.Left - 25
        Graph.Height = Me.Height - 180
        Graph.Width = Me.Width - ln4.Left - 25
        lblDreamTitle.Width = Me.Width - ln4.Left - 25
        ln4.Height = frmDreams.Height
        imgExitGraph.Left = Me.Width - 45
        cmbGraph.Left = imgExitGraph.Left - cmbGraph.Width + imgExitGraph.Width + 5
        imgExitCompare.Left = Me.Width - 45
        imgDelete.Top = Me.Height - 195

		' Resize rectangle
		lnBL1.Left = 0
        lnBL1.Top = 0
        lnBL1.Height = Me.Height
        lnBL2.Left = 1
        lnBL2.Top = 1
        lnBL2.Height = Me.Height - 2
        lnBL3.Left = 2
        lnBL3.Top = 2
        lnBL3.Height = Me.Height - 4
        lnBR1.Left = Me.Width - 1
        lnBR1.Top = 0
        lnBR1.Height = Me.Height
        lnBR2.Left = Me.Width - 2
        lnBR2.Top = 1
        lnBR2.Height = Me.Height - 2
        lnBR3.Left = Me.Width - 3
        lnBR3.Top = 2
		lnBR3.Height = Me.Height - 4
		lnBT1.Left = 0
		lnBT1.Top = 0
		lnBT1.Width = Me.Width
		lnBT2.Left = 1
		lnBT2.Top = 1
        lnBT2.Width = Me.Width - 2
        lnBT3.Left = 2
        lnBT3.Top = 2
		lnBT3.Width = Me.Width - 4
		lnBB1.Left = 0
		lnBB1.Top = Me.Height - 1
		lnBB1.Width = Me.Width
		lnBB2.Left = 1
		lnBB2.Top = Me.Height - 2
        lnBB2.Width = Me.Width - 2
        lnBB3.Left = 2
        lnBB3.Top = Me.Height - 3
		lnBB3.Width = Me.Width - 4
		lblLogo.Width = Me.Width -900
        ' The logo font size follows its width: at a form width of 1800 the label is 900 wide and
        ' the font is 100.
        lblLogo.Font = New System.Drawing.Font(lblNew.Font.Name, Int(lblLogo.Width / 9))

		' Update Original Window Size
		If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
			' Bounds are recorded only in the normal state, so maximized bounds never overwrite
			' the size to restore.
			MeLeft = Me.Left
			MeTop = Me.Top
			MeWidth = Me.Width
			MeHeight = Me.Height
		End If
	End Sub

    'This subroutine starts resizing the form from its borders.
	Private Sub formLD_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

		Dim Button As Short = eventArgs.Button \ MouseButtons.Left
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		Dim eHotspot As Integer
		' Only a left press on a border starts sizing.
		If Button = 1 Then
			eHotspot = FormHotspot(X, Y)
			Select Case eHotspot
				Case eAll
				Case eWidth1 To eEdgeBottomRight
					' Capture is released and WM_NCLBUTTONDOWN is sent with the hotspot as its
					' hit-test code, so Windows runs its own sizing loop; the hotspot constants
					' must therefore hold the Windows hit-test values for those borders.
					ReleaseCapture()
					SendMessage(Me.Handle.ToInt32, WM_NCLBUTTONDOWN, eHotspot, 0)
			End Select
		End If
	End Sub

    ' Set and return border cursors depending on mouse location
    Private Function FormMousePointer(ByVal eHotspot As Integer) As System.Windows.Forms.Cursor
        ' Opposite corners share a diagonal cursor: top-left and bottom-right use SizeNWSE,
        ' top-right and bottom-left use SizeNESW.
        Select Case eHotspot
            Case eWidth1
                FormMousePointer = System.Windows.Forms.Cursors.SizeWE
            Case eWidth2
                FormMousePointer = System.Windows.Forms.Cursors.SizeWE
            Case eHeight1
                FormMousePointer = System.Windows.Forms.Cursors.SizeNS
            Case eEdgeTopLeft
                FormMousePointer = System.Windows.Forms.Cursors.SizeNWSE
            Case eEdgeTopRight
                FormMousePointer = System.Windows.Forms.Cursors.SizeNESW
            Case eHeight2
                FormMousePointer = System.Windows.Forms.Cursors.SizeNS
            Case eEdgeBottomLeft
                FormMousePointer = System.Windows.Forms.Cursors.SizeNESW
            Case eEdgeBottomRight
                FormMousePointer = System.Windows.Forms.Cursors.SizeNWSE
            Case Else
                FormMousePointer = System.Windows.Forms.Cursors.Default
        End Select
    End Function

    ' Return Form border location depending on X Y location
    Private Function FormHotspot(ByVal X As Long, ByVal Y As Long) As Long

        ' Points outside the client area give eOutside; inside, the left and right bands are
        ' tested first, so a corner takes precedence over the top or bottom band.
        If X < 0 Or Y < 0 Or X >= Me.Width Or Y >= Me.Height Then
            FormHotspot = eOutside
        ElseIf X < nResize Then
            If Y < nResize Then
                FormHotspot = eEdgeTopLeft
            ElseIf Y + nResize >= Me.Height Then
                FormHotspot = eEdgeBottomLeft
            Else
                FormHotspot = eWidth1
            End If
        ElseIf X + nResize >= Me.Width Then
            If Y < nResize Then
                FormHotspot = eEdgeTopRight
            ElseIf Y + nResize >= Me.Height Then
                FormHotspot = eEdgeBottomRight
            Else
                FormHotspot = eWidth2
            End If
        ElseIf Y < nResize Then
            FormHotspot = eHeight1
        ElseIf Y + nResize >= Me.Height Then
            FormHotspot = eHeight2
        Else
            FormHotspot = eAll
        End If
    End Function

    'Load Merlin properties. Himself & Settings
    Private Function Initialize_Merlin()
        'Load agent
        Agent.Characters.Load("Merlin", Dir_LD & "Merlin.acs")
        Merlin = Nothing
        ' The loaded character replaces any earlier Merlin reference.
        Merlin = Agent.Characters("Merlin")
        Merlin.LanguageID = 1033
        Merlin.LanguageID = MerlinLang : Merlin.IdleOn = True

        ' Shut off sound effects
        Merlin.SoundEffectsOn = False

        'Change Balloon UI
        Merlin.Balloon.Style = Merlin.Balloon.Style And Not 2

    End Function

    'Display the dream story
    Private Function Initialize_Dir()
        On Error Resume Next
        Dim Term As Integer
        Dim Found As Boolean

        ' The search box, Lucid panel and tree are reset before the selected folder is listed
        ' again.
        cmbSearch.Items.Clear()
        cmbSearch.Text = ""
        frmLucid.Visible = False
        Initialization = True
        imgSave.Enabled = True
        imgNew.Enabled = True
        trvDreams.Nodes.Clear()
        ' Prevent UI From Being Redrawn.
        trvDreams.BeginUpdate()
        Found = False
        ' The folder for the current category is created when it is missing, so the listing below
        ' never points to an absent folder.
        If Dir$(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\", vbDirectory) = "" Then MkDir(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir)
        Ldata = Dir$(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\*.*", vbNormal)

        ' Here we declare the treeview nodes, one by one
        Do While Not Ldata = ""
            trvDreams.Nodes.Add(Ldata)
            Ldata = Dir$()
        Loop
        Term = trvDreams.GetNodeCount(False) - 1
        For I = 0 To Term
            If SelDir = "Characters" And CurrCharacter = trvDreams.Nodes(I).Text Then
                Found = True : Exit For
            ElseIf SelDir = "Anchors" And CurrAnchor = trvDreams.Nodes(I).Text Then
                Found = True : Exit For
            ElseIf SelDir = "Themes" And CurrTheme = trvDreams.Nodes(I).Text Then
                Found = True : Exit For
            ElseIf SelDir = "Locations" And CurrLocation = trvDreams.Nodes(I).Text Then
                Found = True : Exit For
            ElseIf SelDir = "Objects" And CurrObject = trvDreams.Nodes(I).Text Then
                Found = True : Exit For
            End If
        Next I

        ' Focus on the last dream
        If Found = True Then
            lblDreamTitle.Text = trvDreams.Nodes(I).Text
            trvDreams.Nodes(I).BackColor = ScapeCH : trvDreams.Nodes(I).ForeColor = ScapeCBG
        Else
            rtfDreams.Text = ""
            rtfSave.Text = rtfDreams.Text
            trvDreams.EndUpdate()
            lblDreamTitle.Text = ""
            lblDreamTitle.Text = trvDreams.Nodes(0).Text
            trvDreams.Nodes(0).BackColor = ScapeCH : trvDreams.Nodes(0).ForeColor = ScapeCBG
        End If

        ' Load hist dream
        If Renaming = False Then
            rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\" & SelDir & "\" & lblDreamTitle.Text, RichTextBoxStreamType.PlainText)
            ' rtfSave keeps a copy of the text just loaded.
            rtfSave.Text = rtfDreams.Text
        End If

        trvDreams.EndUpdate()
        Initialization = False
    End Function

End Class
