<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formSave
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents lnBL1 As System.Windows.Forms.Label
	Friend WithEvents lnBL2 As System.Windows.Forms.Label
	Friend WithEvents lnBT1 As System.Windows.Forms.Label
	Friend WithEvents lnBT2 As System.Windows.Forms.Label
	Friend WithEvents lnBT3 As System.Windows.Forms.Label
    Friend WithEvents lnBR3 As System.Windows.Forms.Label
	Friend WithEvents lnBR2 As System.Windows.Forms.Label
    Friend WithEvents lnBR1 As System.Windows.Forms.Label
    Friend WithEvents lnBB3 As System.Windows.Forms.Label
    Friend WithEvents lnBB2 As System.Windows.Forms.Label
	Friend WithEvents lnBB1 As System.Windows.Forms.Label
	Friend WithEvents imgCancel As System.Windows.Forms.PictureBox
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents lnBL3 As System.Windows.Forms.Label
	Friend WithEvents lblMsg As System.Windows.Forms.Label
	Friend WithEvents imgNo As System.Windows.Forms.PictureBox
	Friend WithEvents lblYes As System.Windows.Forms.Label
	Friend WithEvents lblNo As System.Windows.Forms.Label
    Friend WithEvents lblCancel As System.Windows.Forms.Label
    Friend WithEvents imgYes As System.Windows.Forms.PictureBox
#End Region
End Class
