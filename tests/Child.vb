Imports Liquid_Dream_II

''' <summary>
''' Exit ends the process with End, so its test runs formLD in a child process, "Tests.exe exit":
''' it prints the working folder and each step, and ends through the tray menu's Exit.
''' </summary>
Public Module Child
    Sub Main(ByVal Args() As String)
        Dim H As New Harness(LoadedTimes:=3)
        Console.WriteLine("DIR " & H.Dir)
        H.Ctl(Of RichTextBox)("rtfDreams").AppendText(" I was flying.")
        H.Answer("Cancel")
        H.Run("imgExit_Click")
        Console.WriteLine("RUNNING after " & H.Asked & " prompt")
        H.Answer("No")
        H.Run("imgCharacters_Click")
        H.Run("imgNew_Click")
        Dim Tree As TreeView = H.Ctl(Of TreeView)("trvDreams")
        Tree.SelectedNode = Tree.Nodes.Cast(Of TreeNode)().First(Function(N) N.Text = "New Characters")
        H.Ctl(Of Label)("ln4").Left = 260
        H.Form.Width = 900
        Console.Out.Flush()
        H.Part(Of NotifyIcon)("tskIcon").ContextMenu.MenuItems(4).PerformClick()
        Console.WriteLine("STILL RUNNING")
    End Sub
End Module
