' Stand-in for the Microsoft Agent ActiveX control (AgentObjects, AxAgentObjects), which cannot be
' had here. It holds only the members that Liquid Dream calls. The character is a small top-most
' window that shows the animation being played and the balloon text; it has no art and no voice.
' Speak, Play and MoveTo requests run in order; a speech lasts a short time that grows with its
' text, and then raises a Bookmark event for each \mrk=N\ tag in it, on the UI thread.

Namespace AgentObjects

    Public Interface IAgentCtlCharacterEx
        Property Left As Short
        Property Top As Short
        ReadOnly Property Visible As Boolean
        Property LanguageID As Integer
        Property IdleOn As Boolean
        Property SoundEffectsOn As Boolean
        ReadOnly Property Balloon As IAgentCtlBalloonEx
        Sub Show(Optional ByVal Fast As Object = Nothing)
        Sub Hide(Optional ByVal Fast As Object = Nothing)
        Sub Play(ByVal Animation As String)
        Sub [Stop](Optional ByVal Request As Object = Nothing)
        Sub StopAll(Optional ByVal Types As Object = Nothing)
        Sub Speak(ByVal Text As String)
        Sub MoveTo(ByVal x As Short, ByVal y As Short, Optional ByVal Speed As Object = Nothing)
    End Interface

    Public Interface IAgentCtlBalloonEx
        Property Style As Integer
    End Interface

End Namespace

Namespace AxAgentObjects

    Public Class _AgentEvents_BookmarkEvent
        Public bookmarkID As Integer
        Public Sub New(ByVal bookmarkID As Integer)
            Me.bookmarkID = bookmarkID
        End Sub
    End Class

    Public Class _AgentEvents_DblClickEvent
    End Class

    Public Class _AgentEvents_HideEvent
    End Class

    ''' <summary>The control that a form hosts; it loads characters and raises their events.</summary>
    Public Class AxAgent
        Inherits Control

        Public Event Bookmark(ByVal sender As Object, ByVal e As _AgentEvents_BookmarkEvent)
        Public Event DblClick(ByVal sender As Object, ByVal e As _AgentEvents_DblClickEvent)
        Public Event HideEvent(ByVal sender As Object, ByVal e As _AgentEvents_HideEvent)

        Public ReadOnly Property Characters As New AgentCharacters(Me)

        Friend Sub OnBookmark(ByVal ID As Integer)
            RaiseEvent Bookmark(Me, New _AgentEvents_BookmarkEvent(ID))
        End Sub

        Friend Sub OnDblClick()
            RaiseEvent DblClick(Me, New _AgentEvents_DblClickEvent)
        End Sub

        Friend Sub OnHide()
            RaiseEvent HideEvent(Me, New _AgentEvents_HideEvent)
        End Sub

        ' The characters go with the control that loaded them.
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Characters.Unload()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class AgentCharacters
        Private ReadOnly Owner As AxAgent
        Private ReadOnly Loaded As New Dictionary(Of String, AgentCharacter)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal Owner As AxAgent)
            Me.Owner = Owner
        End Sub

        ''' <summary>Makes the character; the stand-in has no art, so LoadKey (the .acs file) is not read.</summary>
        Public Sub Load(ByVal CharacterID As String, Optional ByVal LoadKey As Object = Nothing)
            If Not Loaded.ContainsKey(CharacterID) Then Loaded.Add(CharacterID, New AgentCharacter(Owner, CharacterID))
        End Sub

        Friend Sub Unload()
            For Each Character As AgentCharacter In Loaded.Values
                Character.Unload()
            Next
            Loaded.Clear()
        End Sub

        Default Public ReadOnly Property Item(ByVal CharacterID As String) As AgentObjects.IAgentCtlCharacterEx
            Get
                Return Loaded(CharacterID)
            End Get
        End Property
    End Class

    Public Class AgentBalloon
        Implements AgentObjects.IAgentCtlBalloonEx
        Public Property Style As Integer Implements AgentObjects.IAgentCtlBalloonEx.Style
    End Class

    Public Class AgentCharacter
        Implements AgentObjects.IAgentCtlCharacterEx

        Private Class Request
            Public Kind As String
            Public Text As String
            Public X, Y As Short
            Public Bookmarks As New List(Of Integer)
        End Class

        Private ReadOnly Owner As AxAgent
        Private ReadOnly Window As New AgentWindow
        Private ReadOnly Pending As New Queue(Of Request)
        Private Current As Request
        Private WithEvents Clock As New Timer

        ''' <summary>The animation now playing, as the window shows it.</summary>
        Public ReadOnly Property Animation As String = "RestPose"
        ''' <summary>The balloon text now shown, without its bookmark tags.</summary>
        Public ReadOnly Property Text As String = ""

        Friend Sub New(ByVal Owner As AxAgent, ByVal CharacterID As String)
            Me.Owner = Owner
            Window.Name = CharacterID
            AddHandler Window.Paint, AddressOf Window_Paint
            AddHandler Window.DoubleClick, Sub(sender, e) Owner.OnDblClick()
        End Sub

        Public Property Left As Short Implements AgentObjects.IAgentCtlCharacterEx.Left
            Get
                Return CShort(Window.Left)
            End Get
            Set(ByVal value As Short)
                Window.Left = value
            End Set
        End Property

        Public Property Top As Short Implements AgentObjects.IAgentCtlCharacterEx.Top
            Get
                Return CShort(Window.Top)
            End Get
            Set(ByVal value As Short)
                Window.Top = value
            End Set
        End Property

        Public ReadOnly Property Visible As Boolean Implements AgentObjects.IAgentCtlCharacterEx.Visible
            Get
                Return Window.Visible
            End Get
        End Property

        Public Property LanguageID As Integer Implements AgentObjects.IAgentCtlCharacterEx.LanguageID
        Public Property IdleOn As Boolean Implements AgentObjects.IAgentCtlCharacterEx.IdleOn
        Public Property SoundEffectsOn As Boolean Implements AgentObjects.IAgentCtlCharacterEx.SoundEffectsOn
        Public ReadOnly Property Balloon As AgentObjects.IAgentCtlBalloonEx = New AgentBalloon Implements AgentObjects.IAgentCtlCharacterEx.Balloon

        Public Sub Show(Optional ByVal Fast As Object = Nothing) Implements AgentObjects.IAgentCtlCharacterEx.Show
            ' The window manager gives the keyboard to a window as it is shown; the character takes
            ' none, so the control that had the focus takes it back.
            Dim Active As Form = Form.ActiveForm
            Window.Show()
            If Active IsNot Nothing AndAlso Active.ActiveControl IsNot Nothing Then Active.ActiveControl.Focus()
        End Sub

        Public Sub Hide(Optional ByVal Fast As Object = Nothing) Implements AgentObjects.IAgentCtlCharacterEx.Hide
            Window.Hide()
            Owner.OnHide()
        End Sub

        Public Sub Play(ByVal Animation As String) Implements AgentObjects.IAgentCtlCharacterEx.Play
            Add(New Request With {.Kind = "Play", .Text = Animation})
        End Sub

        Public Sub Speak(ByVal Text As String) Implements AgentObjects.IAgentCtlCharacterEx.Speak
            Dim Said As New Request With {.Kind = "Speak"}
            Dim Parts() As String = Split(Text, "\mrk=")
            Said.Text = Parts(0)
            For I As Integer = 1 To Parts.Length - 1
                Dim Tail As Integer = InStr(Parts(I), "\")
                Said.Bookmarks.Add(CInt(Val(Parts(I))))
                Said.Text &= Mid(Parts(I), Tail + 1)
            Next
            Add(Said)
        End Sub

        Public Sub MoveTo(ByVal x As Short, ByVal y As Short, Optional ByVal Speed As Object = Nothing) Implements AgentObjects.IAgentCtlCharacterEx.MoveTo
            Add(New Request With {.Kind = "Move", .X = x, .Y = y})
        End Sub

        ''' <summary>Ends the request in progress; a stopped speech raises none of its bookmarks.</summary>
        Public Sub [Stop](Optional ByVal Request As Object = Nothing) Implements AgentObjects.IAgentCtlCharacterEx.Stop
            Clock.Stop()
            Current = Nothing
            RunNext()
        End Sub

        Public Sub StopAll(Optional ByVal Types As Object = Nothing) Implements AgentObjects.IAgentCtlCharacterEx.StopAll
            Pending.Clear()
            Clock.Stop()
            Current = Nothing
        End Sub

        Friend Sub Unload()
            StopAll()
            Clock.Dispose()
            Window.Dispose()
        End Sub

        Private Sub Add(ByVal Item As Request)
            Pending.Enqueue(Item)
            If Current Is Nothing Then RunNext()
        End Sub

        ' Plays and moves end at once; a speech holds the queue until the clock ticks.
        Private Sub RunNext()
            Do While Current Is Nothing AndAlso Pending.Count > 0
                Dim Item As Request = Pending.Dequeue()
                If Item.Kind = "Play" Then
                    _Animation = Item.Text
                ElseIf Item.Kind = "Move" Then
                    Window.Location = New Point(Item.X, Item.Y)
                Else
                    _Text = Item.Text
                    Current = Item
                    Clock.Interval = 300 + 20 * Len(Item.Text)
                    Clock.Start()
                End If
                Window.Invalidate()
            Loop
        End Sub

        Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
            Dim Done As Request = Current
            Clock.Stop()
            Current = Nothing
            For Each ID As Integer In Done.Bookmarks
                Owner.OnBookmark(ID)
            Next
            RunNext()
        End Sub

        Private Sub Window_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
            e.Graphics.DrawString(Window.Name & ": " & Animation, Window.Font, Brushes.Black, 4, 4)
            e.Graphics.DrawString(Text, Window.Font, Brushes.Black, New RectangleF(4, 22, Window.Width - 8, Window.Height - 26))
        End Sub
    End Class

    ''' <summary>The character's window: borderless, on top, and it does not take the focus. It is
    ''' dragged with the left mouse button, as the character is.</summary>
    Friend Class AgentWindow
        Inherits Form

        Private Grip As Point

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.Manual
            ShowInTaskbar = False
            TopMost = True
            BackColor = Color.LightYellow
            Size = New Size(220, 110)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Grip = e.Location
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then Location = MousePosition - New Size(Grip)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

End Namespace
