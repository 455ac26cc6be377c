Imports System.Reflection
Imports Liquid_Dream_II

''' <summary>
''' Drives formLD as Sub Main creates it, on a fresh copy of data/ as the working folder, and runs
''' its Private handlers by name as a click would.
''' </summary>
Public Class Harness
    Implements IDisposable

    Private Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Private Shared ReadOnly State As Type = GetType(formLD).Assembly.GetType("Liquid_Dream_II.Module1")
    ' Module1's globals as a new process has them, put back before each test.
    Private Shared ReadOnly Fresh As Dictionary(Of FieldInfo, Object) =
        State.GetFields(Any).ToDictionary(Function(F) F, Function(F) Copy(F.GetValue(Nothing)))

    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "ld-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Dreamer As String = Path.Combine(Dir, "Dreamers", "Day Sleeper")
    Public ReadOnly Form As formLD
    ''' <summary>How many save prompts were answered.</summary>
    Public Asked As Integer
    Private ReadOnly Answers As New List(Of Timer)

    ''' <param name="LoadedTimes">0 is a first start, which plays the Intro script.</param>
    ''' <param name="Setup">Runs on the data copy before the program starts.</param>
    Public Sub New(Optional ByVal LoadedTimes As Integer = 1, Optional ByVal Setup As Action(Of Harness) = Nothing)
        For Each Field In Fresh
            Field.Key.SetValue(Nothing, Copy(Field.Value))
        Next
        FileIO.FileSystem.CopyDirectory(DataFolder(), Dir)
        Dim Settings As String = Path.Combine(Dreamer, "Settings")
        Dim Fields As List(Of String) = File.ReadAllLines(Settings).ToList()
        Fields(Fields.Count - 1) = CStr(LoadedTimes)
        File.WriteAllLines(Settings, Fields)
        If Setup IsNot Nothing Then Setup(Me)
        Directory.SetCurrentDirectory(Dir)
        Form = New formLD()
        Form.Show()
        Application.DoEvents()
    End Sub

    Private Shared Function Copy(ByVal Value As Object) As Object
        If TypeOf Value Is Array Then Return CType(Value, Array).Clone()
        Return Value
    End Function

    Private Shared Function DataFolder() As String
        Dim Folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(Folder, "data", "Languages"))
            Folder = Path.GetDirectoryName(Folder.TrimEnd("/"c))
        Loop
        Return Path.Combine(Folder, "data")
    End Function

    Public Function Ctl(Of T As Control)(ByVal Name As String) As T
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>Writes a file below the dreamer's folder; Parts name its folders and the file.</summary>
    Public Function Write(ByVal Text As String, ParamArray Parts() As String) As String
        Dim Name As String = Path.Combine({Dreamer}.Concat(Parts).ToArray())
        Directory.CreateDirectory(Path.GetDirectoryName(Name))
        File.WriteAllText(Name, Text)
        Return Name
    End Function

    Public Function Read(ParamArray Parts() As String) As String
        Return File.ReadAllText(Path.Combine({Dreamer}.Concat(Parts).ToArray()))
    End Function

    Public Function Exists(ParamArray Parts() As String) As Boolean
        Return File.Exists(Path.Combine({Dreamer}.Concat(Parts).ToArray()))
    End Function

    ''' <summary>The node of trvDreams that the texts name, from the top.</summary>
    Public Function Node(ParamArray Texts() As String) As TreeNode
        Dim Nodes As TreeNodeCollection = Ctl(Of TreeView)("trvDreams").Nodes
        Dim Found As TreeNode = Nothing
        For Each Text As String In Texts
            Found = Nodes.Cast(Of TreeNode)().First(Function(N) N.Text = Text)
            Nodes = Found.Nodes
        Next
        Return Found
    End Function

    ''' <summary>The texts of a node's children, or of trvDreams' top nodes.</summary>
    Public Function Names(Optional ByVal Parent As TreeNode = Nothing) As String()
        Dim Nodes As TreeNodeCollection = If(Parent Is Nothing, Ctl(Of TreeView)("trvDreams").Nodes, Parent.Nodes)
        Return Nodes.Cast(Of TreeNode)().Select(Function(N) N.Text).ToArray()
    End Function

    ''' <summary>A control or component of formLD, by its field name.</summary>
    Public Function Part(Of T)(ByVal Name As String) As T
        Return CType(GetType(formLD).GetProperty(Name, Any).GetValue(Form), T)
    End Function

    Public Shared Function GetGlobal(ByVal Name As String) As Object
        Return State.GetField(Name).GetValue(Nothing)
    End Function

    Public Shared Sub SetGlobal(ByVal Name As String, ByVal Value As Object)
        State.GetField(Name).SetValue(Nothing, Value)
    End Sub

    ''' <summary>Runs a handler of formLD by name; with no arguments it gets (Form, EventArgs.Empty).</summary>
    Public Function Run(ByVal Name As String, ParamArray Args() As Object) As Object
        Return Invoke(Form, Name, Args)
    End Function

    Public Shared Function Invoke(ByVal Target As Object, ByVal Name As String, ParamArray Args() As Object) As Object
        Dim Method As MethodInfo = Target.GetType().GetMethod(Name, Any)
        If Args.Length = 0 AndAlso Method.GetParameters().Length = 2 Then Args = {Target, EventArgs.Empty}
        Try
            Return Method.Invoke(Target, Args)
        Catch Ex As TargetInvocationException
            Throw Ex.InnerException
        End Try
    End Function

    ''' <summary>Answers the next save prompt by clicking Yes, No or Cancel, or by pressing a key.</summary>
    Public Sub Answer(ByVal Button As String, Optional ByVal Key As Char = Nothing)
        Dim Watch As New Timer With {.Interval = 20}
        AddHandler Watch.Tick,
            Sub()
                Dim Prompt As formSave = Application.OpenForms.OfType(Of formSave)().FirstOrDefault()
                If Prompt Is Nothing Then Exit Sub
                Watch.Stop()
                Asked += 1
                If Key = Nothing Then
                    Invoke(Prompt, "img" & Button & "_Click")
                Else
                    Invoke(Prompt, "OnKeyPress", New KeyPressEventArgs(Key))
                End If
            End Sub
        Answers.Add(Watch)
        Watch.Start()
    End Sub

    ''' <summary>Lets the program run until the condition holds, or the time is up.</summary>
    Public Function Pump(ByVal Condition As Func(Of Boolean), Optional ByVal Milliseconds As Integer = 15000) As Boolean
        Dim Deadline As Date = Now.AddMilliseconds(Milliseconds)
        Do Until Condition()
            If Now > Deadline Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function

    ''' <summary>The agent stand-in's balloon text and animation.</summary>
    Public ReadOnly Property Said As String
        Get
            Return GetGlobal("Merlin").Text
        End Get
    End Property

    ''' <summary>Collects what the agent finishes saying: each line as its bookmark 69 arrives.</summary>
    Public Function Listen() As List(Of String)
        Dim Heard As New List(Of String)
        AddHandler Part(Of AxAgentObjects.AxAgent)("Agent").Bookmark, Sub(S, E) If E.bookmarkID = 69 Then Heard.Add(Said)
        Return Heard
    End Function

    Public ReadOnly Property Playing As String
        Get
            Return GetGlobal("Merlin").Animation
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Watch In Answers
            Watch.Dispose()
        Next
        Form.Dispose()
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Directory.Delete(Dir, True)
    End Sub
End Class
