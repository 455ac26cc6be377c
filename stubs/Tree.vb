' Stand-in for one behaviour of Mono's System.Windows.Forms, compiled into the program. Mono's
' TreeView unticks every node as its check boxes are turned off, and raises AfterCheck for each;
' Windows raises none there. The program turns the boxes off as it leaves the Checks page, and its
' AfterCheck handler would then rewrite Checks.ldf without the ticked checks. This tree raises no
' AfterCheck while its check boxes are off.
Class CheckBoxTreeView
    Inherits TreeView

    Protected Overrides Sub OnAfterCheck(ByVal e As TreeViewEventArgs)
        If CheckBoxes Then MyBase.OnAfterCheck(e)
    End Sub
End Class
