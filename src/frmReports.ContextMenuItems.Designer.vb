Partial Class frmReports
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnPrintPreview As System.Windows.Forms.Button
    Friend WithEvents chkAllowEditCell As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelTrip As System.Windows.Forms.Button
    Friend WithEvents chkAllowModifyTrip As System.Windows.Forms.CheckBox
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents chkTimpDecimal As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuReports As ContextMenuStrip
    Friend WithEvents tsmiDateBrute As ToolStripMenuItem
    Friend WithEvents tsmiClipboardSQL As ToolStripMenuItem
    Friend WithEvents tsmiDb1H As ToolStripMenuItem
    Friend WithEvents tsmiDB2H As ToolStripMenuItem
    Friend WithEvents tsmiDB6H As ToolStripMenuItem
    Friend WithEvents tsmiDBZS As ToolStripMenuItem
    Friend WithEvents tsmiCC1H As ToolStripMenuItem
    Friend WithEvents tsmiCC2H As ToolStripMenuItem
    Friend WithEvents tsmiCC6H As ToolStripMenuItem
    Friend WithEvents tsmiCCZS As ToolStripMenuItem
    Friend WithEvents tsmiTraseuCursa As ToolStripMenuItem
    Friend WithEvents tsmiDateBrute24 As ToolStripMenuItem
    Friend WithEvents tsmiClipboardSQL24 As ToolStripMenuItem
    Friend WithEvents tsmiIncarcaDateBruteCursa As ToolStripMenuItem
    Friend WithEvents tsmiSQLEditareInreg As ToolStripMenuItem
    Friend WithEvents tsmiTraseuZiua As ToolStripMenuItem
    Friend WithEvents btnCloseCauta As Button
    Friend WithEvents lblCauta As Label
    Friend WithEvents txtCauta As TextBox
    Friend WithEvents btnStartCauta As Button
    Friend WithEvents btnCautare As Button
    Friend WithEvents tsmiCursaFAZ As ToolStripMenuItem
    Friend WithEvents tsmiSetDataStart As ToolStripMenuItem
    Friend WithEvents tsmiSetDataStartH As ToolStripMenuItem
    Friend WithEvents tsmiSetDataStartR As ToolStripMenuItem
    Friend WithEvents tsmiSetDataEnd As ToolStripMenuItem
    Friend WithEvents tsmiSetDataEndH As ToolStripMenuItem
    Friend WithEvents tsmiSetDataEndR As ToolStripMenuItem
    Friend WithEvents tsmiStergeCursa As ToolStripMenuItem
    Friend WithEvents tsmiStergeZiua As ToolStripMenuItem
    Friend WithEvents tsmiNormalizareDate As ToolStripMenuItem
    Friend WithEvents tsmiCorectieDate As ToolStripMenuItem
    Friend WithEvents tsmiMutaCursa As ToolStripMenuItem
    Friend WithEvents tsmiNormalizarePozitii24 As ToolStripMenuItem
    Friend WithEvents tsmiSetDataEndDB As ToolStripMenuItem
    Friend WithEvents tsmiSetDataEndFP As ToolStripMenuItem
End Class
