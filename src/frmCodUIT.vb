' Declares the controls and shared state of a Windows Forms form: grid columns, search and filter
' inputs, two map buttons and a timer, plus a DataTable, a MySQL connection, a GMap coordinate and
' two state fields that the form's methods share. Every field here is per form instance, so two
' open copies of the form hold separate tables, connections and states. The constructor builds the
' controls through InitializeComponent, and Dispose releases the component container before the
' base form cleans up.
Imports MySql.Data.MySqlClient
Imports GMap
Imports GMap.NET.MapProviders
Imports GMap.NET
Imports System.Data


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCodUIT
  Inherits System.Windows.Forms.Form

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Declared WithEvents so the form can attach handlers to this table's events by name; it starts
  ''' as Nothing until code assigns a table.
  ''' </summary>
  Dim WithEvents dt As System.Data.DataTable
  Friend WithEvents cmbCatPDIInc As System.Windows.Forms.ComboBox
  Friend WithEvents dtpDataIncCond As System.Windows.Forms.DateTimePicker
  Friend WithEvents cmbCatPDIDesc As System.Windows.Forms.ComboBox
  Friend WithEvents dtpDataDescCond As System.Windows.Forms.DateTimePicker
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtTextToFind As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents cmbColToFind As System.Windows.Forms.ComboBox
  Friend WithEvents btnCauta As System.Windows.Forms.Button
  Friend WithEvents btnExit As System.Windows.Forms.Button
  Friend WithEvents btnDelete As System.Windows.Forms.Button
  Friend WithEvents txtNumeDeclarant As System.Windows.Forms.TextBox
  Friend WithEvents Label16 As System.Windows.Forms.Label
  Friend WithEvents cmbNrVeh As System.Windows.Forms.ComboBox
  Friend WithEvents cmbPDIDesc As System.Windows.Forms.ComboBox
  Friend WithEvents cmbPDIInc As System.Windows.Forms.ComboBox
  Friend WithEvents coldgvUITId As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITCodUIT As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITCUI As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITNrVeh As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITNrRem As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITTransName As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITDeclName As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITIdTerm As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITIncarcat As System.Windows.Forms.DataGridViewCheckBoxColumn
  Friend WithEvents coldgvUITDateInc As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITDateDesc As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITAdrInc As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITTipInc As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITCondInc As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITDescarcat As System.Windows.Forms.DataGridViewCheckBoxColumn
  Friend WithEvents coldgvUITAdrDesc As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITTipDesc As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITCondDesc As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITAdrIncAlt As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvUITAdrDescAlt As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents coldgvGeneratAuto As System.Windows.Forms.DataGridViewCheckBoxColumn
  Friend WithEvents coldgvUITDeclCUI As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents btnMapInc As System.Windows.Forms.Button
  Friend WithEvents btnMapDesc As System.Windows.Forms.Button
  Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents txtTextToFilter As System.Windows.Forms.TextBox
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents cmbColToFilter As System.Windows.Forms.ComboBox
  Friend WithEvents btnDelFilter As System.Windows.Forms.Button
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents btnFilter As System.Windows.Forms.Button
  ''' <summary>
  ''' The two radio buttons and the check box sit beside the filter inputs and let a filter choose
  ''' between Or and And and an exact-phrase match.
  ''' </summary>
  Friend WithEvents rbtOr As Windows.Forms.RadioButton
  Friend WithEvents rbtAnd As Windows.Forms.RadioButton
  Friend WithEvents chkExactPhrase As Windows.Forms.CheckBox

  Dim cmdstr As String = Nothing
  ''' <summary>
  ''' Built as a field initializer, so the server name is read from frmMain's login combo box once,
  ''' when this form is constructed; changing the login server afterwards does not affect an open
  ''' instance. The connection is created but not opened here, and the string sets port 3306, a pool
  ''' of up to 1500 connections and a 10-second connect timeout.
  ''' </summary>
  Dim DBCon As MySqlConnection = New MySqlConnection("Server=" & frmMain.cmbOLoginServer.Text & "; " & "User " & "Id=db_user; " & "Password=YOUR_DB_PASSWORD; " & "Port=3306; " & "Database=gfm; " & "Max Pool Size=1500; " & "Connect Timeout=10; " & "SSL Mode=None")

  ''' <summary>
  ''' A GMap latitude/longitude value; as a structure it starts at 0, 0 rather than Nothing.
  ''' </summary>
  Dim ptlatlng As PointLatLng

  ''' <summary>
  ''' Starts at 0 and is kept per form instance, so every new form begins with the same request
  ''' type.
  ''' </summary>
  Dim tipCerereLoc As Byte = 0 'tip GeoReferentiere adresa

  ''' <summary>
  ''' Every new form starts in the Normal state.
  ''' </summary>
  Private statusUI As StareUI = StareUI.Normal

  ''' <summary>
  ''' InitializeComponent must run before any control field is used, since until then each
  ''' WithEvents control field is Nothing.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
  End Sub

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The Finally block makes the base Dispose run even if disposing the container throws.
    Try
      ' components is Nothing when the form holds no container components, and it is only released
      ' on an explicit Dispose, not during finalization.
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

End Class
