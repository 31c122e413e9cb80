' Holds the controls and per-instance state for an advanced settings window covering terminals,
' groups, I/O channels, fuel correction values and alarm text. The constructor builds the control
' tree through InitializeComponent before any event handler can run. Dispose first frees the
' components container and then always defers to the base form's disposal, so the window handle
' and child controls are released in that order.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmGPSAdv
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents so handler methods can attach to it with Handles
    ''' clauses, and Friend so other code in the same assembly can reach it. Each field stays
    ''' Nothing until InitializeComponent assigns it, so touching a control before the constructor
    ''' finishes would raise a null reference.
    ''' </summary>
    Friend WithEvents numIndCorOdo As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbShowGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblShowGroup As System.Windows.Forms.Label
    Friend WithEvents lblDriverName As System.Windows.Forms.Label
    Friend WithEvents txtGroup As System.Windows.Forms.TextBox
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lblIndCorOdo As System.Windows.Forms.Label
    Friend WithEvents numMinDist As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMinStand As System.Windows.Forms.Label
    Friend WithEvents numMinStand As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDistance As System.Windows.Forms.Label
    Friend WithEvents lstTerminals As System.Windows.Forms.ListBox
    Friend WithEvents lblIO As System.Windows.Forms.Label
    Friend WithEvents txtModel As System.Windows.Forms.TextBox
    Friend WithEvents cmbModel As System.Windows.Forms.ComboBox
    Friend WithEvents txtImeiTerminal As System.Windows.Forms.TextBox
    Friend WithEvents btnModifyTerm As System.Windows.Forms.Button
    Friend WithEvents btnDelTerm As System.Windows.Forms.Button
    Friend WithEvents btnAddTerm As System.Windows.Forms.Button
    Friend WithEvents numIndCorRefuel As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblIndCorRefuel As System.Windows.Forms.Label
    Friend WithEvents lblNrValMediere As System.Windows.Forms.Label
    Friend WithEvents numNrValMediere As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPragIgnoraDif As System.Windows.Forms.Label
    Friend WithEvents numPragIgnoraDif As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtDriverTel As System.Windows.Forms.TextBox
    Friend WithEvents lblDriverTel As System.Windows.Forms.Label
    Friend WithEvents lblConsumMediu As System.Windows.Forms.Label
    Friend WithEvents numConsumMediu As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents numCapTank As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCapTank As System.Windows.Forms.Label
    Friend WithEvents lblImeiTerminal As System.Windows.Forms.Label
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents txtDriverName As System.Windows.Forms.TextBox
    Friend WithEvents lblOdomIO As System.Windows.Forms.Label
    Friend WithEvents cmbOdometruIO As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFuelLevelIO As System.Windows.Forms.ComboBox
    Friend WithEvents lblFuelLevelIO As System.Windows.Forms.Label
    Friend WithEvents cmbTotalFuelIO As System.Windows.Forms.ComboBox
    Friend WithEvents lblConsumIO As System.Windows.Forms.Label
    Friend WithEvents btnCustIOFucntion As System.Windows.Forms.Button
    Friend WithEvents btnAddCustIOVal As System.Windows.Forms.Button
    Friend WithEvents btnDelCustIOVal As System.Windows.Forms.Button
    Friend WithEvents btnIOModify As System.Windows.Forms.Button
    Friend WithEvents btnIODefault As System.Windows.Forms.Button
    Friend WithEvents lblMathFunction As System.Windows.Forms.Label
    Friend WithEvents lblCustIOValues As System.Windows.Forms.Label
    Friend WithEvents lstCustIOValues As System.Windows.Forms.ListBox
    Friend WithEvents txtCustIOFucntion As System.Windows.Forms.TextBox
    Friend WithEvents clbIO As System.Windows.Forms.CheckedListBox
    Friend WithEvents txtNumeTerminal As System.Windows.Forms.TextBox
    Friend WithEvents lblNumeTerminal As System.Windows.Forms.Label
    Friend WithEvents lblNrValNorm As System.Windows.Forms.Label
    Friend WithEvents numNrValNorm As System.Windows.Forms.NumericUpDown
    Friend WithEvents numIndCorTotalFuel As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblIndCorTotalFuel As System.Windows.Forms.Label
    Friend WithEvents cmbEngineRunIO As System.Windows.Forms.ComboBox
    Friend WithEvents lblEngineRunIO As System.Windows.Forms.Label
    ''' <summary>
    ''' These later declarations use short type names such as Label and ComboBox. They compile only
    ''' because the matching namespaces are imported at project or file level, so removing that
    ''' import breaks them while the fully qualified fields above keep working.
    ''' </summary>
    Friend WithEvents lblTerminalsNo As Label
    Friend WithEvents cmbTotalHoursIO As ComboBox
    Friend WithEvents lblFunctionareIO As Label
    Friend WithEvents lblTipNorma As Label
    Friend WithEvents cmbTipNorma As ComboBox
    Friend WithEvents tmrRepBucket As Timer
    Friend WithEvents lblStilCondus As Label
    Friend WithEvents lstIOStillCondus As ListBox
    Friend WithEvents txtFiltru As TextBox
    Friend WithEvents lblFiltru As Label
    Friend WithEvents chkDifMaj As CheckBox
    Friend WithEvents btnAlarmTextModify As Button
    Friend WithEvents lblAlarmText As Label
    Friend WithEvents txtAlarmText As TextBox
    Friend WithEvents chkRedirectData As CheckBox
    Friend WithEvents txtNrVagon As TextBox
    Friend WithEvents lblNrVagon As Label
    Friend WithEvents cmbDislocare As ComboBox
    Friend WithEvents lblDislocare As Label

    ''' <summary>
    ''' This Boolean is per-instance state kept between event calls and starts as False, as Boolean
    ''' fields do by default.
    ''' </summary>
    Private EditTermMode As Boolean
    ''' <summary>
    ''' This Integer starts at 0, like every Integer field, so until it is assigned it reads as the
    ''' first list position rather than as "no selection".
    ''' </summary>
    Private LastSelCustIOIndex As Integer
    ''' <summary>
    ''' This index also defaults to 0 and persists for the form's lifetime, so a value set in one
    ''' handler is still visible in later handlers.
    ''' </summary>
    Private itemIndex As Integer

    ''' <summary>
    ''' InitializeComponent must run before anything else touches the controls, because every
    ''' WithEvents field above is still Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally guarantees that MyBase.Dispose runs even if disposing the components
        ' container throws. Without it, the form's own resources could leak.
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects must not be touched. The components field is Nothing when no designer
            ' component needed a container, so it must be checked before use.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same flag on lets the base form release its window handle and child
            ' controls under the same managed-or-finalizer rule.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
