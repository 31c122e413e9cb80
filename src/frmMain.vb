' Declares the main form's controls and the state its event handlers share. That state includes a
' socket client with a separate connection flag, and several GMap.NET overlays that hold terminal,
' POI, route, kilometre-position and distance-measure markers. It also holds buffers for report
' records, user administration and document expiry, plus configuration switches. Every array,
' list, overlay and StringBuilder field starts as Nothing and must be created before use. Every
' Boolean starts False and every numeric field starts at zero.
Imports System.Net.Sockets
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Threading
Imports System.Text
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports GMap.NET.MapProviders
Imports System.ComponentModel
Imports System.Environment

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these controls WithEvents is what lets Handles clauses bind to them. Assigning a
    ''' new control to one of these fields moves those handlers onto the new instance.
    ''' </summary>
    Friend WithEvents btnAGModifyTerm As System.Windows.Forms.Button
    Friend WithEvents tpgPOI As System.Windows.Forms.TabPage
    Friend WithEvents txtAGTermName As System.Windows.Forms.TextBox
    Friend WithEvents lstAUUsers As System.Windows.Forms.ListBox
    Friend WithEvents clbAUVisTerm As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnAUModifyUserInfo As System.Windows.Forms.Button
    Friend WithEvents btnAUDelUser As System.Windows.Forms.Button
    Friend WithEvents btnAUAddUser As System.Windows.Forms.Button
    Friend WithEvents lblAUVisTerm As System.Windows.Forms.Label
    Friend WithEvents btnAUChgMyUserName As System.Windows.Forms.Button
    Friend WithEvents btnAUChgMyPass As System.Windows.Forms.Button
    Friend WithEvents tabAdmin As System.Windows.Forms.TabControl
    Friend WithEvents lblAUGroupUsers As System.Windows.Forms.Label
    Friend WithEvents splTRoute As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiSelectAllRoutes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDeselectAllRoutes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbRReportType As System.Windows.Forms.ComboBox
    Friend WithEvents lblRTerminals As System.Windows.Forms.Label
    Friend WithEvents cmbRTerminals As System.Windows.Forms.ComboBox
    Friend WithEvents lstRIOElem As System.Windows.Forms.ListBox
    Friend WithEvents lblTHShowGroup As System.Windows.Forms.Label
    Friend WithEvents cmbTHShowGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblAGGroup As System.Windows.Forms.Label
    Friend WithEvents cmbAGGroup As System.Windows.Forms.ComboBox
    Friend WithEvents txtAGGroup As System.Windows.Forms.TextBox
    Friend WithEvents clbRLegendItems As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblRLegendItems As System.Windows.Forms.Label
    Friend WithEvents lblRIOElem As System.Windows.Forms.Label
    Friend WithEvents tsmiCreatePOICircular As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiModifyPOIRadius As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPOIPoligonal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCreatePOIPoly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEditPOIPoly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMovePOI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDelPoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiExitEditMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRemoveRouteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tpgEvS As System.Windows.Forms.TabPage
    Friend WithEvents lstAETerminals As System.Windows.Forms.ListBox
    Friend WithEvents lblAEDocs As System.Windows.Forms.Label
    Friend WithEvents btnAEDelDoc As System.Windows.Forms.Button
    Friend WithEvents btnAEAddDoc As System.Windows.Forms.Button
    Friend WithEvents lblAEDataExp As System.Windows.Forms.Label
    Friend WithEvents dtpAEDataExp As System.Windows.Forms.DateTimePicker
    Friend WithEvents numAEDaysBefore As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAEMesaj1 As System.Windows.Forms.Label
    Friend WithEvents lblAEMesaj2 As System.Windows.Forms.Label
    Friend WithEvents clbAEDocs As System.Windows.Forms.CheckedListBox
    Friend WithEvents txtAGVagon As System.Windows.Forms.TextBox
    Friend WithEvents lblAGVagon As System.Windows.Forms.Label
    Friend WithEvents lblAGCapTank As System.Windows.Forms.Label
    Friend WithEvents txtAGDriverName As System.Windows.Forms.TextBox
    Friend WithEvents lblAGDriverName As System.Windows.Forms.Label
    Friend WithEvents btnAGDelTerm As System.Windows.Forms.Button

    ''' <summary>
    ''' IsConnected is a plain field, not read from sckClient, so it stays False until code sets it
    ''' and can differ from the socket's real state.
    ''' </summary>
    Private sckClient As Socket
    Public IsConnected As Boolean
    ''' <summary>
    ''' A Dim at class level is Private. The array is Nothing until assigned, so indexing it before
    ''' then throws NullReferenceException.
    ''' </summary>
    Dim data() As Byte
    Friend RemeberPass As Boolean
    Friend Autologin As Boolean
    Friend frmListTermBlue As frmListMsg
    ''' <summary>
    ''' All three flags on this line start False, so every admin-related right is off until one of
    ''' them is set.
    ''' </summary>
    Public IsAdmin, IsSuperAdmin, IsUserDeszapezire As Boolean
    Public TermModel As TerminalsModel
    ''' <summary>
    ''' This array is Nothing until filled, so any loop over it needs a Nothing check first.
    ''' </summary>
    Private LastAVLRecs() As LastAVLRec
    Private LastPointForAdr As PointLatLng
    Private LastAdr As String
    ''' <summary>
    ''' Each overlay is Nothing until constructed. Its markers are drawn only after the overlay is
    ''' added to a map control's Overlays collection. The Public and Friend overlays can also be
    ''' reached from other classes in the assembly.
    ''' </summary>
    Public TerminalsOverlay As GMapOverlay
    Friend POICircleOverlay As GMapOverlay
    Private PostCodeOverlay As GMapOverlay
    Private PozKmOverlay As GMapOverlay
    Private RouteOverlay As GMapOverlay
    Private ObjectsOverlay As GMapOverlay
    Friend TempMarkersOverlay As GMapOverlay
    Friend POIPolyOverlay As GMapOverlay
    Friend MapCalcOverlay As GMapOverlay
    Friend PinPosOverlay As GMapOverlay
    Private Center As GMarkerCross
    ''' <summary>
    ''' Both point lists are Nothing until created with New List(Of PointLatLng).
    ''' </summary>
    Private RoutePoints As List(Of PointLatLng)
    Private CalcDistPoints As List(Of PointLatLng)
    Private TraseuFlag As Boolean
    ''' <summary>
    ''' UShort holds 0 to 65535. Under Visual Basic's default checked arithmetic, a counter at 65535
    ''' plus 1 throws OverflowException instead of wrapping to 0.
    ''' </summary>
    Private RouteColourCounter As UShort
    ''' <summary>
    ''' Assigning an Integer above 65535 to this UShort throws OverflowException. For example, 70000
    ''' does not fit.
    ''' </summary>
    Private TempTmrInterval As UShort
    Private MarkerTraseu As GMarkerShape
    Private tmpMarkerTraseuClick As GMapMarkerRoute
    Private tmpMarkerTerminalClick As MarkerTerminal
    Private CenterTraseuFlag As Boolean
    Private bolEditPoiCircMode As Boolean
    Private tmpRClickPoint As Point
    Private tmpPozKm As PointLatLng
    ''' <summary>
    ''' These four fields have the same type but are separate references. Setting one does not clear
    ''' or change the others.
    ''' </summary>
    Private NewPOICircle As GMapMarkerCircle
    Private MovPOICircle As GMapMarkerCircle
    Private ChangeRPOICircle As GMapMarkerCircle
    Private POICircularToEdit As GMapMarkerCircle
    Private lblMapDist As Label
    Private RClickPOIPoly As GMapPolygonPOI
    Private PoligonToEdit As GMapPolygonPOI
    Private MarkerToMove As GMapMarkerPOIPoly
    ''' <summary>
    ''' As a UInteger this index cannot go negative. Computing 0 minus 1 into it throws
    ''' OverflowException rather than giving -1.
    ''' </summary>
    Private POIPolyPointIndex As UInteger
    Private MouseIsDown As Boolean
    Private MidMarker As GMapMarkerPOIPolyMid
    ''' <summary>
    ''' PolyPoints is Nothing until created. IdPoly starts at 0, NamePoly and CatPoly start as
    ''' Nothing, and LockPoly starts False.
    ''' </summary>
    Private PolyPoints As List(Of PointLatLng)
    Private IdPoly As UInteger
    Private NamePoly As String
    Private CatPoly As String
    Private LockPoly As Boolean
    ''' <summary>
    ''' The record array stays Nothing until a report is loaded. ReportDateFrom and ReportDateTo
    ''' hold Date.MinValue until assigned.
    ''' </summary>
    Private ReportsRecords() As AVLRecord
    Private ReportDateFrom As Date
    Private ReportDateTo As Date
    Private ReportTermName As String
    Private NormDataFlag As Boolean
    Private NormFuelLevelFlag As Boolean
    Private DateCondicaFlag As Boolean
    ''' <summary>
    ''' This index starts at 0, the same value as a list's first index. On its own it cannot tell
    ''' "never selected" apart from "first entry selected".
    ''' </summary>
    Private LastSelCustIOIndex As Integer
    Private LastSelUserAdmin As String
    Private LastSelGrupAdmin As String
    Private GraficBrut As Boolean
    Private RecIndex As Integer
    Friend LastDocName As String
    Friend AutoSearch As String
    Private MyProviderList As List(Of GMapProvider)
    ''' <summary>
    ''' These arrays are Public, so any code holding the form can replace or resize them. They are
    ''' Nothing until assigned.
    ''' </summary>
    Public CommonIOArray() As CommonIOData
    Public CustomIOArray() As CustomIOData
    Private MyUsersList() As UserAd
    Private OrigUserVisTerm() As UInteger
    Private CustIOListFlag As Boolean
    ''' <summary>
    ''' Both lists are Nothing until instantiated.
    ''' </summary>
    Private Docs As List(Of Doc)
    Private EvScad As List(Of EvScadente)
    Private tmpDateDoc As Date
    ''' <summary>
    ''' Both values are UInteger, so they range from 0 to 4294967295 and reject negative results
    ''' with OverflowException.
    ''' </summary>
    Private tmpKmScadent As UInteger
    Private tmpInterval As UInteger
    ''' <summary>
    ''' The three flags share one declaration and all start False.
    ''' </summary>
    Private bolCalDistLin, bolCalDistTrack, bolSuspendCalcDist As Boolean
    Private CalcDistMaker As GMarkerGoogle
    Private CalcDistRoute As GMapRoute
    ''' <summary>
    ''' As a Double, this total starts at 0 and can carry fractional values.
    ''' </summary>
    Private tmpDistantaTotal As Double
    Private tempMarkerIndex As Integer
    ''' <summary>
    ''' All four flags on this line start False.
    ''' </summary>
    Private bolCTPuncte, bolCTClicks, bolCTTimpF, bolCTCreareMacheta As Boolean
    Private CTData As Date
    Private CTDataStart As Date
    Private CTDataStop As Date
    Private CTTerm As TerminalInfoCL
    Private CTFunc As Boolean
    ''' <summary>
    ''' The builder is Nothing until created, so an Append before New StringBuilder throws
    ''' NullReferenceException.
    ''' </summary>
    Private sbCreareTraseu As StringBuilder
    ''' <summary>
    ''' The array has no bounds until ReDim or assignment gives it some.
    ''' </summary>
    Private PauseIndex() As CTPause
    Friend LastUsedMacheta As String
    Friend bolChoseUITLoc As Boolean
    Friend markerChoseUITLoc As GMarkerGoogle
    Friend markerChoseUITLocIndex As Integer
    Friend ShowPozKm As Boolean
    Friend LastRoad, LastJud, LastLoc As String
    ''' <summary>
    ''' LastKm is a UShort, so it cannot store a value above 65535.
    ''' </summary>
    Friend LastKm As UShort
    Friend LastCatDrum As String
    Private PozKmSel As GMapMarkerKm
    Private tmpPozKmSel As GMapMarkerKm
    ''' <summary>
    ''' Version is Nothing until assigned, so string calls on it before then throw.
    ''' </summary>
    Private Version As String
    Friend RDAvgSpeed As Boolean
    Friend HeaderDN As Boolean
    Friend TextConfirm As Boolean
    Friend CalcPayTF As Boolean
    Friend SSA As Boolean
    ''' <summary>
    ''' tmpSSA and tmpACT are separate Booleans from SSA and ACT. Changing either field of a pair
    ''' leaves its partner unchanged.
    ''' </summary>
    Friend tmpSSA As Boolean
    Friend ACT As Boolean
    Friend tmpACT As Boolean
    Friend PozKmEditor As Boolean
    Friend MidButtonGLink As Boolean
    Friend DebugLog As Boolean
    ''' <summary>
    ''' Both arrays are Public and start as Nothing.
    ''' </summary>
    Public NormDataComArray() As NormDataCom
    Public NormDataCustArray() As NormDataCust
    Public AutoIncDay As Boolean
    Public Print1Day1Page As Boolean
    Friend SQLRefresh As Boolean
    ''' <summary>
    ''' ListaDislocari is Friend, so other classes in the assembly can read it and replace it. It is
    ''' Nothing until created.
    ''' </summary>
    Friend ListaDislocari As List(Of TerminalDislocat)
    Private AlimList As List(Of NormAlim)
    ''' <summary>
    ''' A Byte holds 0 to 255, so 255 plus 1 stored back into it throws OverflowException.
    ''' </summary>
    Private byteRnd As Byte
    ''' <summary>
    ''' WorkHours is a Public list that stays Nothing until created. ShowDistWorkHour starts False.
    ''' </summary>
    Public WorkHours As List(Of ProgLucru)
    Public ShowDistWorkHour As Boolean
End Class
