' Declares part of a report window: menu items and a save button wired with WithEvents, public
' fields a caller can set before showing it, and private state for grid cell editing and
' searching. The constructor only builds the designer controls, and disposal frees the component
' container before the base form cleans up.
Imports System.Data.SqlClient
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports System.Drawing.Font

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsmiSetDataEndFAZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFortareMotorPornit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFortareMotorOprit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCorectieLipsaDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCorectieOdometru As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCorectieTotalFuel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSaveData As System.Windows.Forms.Button

    Public TypeReport As ReportType
    Public ExportName As String
    Public Terminal As TerminalInfoCL
    Public TerminalToMC As TerminalInfoCL
    Public Flag As Byte
    Public AutoSearch As String
    Public DataFrom As Date
    Public DataTo As Date
    Public RecalcOnLoad As Boolean
    Private sbSQLCommands As New Text.StringBuilder

#Region " Code "

#Region " Vars "

    Private SelRow As Integer
    Private CellContVal As Object
    ''' <summary>
    ''' Unsigned types: the column can hold 0 to 65535, and neither field can hold -1.
    ''' </summary>
    Private CellEditCol As UShort
    Private CellEditRow As UInteger

#End Region

#End Region

#Region " Cauta variabile "

    Private DataOra1 As Date
    Private DataOra2 As Date
    Private DataOra3 As Date
    Private FindStartRow As Integer
    Private FindStartCol As Integer

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, so managed components are
            ' left alone. The Nothing check avoids a null call when no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
