Partial Class formLD
    Inherits System.Windows.Forms.Form

    Friend WithEvents rtfSave As System.Windows.Forms.RichTextBox
    Friend WithEvents tmrChecks As System.Windows.Forms.Timer
    Friend WithEvents imgPause As System.Windows.Forms.PictureBox
    Friend WithEvents imgForward As System.Windows.Forms.PictureBox
    Friend WithEvents imgBack As System.Windows.Forms.PictureBox
    Friend WithEvents lstCyclesData As System.Windows.Forms.ListView
    Friend WithEvents frmAbout As System.Windows.Forms.GroupBox
    Friend WithEvents lstCycles As System.Windows.Forms.ListView
    Friend WithEvents rtfMerlin As System.Windows.Forms.RichTextBox
    Friend WithEvents imgStop As System.Windows.Forms.PictureBox
    Friend WithEvents imgPlay As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents rtfSearch As System.Windows.Forms.RichTextBox
    Friend WithEvents txtDreamTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblDreamTitle As System.Windows.Forms.Label
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents trvDreams As System.Windows.Forms.TreeView
    Friend WithEvents rtfDreams As System.Windows.Forms.RichTextBox
    Friend WithEvents lnPos As System.Windows.Forms.Label
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents lnBL1 As System.Windows.Forms.Label
    Friend WithEvents lnBL2 As System.Windows.Forms.Label
    Friend WithEvents lnBT1 As System.Windows.Forms.Label
    Friend WithEvents frmSettingsHeader As System.Windows.Forms.GroupBox
    Friend WithEvents lnBT2 As System.Windows.Forms.Label
    Friend WithEvents lnBT3 As System.Windows.Forms.Label
    Friend WithEvents lnBR3 As System.Windows.Forms.Label
    Friend WithEvents lnBR2 As System.Windows.Forms.Label
    Friend WithEvents imgDf As System.Windows.Forms.PictureBox
    Friend WithEvents lnBR1 As System.Windows.Forms.Label
    Friend WithEvents lnBB3 As System.Windows.Forms.Label
    Friend WithEvents lnBB2 As System.Windows.Forms.Label
    Friend WithEvents tmrCompare As System.Windows.Forms.Timer
    Friend WithEvents lnBB1 As System.Windows.Forms.Label
    Friend WithEvents cmbSearch As System.Windows.Forms.ComboBox
    Friend WithEvents imgMerlinHouse As System.Windows.Forms.PictureBox
    Friend WithEvents imgExitCompare As System.Windows.Forms.PictureBox
    Friend WithEvents frmLucid As System.Windows.Forms.GroupBox
    Friend WithEvents lblLessons As System.Windows.Forms.Label
    Friend WithEvents imgLessons As System.Windows.Forms.PictureBox
    Friend WithEvents imgCycles As System.Windows.Forms.PictureBox
    Friend WithEvents chkChecks As System.Windows.Forms.CheckBox
    Friend WithEvents lstV As System.Windows.Forms.ListView
    Friend WithEvents imgMeditation As System.Windows.Forms.PictureBox
    Friend WithEvents imgIncubation As System.Windows.Forms.PictureBox
    Friend WithEvents imgChecks As System.Windows.Forms.PictureBox
    Friend WithEvents lnPos2 As System.Windows.Forms.Label
    Friend WithEvents trvCompare As System.Windows.Forms.TreeView
    Friend WithEvents lblLucidity As System.Windows.Forms.Label

End Class
