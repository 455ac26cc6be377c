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
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblTitle = New System.Windows.Forms.Label()
		Me.lblMsg = New System.Windows.Forms.Label()
		Me.imgYes = New System.Windows.Forms.PictureBox()
		Me.lblYes = New System.Windows.Forms.Label()
		Me.imgNo = New System.Windows.Forms.PictureBox()
		Me.lblNo = New System.Windows.Forms.Label()
		Me.imgCancel = New System.Windows.Forms.PictureBox()
		Me.lblCancel = New System.Windows.Forms.Label()
		Me.lnBL1 = New System.Windows.Forms.Label()
		Me.lnBL2 = New System.Windows.Forms.Label()
		Me.lnBL3 = New System.Windows.Forms.Label()
		Me.lnBR1 = New System.Windows.Forms.Label()
		Me.lnBR2 = New System.Windows.Forms.Label()
		Me.lnBR3 = New System.Windows.Forms.Label()
		Me.lnBT1 = New System.Windows.Forms.Label()
		Me.lnBT2 = New System.Windows.Forms.Label()
		Me.lnBT3 = New System.Windows.Forms.Label()
		Me.lnBB1 = New System.Windows.Forms.Label()
		Me.lnBB2 = New System.Windows.Forms.Label()
		Me.lnBB3 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'lblTitle
		'
		Me.lblTitle.Location = New System.Drawing.Point(5, 5)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Size = New System.Drawing.Size(310, 18)
		Me.lblTitle.Text = "Liquid Dream II"
		'
		'lblMsg
		'
		Me.lblMsg.Location = New System.Drawing.Point(12, 30)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.Size = New System.Drawing.Size(296, 52)
		'
		'imgYes
		'
		Me.imgYes.Location = New System.Drawing.Point(40, 92)
		Me.imgYes.Name = "imgYes"
		Me.imgYes.Size = New System.Drawing.Size(20, 20)
		Me.imgYes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.imgYes.BackColor = System.Drawing.Color.SlateGray
		'
		'lblYes
		'
		Me.lblYes.Location = New System.Drawing.Point(62, 94)
		Me.lblYes.Name = "lblYes"
		Me.lblYes.Size = New System.Drawing.Size(56, 16)
		Me.lblYes.Text = "Yes"
		'
		'imgNo
		'
		Me.imgNo.Location = New System.Drawing.Point(130, 92)
		Me.imgNo.Name = "imgNo"
		Me.imgNo.Size = New System.Drawing.Size(20, 20)
		Me.imgNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.imgNo.BackColor = System.Drawing.Color.SlateGray
		'
		'lblNo
		'
		Me.lblNo.Location = New System.Drawing.Point(152, 94)
		Me.lblNo.Name = "lblNo"
		Me.lblNo.Size = New System.Drawing.Size(56, 16)
		Me.lblNo.Text = "No"
		'
		'imgCancel
		'
		Me.imgCancel.Location = New System.Drawing.Point(220, 92)
		Me.imgCancel.Name = "imgCancel"
		Me.imgCancel.Size = New System.Drawing.Size(20, 20)
		Me.imgCancel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.imgCancel.BackColor = System.Drawing.Color.SlateGray
		'
		'lblCancel
		'
		Me.lblCancel.Location = New System.Drawing.Point(242, 94)
		Me.lblCancel.Name = "lblCancel"
		Me.lblCancel.Size = New System.Drawing.Size(56, 16)
		Me.lblCancel.Text = "Cancel"
		'
		'lnBL1
		'
		Me.lnBL1.Location = New System.Drawing.Point(0, 0)
		Me.lnBL1.Name = "lnBL1"
		Me.lnBL1.Size = New System.Drawing.Size(1, 1)
		'
		'lnBL2
		'
		Me.lnBL2.Location = New System.Drawing.Point(0, 0)
		Me.lnBL2.Name = "lnBL2"
		Me.lnBL2.Size = New System.Drawing.Size(1, 1)
		'
		'lnBL3
		'
		Me.lnBL3.Location = New System.Drawing.Point(0, 0)
		Me.lnBL3.Name = "lnBL3"
		Me.lnBL3.Size = New System.Drawing.Size(1, 1)
		'
		'lnBR1
		'
		Me.lnBR1.Location = New System.Drawing.Point(0, 0)
		Me.lnBR1.Name = "lnBR1"
		Me.lnBR1.Size = New System.Drawing.Size(1, 1)
		'
		'lnBR2
		'
		Me.lnBR2.Location = New System.Drawing.Point(0, 0)
		Me.lnBR2.Name = "lnBR2"
		Me.lnBR2.Size = New System.Drawing.Size(1, 1)
		'
		'lnBR3
		'
		Me.lnBR3.Location = New System.Drawing.Point(0, 0)
		Me.lnBR3.Name = "lnBR3"
		Me.lnBR3.Size = New System.Drawing.Size(1, 1)
		'
		'lnBT1
		'
		Me.lnBT1.Location = New System.Drawing.Point(0, 0)
		Me.lnBT1.Name = "lnBT1"
		Me.lnBT1.Size = New System.Drawing.Size(1, 1)
		'
		'lnBT2
		'
		Me.lnBT2.Location = New System.Drawing.Point(0, 0)
		Me.lnBT2.Name = "lnBT2"
		Me.lnBT2.Size = New System.Drawing.Size(1, 1)
		'
		'lnBT3
		'
		Me.lnBT3.Location = New System.Drawing.Point(0, 0)
		Me.lnBT3.Name = "lnBT3"
		Me.lnBT3.Size = New System.Drawing.Size(1, 1)
		'
		'lnBB1
		'
		Me.lnBB1.Location = New System.Drawing.Point(0, 0)
		Me.lnBB1.Name = "lnBB1"
		Me.lnBB1.Size = New System.Drawing.Size(1, 1)
		'
		'lnBB2
		'
		Me.lnBB2.Location = New System.Drawing.Point(0, 0)
		Me.lnBB2.Name = "lnBB2"
		Me.lnBB2.Size = New System.Drawing.Size(1, 1)
		'
		'lnBB3
		'
		Me.lnBB3.Location = New System.Drawing.Point(0, 0)
		Me.lnBB3.Name = "lnBB3"
		Me.lnBB3.Size = New System.Drawing.Size(1, 1)
		'
		'formSave
		'
		Me.ClientSize = New System.Drawing.Size(320, 130)
		Me.Controls.Add(Me.lnBB3)
		Me.Controls.Add(Me.lnBB2)
		Me.Controls.Add(Me.lnBB1)
		Me.Controls.Add(Me.lnBT3)
		Me.Controls.Add(Me.lnBT2)
		Me.Controls.Add(Me.lnBT1)
		Me.Controls.Add(Me.lnBR3)
		Me.Controls.Add(Me.lnBR2)
		Me.Controls.Add(Me.lnBR1)
		Me.Controls.Add(Me.lnBL3)
		Me.Controls.Add(Me.lnBL2)
		Me.Controls.Add(Me.lnBL1)
		Me.Controls.Add(Me.lblCancel)
		Me.Controls.Add(Me.imgCancel)
		Me.Controls.Add(Me.lblNo)
		Me.Controls.Add(Me.imgNo)
		Me.Controls.Add(Me.lblYes)
		Me.Controls.Add(Me.imgYes)
		Me.Controls.Add(Me.lblMsg)
		Me.Controls.Add(Me.lblTitle)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.KeyPreview = True
		Me.Name = "formSave"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Liquid Dream II"
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
