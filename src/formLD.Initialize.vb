' Restyles the main form from a dream-scape folder, loads its captions from a language folder, and
' rebuilds the shared tree, editor and title for four sections. Lucidity lessons come from the
' language folder, while Incubation, Meditation and Checks come from the dreamer's own folders.
' All the readers use file number 1 and the form's Ldata field, so each closes the file before the
' next one opens it. The list builders highlight the first or renamed node with ScapeCH and
' ScapeCBG, so the dream-scape colours should be loaded before any list is built. Renaming,
' Initialization and SelDir are shared state: a rebuild reads the first and sets the other two.
Option Strict Off
Option Explicit On

Partial Public Class formLD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads six colour names from the scape's Settings.lds and applies them by control-name
    ''' prefix, then loads the button bitmaps from the same folder; any failing read or load is
    ''' skipped under Resume Next.
    ''' </summary>
    Private Function Initialize_DreamScape()
        '//////////////////////////////////////////////////////////////////////////////////////// DREAMSCAPE
        On Error Resume Next

        FileOpen(1, Dir_LD & "DreamScapes\" & DreamScape & "\Settings.lds", OpenMode.Input)
        ' Color.FromName does not raise on an unrecognised name, so a misspelt entry gives an
        ' unknown colour instead of an error.
        Input(1, Ldata) : ScapeCBG = System.Drawing.Color.FromName(Ldata)
        Input(1, Ldata) : ScapeCN = System.Drawing.Color.FromName(Ldata)
        Input(1, Ldata) : ScapeCH = System.Drawing.Color.FromName(Ldata)
        Input(1, Ldata) : ScapeCL = System.Drawing.Color.FromName(Ldata)
        Input(1, Ldata) : ScapeCL1 = System.Drawing.Color.FromName(Ldata)
        Input(1, Ldata) : ScapeCL2 = System.Drawing.Color.FromName(Ldata)
        FileClose(1)

        Me.BackColor = ScapeCBG
        ' Only the first three letters of each name pick the colours, so a new control needs a
        ' matching prefix to be themed.
        For I = 0 To Me.Controls.Count - 1
            If Mid(Me.Controls(I).Name, 1, 3) = "lbl" Then
                Me.Controls(I).BackColor = ScapeCBG
                Me.Controls(I).ForeColor = ScapeCN
            ElseIf Mid(Me.Controls(I).Name, 1, 3) = "frm" Then
                ' Only one level of nesting is walked: controls directly inside an "frm" container
                ' are themed, but anything deeper is left as it is.
                For J = 0 To Me.Controls(I).Controls.Count - 1
                    If Mid(Me.Controls(I).Controls(J).Name, 1, 3) = "lbl" Then
                        Me.Controls(I).Controls(J).BackColor = ScapeCBG
                        Me.Controls(I).Controls(J).ForeColor = ScapeCN
                    ElseIf Mid(Me.Controls(I).Controls(J).Name, 1, 3) = "rtf" Then
                        Me.Controls(I).Controls(J).BackColor = ScapeCBG
                        Me.Controls(I).Controls(J).ForeColor = ScapeCH
                    ElseIf Mid(Me.Controls(I).Controls(J).Name, 1, 3) = "trv" Then
                        Me.Controls(I).Controls(J).BackColor = ScapeCBG
                        Me.Controls(I).Controls(J).ForeColor = ScapeCH
                    ElseIf Mid(Me.Controls(I).Controls(J).Name, 1, 3) = "txt" Then
                        Me.Controls(I).Controls(J).BackColor = ScapeCBG
                        Me.Controls(I).Controls(J).ForeColor = ScapeCH
                    ElseIf Mid(Me.Controls(I).Controls(J).Name, 1, 3) = "lst" Then
                        Me.Controls(I).Controls(J).BackColor = ScapeCBG
                        Me.Controls(I).Controls(J).ForeColor = ScapeCH
                    ElseIf Mid(Me.Controls(I).Controls(J).Name, 1, 3) = "cmb" Then
                        Me.Controls(I).Controls(J).BackColor = ScapeCBG
                        Me.Controls(I).Controls(J).ForeColor = ScapeCH
                    ElseIf Mid(Me.Controls(I).Controls(J).Name, 1, 2) = "ln" Then
                        ' A line inside a container takes the highlight colour as its fill, unlike
                        ' a top-level line.
                        Me.Controls(I).Controls(J).BackColor = ScapeCH
                    End If
                Next
            ElseIf Mid(Me.Controls(I).Name, 1, 3) = "txt" Then
                Me.Controls(I).BackColor = ScapeCBG
                Me.Controls(I).ForeColor = ScapeCH
            ElseIf Mid(Me.Controls(I).Name, 1, 3) = "lst" Then
                Me.Controls(I).BackColor = ScapeCBG
                Me.Controls(I).ForeColor = ScapeCH
            ElseIf Mid(Me.Controls(I).Name, 1, 3) = "cmb" Then
                Me.Controls(I).BackColor = ScapeCBG
                Me.Controls(I).ForeColor = ScapeCH
            ElseIf Mid(Me.Controls(I).Name, 1, 2) = "ln" Then
                ' Every top-level line first gets the normal colour. Those starting "lnB" are then
                ' overridden by their fifth character: "lnB2x" gets ScapeCL2 and "lnB1" gets
                ' ScapeCL.
                Me.Controls(I).BackColor = ScapeCN
                If Mid(Me.Controls(I).Name, 1, 3) = "lnB" Then
                    If Mid(Me.Controls(I).Name, 5, 1) = "2" Then
                        Me.Controls(I).BackColor = ScapeCL2
                    Else
                        Me.Controls(I).BackColor = ScapeCL
                    End If
                End If
            End If
        Next
        ' These assignments come after the loop so they win over the prefix rules; lblDreamTitle
        ' would otherwise have the normal colour.
        Graph.ForeColor = ScapeCH
        Graph.BackColor = ScapeCBG
        lblDreamTitle.BackColor = ScapeCBG
        lblDreamTitle.ForeColor = ScapeCH
        ' The title reverses the scheme: the line-2 colour becomes its fill and the background
        ' colour becomes its text.
        lblTitle.BackColor = ScapeCL2
        lblTitle.ForeColor = ScapeCBG

        ' Button Images
        imgNew.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgNew.bmp")
        ' Each bitmap is read from the scape folder by a fixed file name, and most names carry an
        ' "a" suffix. A missing file is stepped over and leaves that button's current image.
        imgSave.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgSave.bmp")
        imgCharacters.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgCharactersa.bmp")
        ' The Dreams button alone loads its "b" bitmap.
        imgDreams.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgDreamsb.bmp")
        imgThemes.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgThemesa.bmp")
        imgAnchors.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgAnchorsa.bmp")
        imgLocations.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgLocationsa.bmp")
        imgObjects.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgObjectsa.bmp")
        imgLucid.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgLucida.bmp")
        imgSettings.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgSettingsa.bmp")
        imgAbout.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgAbouta.bmp")
        imgMin.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgMina.bmp")
        imgMax.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgMaxa.bmp")
        imgExit.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgExita.bmp")
        imgMerlinHouse.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgMerlin.bmp")
        imgCut.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgCuta.bmp")
        imgCopy.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgCopya.bmp")
        imgPaste.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgPastea.bmp")
        imgUndo.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgUndoa.bmp")
        imgDelete.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgDeletea.bmp")
        imgSearch.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgSearch.bmp")
        imgGraph.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgGraph.bmp")
        imgCompare.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgCompare.bmp")
        imgLucidity.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgLuciditya.bmp")
        imgChecks.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgChecksa.bmp")
        imgCycles.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgCyclesa.bmp")
        imgIncubation.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgIncubationa.bmp")
        imgMeditation.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgMeditationa.bmp")
        imgLessons.Image = Image.FromFile(Dir_LD & "DreamScapes\" + DreamScape & "\imgLessonsa.bmp")

    End Function

    ''' <summary>
    ''' Fills captions, the form's label strings, the graph choices and MerlinLang from the
    ''' language's Data.ldl, strictly by position.
    ''' </summary>
    Private Function Initialize_Language()
        '//////////////////////////////////////////////////////////////////////////////////////// LANGUAGE
        On Error Resume Next

        ' Input reads one delimited field per call, so adding or removing an entry shifts every
        ' value after it onto the wrong target.
        FileOpen(1, Dir_LD & "Languages\" & Lang & "\Data.ldl", OpenMode.Input)
        Input(1, Ldata) : lblNew.Text = Ldata
        Input(1, Ldata) : lblSave.Text = Ldata
        Input(1, Ldata) : lblCharacters.Text = Ldata
        Input(1, Ldata) : lblDreams.Text = Ldata
        Input(1, Ldata) : lblThemes.Text = Ldata
        Input(1, Ldata) : lblAnchors.Text = Ldata
        Input(1, Ldata) : lblLocations.Text = Ldata
        Input(1, Ldata) : lblObjects.Text = Ldata
        Input(1, Ldata) : lblLucid.Text = Ldata
        Input(1, Ldata) : lblSettings.Text = Ldata
        Input(1, Ldata) : lblAbout.Text = Ldata
        Input(1, Ldata) : lblSearch.Text = Ldata
        Input(1, Ldata) : lblGraph.Text = Ldata
        Input(1, Ldata) : lblCompare.Text = Ldata
        Input(1, Ldata) : lblLucidity.Text = Ldata
        Input(1, Ldata) : lblCycles.Text = Ldata
        Input(1, Ldata) : lblChecks.Text = Ldata
        Input(1, Ldata) : lblIncubation.Text = Ldata
        Input(1, Ldata) : lblMeditation.Text = Ldata
        Input(1, Ldata) : lblLessons.Text = Ldata
        ' After the twenty button captions, the next ten fields go into form-level strings.
        Input(1, Ldata) : lDay = Ldata
        Input(1, Ldata) : lSleep = Ldata
        Input(1, Ldata) : lREM = Ldata
        Input(1, Ldata) : lWake = Ldata
        Input(1, Ldata) : lEF = Ldata
        Input(1, Ldata) : lEsF = Ldata
        Input(1, Ldata) : lDF = Ldata
        Input(1, Ldata) : lDsF = Ldata
        Input(1, Ldata) : lDream = Ldata
        Input(1, Ldata) : lLesson = Ldata
        ' The list is cleared first so a repeated call does not append a second set of eight
        ' choices.
        cmbGraph.Items.Clear()
        For I = 0 To 7
            Input(1, Ldata) : cmbGraph.Items.Add(Ldata)
        Next
        ' The final field follows exactly eight graph entries.
        Input(1, Ldata) : MerlinLang = Ldata
        FileClose(1)

    End Function

    ''' <summary>
    ''' Lists the current language's lesson files alphabetically and opens the first; these entries
    ''' cannot be created, saved or deleted.
    ''' </summary>
    Private Function Initialize_Lucidity()
        '//////////////////////////////////////////////////////////////////////////////////////// LUCIDITY

        trvDreams.Nodes.Clear()
        ' Updates stay suspended until EndUpdate, so the nodes added and coloured below are drawn
        ' once.
        trvDreams.BeginUpdate()
        ' The New, Save and Delete buttons are switched off because lessons are read-only; the
        ' dreamer sections switch New and Save back on.
        imgSave.Enabled = False
        imgNew.Enabled = False
        imgDelete.Enabled = False
        SelDir = "Lucidity"
        ' Initialization stays True for the whole rebuild and returns to False at the end.
        Initialization = True

        ' Attach Nodes
        Ldata = Dir(Dir_LD & "Languages\" & Lang & "\Lucidity\*.*")
        ' Dir with a pattern lists file names only, one per call, until it returns an empty
        ' string.
        While Ldata <> ""
            trvDreams.Nodes.Add(Ldata)
            Ldata = Dir()
        End While
        ' Sorting is switched on so that Nodes(0) is the alphabetically first lesson; it is
        ' switched off again after that node is used.
        trvDreams.Sorted = True

        ' Default First Node Selection. A language without lessons gives an empty editor and title.
        If trvDreams.GetNodeCount(False) > 0 Then
            ' The selection is shown by swapping colours by hand: highlight as fill and background
            ' as text.
            trvDreams.Nodes(0).BackColor = ScapeCH
            trvDreams.Nodes(0).ForeColor = ScapeCBG
            rtfDreams.LoadFile(Dir_LD & "Languages\" & Lang & "\Lucidity\" & trvDreams.Nodes(0).Text, RichTextBoxStreamType.PlainText)
            ' rtfSave is given the text exactly as loaded.
            rtfSave.Text = rtfDreams.Text
            lblDreamTitle.Text = trvDreams.Nodes(0).Text
        Else
            rtfDreams.Text = ""
            rtfSave.Text = ""
            lblDreamTitle.Text = ""
        End If
        trvDreams.Sorted = False

        trvDreams.EndUpdate()
        Initialization = False

    End Function

    ''' <summary>
    ''' Lists the dreamer's Incubation files, creating the folder first if needed, and opens the
    ''' first one. While renaming, it reselects the renamed entry instead and leaves the editor text
    ''' alone.
    ''' </summary>
    Private Function Initialize_Incubation()
        '//////////////////////////////////////////////////////////////////////////////////////// INCUBATION
        On Error Resume Next
        Dim LRenamed As Integer = 0

        ' The renamed entry is found by its new name, the title, as the folder is listed again;
        ' failing that it keeps its index. If no node is selected, the error is skipped and
        ' LRenamed stays 0.
        If Renaming = True Then LRenamed = trvDreams.SelectedNode.Index

        ' The selected index has to be read before Clear below, which removes every node.
        Initialization = True
        trvDreams.Nodes.Clear()
        trvDreams.BeginUpdate()
        ' Unlike lessons, these entries can be created and saved.
        imgSave.Enabled = True
        imgNew.Enabled = True
        SelDir = "Incubation"

        ' Attach Nodes
        I = 0
        ' An empty Dir result is taken to mean the folder is missing, so it is created before the
        ' listing reads from it.
        If Dir(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Incubation\", FileAttribute.Directory) = "" Then
            MkDir(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Incubation")
        End If
        Ldata = Dir(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Incubation\*.*")
        While Ldata <> ""
            ' The match is checked before Add, so the node count at that moment is the new node's
            ' index: with "A.txt" already listed and the title "Fly.txt" matching next, LRenamed
            ' becomes 1.
            If Renaming = True And Ldata = lblDreamTitle.Text Then LRenamed = trvDreams.GetNodeCount(False)
            trvDreams.Nodes.Add(Ldata)
            Ldata = Dir()
        End While

        '''''''''''''''''''''''''''''''''''''' default first node selection
        If trvDreams.GetNodeCount(False) > 0 Then
            ' While renaming, the editor keeps its current text, and only the highlight, title and
            ' selection move to the renamed node.
            If Renaming = False Then
                rtfDreams.LoadFile(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Incubation\" & trvDreams.Nodes(LRenamed).Text, RichTextBoxStreamType.PlainText)
                rtfSave.Text = rtfDreams.Text
            End If
            ' No sort is applied here, so index 0 is whichever file Dir returned first.
            trvDreams.Nodes(LRenamed).BackColor = ScapeCH
            trvDreams.Nodes(LRenamed).ForeColor = ScapeCBG
            lblDreamTitle.Text = trvDreams.Nodes(LRenamed).Text
            trvDreams.SelectedNode = trvDreams.Nodes(LRenamed)
        Else
            rtfDreams.Text = ""
            rtfSave.Text = ""
            lblDreamTitle.Text = ""
        End If
        trvDreams.EndUpdate()
        Initialization = False
    End Function

    ''' <summary>
    ''' Does the same as Incubation but for the Meditation folder: it lists the files, creates the
    ''' folder if missing, and keeps the renamed entry selected.
    ''' </summary>
    Private Function Initialize_Meditation()
        '//////////////////////////////////////////////////////////////////////////////////////// MEDITATION
        On Error Resume Next
        Dim LRenamed As Integer = 0

        ' This is read before the tree is cleared, and it falls back to 0 if no node is selected.
        If Renaming = True Then LRenamed = trvDreams.SelectedNode.Index

        Initialization = True
        trvDreams.Nodes.Clear()
        trvDreams.BeginUpdate()
        imgSave.Enabled = True
        imgNew.Enabled = True
        SelDir = "Meditation"

        ' Attach Nodes
        I = 0
        If Dir(Dir_LD + "Dreamers\" & LDreamer & "\Lucid\Meditation\", FileAttribute.Directory) = "" Then
            MkDir(Dir_LD + "Dreamers\" & LDreamer & "\Lucid\Meditation")
        End If
        Ldata = Dir(Dir_LD + "Dreamers\" & LDreamer & "\Lucid\Meditation\*.*")
        While Ldata <> ""
            If Renaming = True And Ldata = lblDreamTitle.Text Then LRenamed = trvDreams.GetNodeCount(False)
            trvDreams.Nodes.Add(Ldata)
            Ldata = Dir()
        End While

        '''''''''''''''''''''''''''''''''''''' default first node selection
        If trvDreams.GetNodeCount(False) > 0 Then
            If Renaming = False Then
                rtfDreams.LoadFile(Dir_LD + "Dreamers\" & LDreamer & "\Lucid\Meditation\" & trvDreams.Nodes(LRenamed).Text, RichTextBoxStreamType.PlainText)
                rtfSave.Text = rtfDreams.Text
            End If
            trvDreams.Nodes(LRenamed).BackColor = ScapeCH
            trvDreams.Nodes(LRenamed).ForeColor = ScapeCBG
            lblDreamTitle.Text = trvDreams.Nodes(LRenamed).Text
            trvDreams.SelectedNode = trvDreams.Nodes(LRenamed)
        Else
            rtfDreams.Text = ""
            rtfSave.Text = ""
            lblDreamTitle.Text = ""
        End If
        trvDreams.EndUpdate()
        Initialization = False
    End Function

    ''' <summary>
    ''' Lists the Checks folder without its Checks.ldf index and ticks every listed file named in
    ''' that index. The rest follows the Incubation pattern.
    ''' </summary>
    Private Function Initialize_Checks()
        '//////////////////////////////////////////////////////////////////////////////////////// CHECKS
        On Error Resume Next
        Dim LRenamed As Integer = 0

        If Renaming = True Then LRenamed = trvDreams.SelectedNode.Index

        Initialization = True
        trvDreams.Nodes.Clear()
        trvDreams.BeginUpdate()
        imgSave.Enabled = True
        imgNew.Enabled = True
        ' SelDir records which section the tree now shows.
        SelDir = "Checks"

        ' Attach Nodes
        I = 0
        If Dir(Dir_LD + "Dreamers\" & LDreamer & "\Lucid\Checks\", FileAttribute.Directory) = "" Then
            MkDir(Dir_LD + "Dreamers\" & LDreamer & "\Lucid\Checks")
        End If
        Ldata = Dir(Dir_LD + "Dreamers\" & LDreamer & "\Lucid\Checks\*.*")
        While Ldata <> ""
            ' Checks.ldf holds the ticked names rather than an entry, so it never becomes a node.
            If Ldata <> "Checks.ldf" Then
                If Renaming = True And Ldata = lblDreamTitle.Text Then LRenamed = I
                trvDreams.Nodes.Add(Ldata)
                ' Checks.ldf is reopened and scanned in full for every entry. A node is ticked
                ' only when a field in it matches the file name exactly, extension included.
                ' Without the file no node is ticked: a failed open would leave EOF raising an
                ' error that Resume Next steps over into the loop, for ever.
                If FileIO.FileSystem.FileExists(Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\Checks.ldf") Then
                    FileOpen(1, Dir_LD & "Dreamers\" & LDreamer & "\Lucid\Checks\Checks.ldf", OpenMode.Input)
                    While EOF(1) = False
                        ' Ldata2 holds the field so that Ldata keeps the name being listed for the
                        ' comparison and the title match.
                        Input(1, Ldata2)
                        If Ldata2 = Ldata Then
                            trvDreams.Nodes(I).Checked = True
                        End If
                    End While
                    FileClose(1)
                End If
                I = I + 1
            End If
            Ldata = Dir()
        End While

        '''''''''''''''''''''''''''''''''''''' default first node selection
        If trvDreams.GetNodeCount(False) > 0 Then
            If Renaming = False Then
                rtfDreams.LoadFile(Dir_LD + "Dreamers\" & LDreamer & "\Lucid\Checks\" & trvDreams.Nodes(LRenamed).Text, RichTextBoxStreamType.PlainText)
                rtfSave.Text = rtfDreams.Text
            End If
            trvDreams.Nodes(LRenamed).BackColor = ScapeCH
            trvDreams.Nodes(LRenamed).ForeColor = ScapeCBG
            lblDreamTitle.Text = trvDreams.Nodes(LRenamed).Text
            trvDreams.SelectedNode = trvDreams.Nodes(LRenamed)
        Else
            rtfDreams.Text = ""
            rtfSave.Text = ""
            lblDreamTitle.Text = ""
        End If
        trvDreams.EndUpdate()
        Initialization = False
    End Function
End Class
