<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAdvOpt
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that any method of this class with a Handles clause naming one of
    ''' these controls gets attached to it; assigning a new control to such a field detaches those
    ''' handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents dtpPLDuminicaH1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLSambataH1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLVineriH1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLJoiH1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLMiercuriH1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLMartiH1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLLuniH1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkPlDuminica As System.Windows.Forms.CheckBox
    Friend WithEvents chkPLSambata As System.Windows.Forms.CheckBox
    Friend WithEvents chkPLVineri As System.Windows.Forms.CheckBox
    Friend WithEvents chkPLJoi As System.Windows.Forms.CheckBox
    Friend WithEvents chkPLMiercuri As System.Windows.Forms.CheckBox
    Friend WithEvents chkPLMarti As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A second set of seven DateTimePicker fields, equal in count to the H1 set and to the seven
    ''' PL check boxes; a picker's Value is a DateTime, so any time read from it also carries a date
    ''' part.
    ''' </summary>
    Friend WithEvents dtpPLDuminicaH0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLSambataH0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLVineriH0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLJoiH0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLMiercuriH0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLMartiH0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPLLuniH0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkPLLuni As System.Windows.Forms.CheckBox
    Friend WithEvents chkDistNotWorkTime As System.Windows.Forms.CheckBox
    Friend WithEvents rbtODVer3 As System.Windows.Forms.RadioButton
    Friend WithEvents lblODTimeLimit As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so reading this limit into an integer needs a conversion;
    ''' user input is kept within the control's Minimum and Maximum.
    ''' </summary>
    Friend WithEvents numODTimeLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblODMinLimit As System.Windows.Forms.Label
    Friend WithEvents grbODEditReports As System.Windows.Forms.GroupBox
    Friend WithEvents chkODCombinareDirect As System.Windows.Forms.CheckBox
    Friend WithEvents chkODShowCombinareCursaDB As System.Windows.Forms.CheckBox
    Friend WithEvents chkODShowAntetDrumuri As System.Windows.Forms.CheckBox
    Friend WithEvents chkODShowSQLCmd As System.Windows.Forms.CheckBox
    Friend WithEvents chkODTimpDecimalDefault As System.Windows.Forms.CheckBox
    Friend WithEvents chkOAShowBlueList As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' RadioButtons that share a parent container are checked exclusively, so checking one of these
    ''' clears the other only when both sit in the same container.
    ''' </summary>
    Friend WithEvents rbtORTOreProgram As System.Windows.Forms.RadioButton
    Friend WithEvents rbtORTOreLucrate As System.Windows.Forms.RadioButton
    Friend WithEvents chkORRepTFInclSpeed As System.Windows.Forms.CheckBox
    Friend WithEvents chkODPrint1Day1Page As System.Windows.Forms.CheckBox
    Friend WithEvents grbORPrintFP As System.Windows.Forms.GroupBox
    Friend WithEvents chkORPrintReportTitle As System.Windows.Forms.CheckBox
    Friend WithEvents chkOPShowArea As System.Windows.Forms.CheckBox
    Friend WithEvents lblOPPOIUMArea As System.Windows.Forms.Label
    Friend WithEvents cmbOPPOIUMArea As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' One As clause covers the whole list, so all four fields are String; they are not controls,
    ''' raise no events, and hold Nothing until assigned.
    ''' </summary>
    Friend tmpMaxRouteInterval, tmpDefHistoryInterval, tmpMaxReportInterval, tmpDefReportInterval As String
End Class
