' Stand-in for one behaviour of Mono's System.Windows.Forms, compiled into the program. On Windows,
' hiding the control that has the focus moves the focus to the next control at once, and the
' hidden control is validated there and then. Mono leaves the focus on the hidden control, so it is
' validated later, at the next focus change, against whatever the form shows by then. The program
' hides its title box (txtDreamTitle) as a rename ends and renames again when the box is validated;
' this text box passes the focus on as it is hidden, as on Windows.
Class FocusPassingTextBox
    Inherits TextBox

    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        MyBase.SetVisibleCore(value)
        If Not value AndAlso Focused Then Parent.SelectNextControl(Me, True, True, True, True)
    End Sub
End Class
