' Holds the main form's lifecycle and login-driven UI code. Load reads the saved settings and sets
' up map providers, keys, caches and overlays, then puts the UI into the logged-out state. Shown
' may auto-login, show the new-features dialog and check for updates. FormClosing logs out and
' saves the settings. Between these, helpers refresh terminal labels, the status bar and control
' enablement, and evaluate engine or IO functions per AVL record. Most handlers catch exceptions
' and pass them to SendError instead of letting them reach the caller.
Imports System.IO.Ports
Imports System.Threading
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Imports MySql.Data.Types
Imports MySql.Data.MySqlClient

Imports System.Windows.Forms.DataVisualization.Charting

Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.Internals
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class frmMain
    Inherits Form

    'update labels with data for terminal
    Private Sub UpdateLabelsData(ByVal LAVLRec As LastAVLRec)
        Try
            ' A record with terminal id 0 is treated as empty, so the labels keep whatever they
            ' showed before.
            If LAVLRec.IdTerminal = 0 Then Exit Sub
            'update time, lat, lon, speed
            lblTHDate.Text = "Data: " & LAVLRec.AVLRec.DateTime.ToString("dd.MM.yyyy HH:mm:ss")
            lblTHLon.Text = "Longitudine: " & LAVLRec.AVLRec.Lon
            lblTHLat.Text = "Latitudine: " & LAVLRec.AVLRec.Lat
            lblTHSpeed.Text = "Viteza: " & LAVLRec.AVLRec.Speed & " km/h"
            'make all IO labels invisible
            For Each lbl As Label In pnlTHLabelsExtraIO.Controls
                lbl.Visible = False
            Next
            'CustomIOArray
            If Not CustomIOArray Is Nothing Then
                For Each Cio As CustomIOData In CustomIOArray
                    ' Custom IO entries for this terminal with Id 265 or higher are appended to
                    ' the record's IO list with only their Id set, so they get a label too. Their
                    ' value comes from the IOElemToIONameValue call below.
                    If Cio.IdTerm = LAVLRec.IdTerminal And Cio.Id >= 265 Then
                        Dim idx As Integer = LAVLRec.AVLRec.IoElem.Length
                        ReDim Preserve LAVLRec.AVLRec.IoElem(idx)
                        LAVLRec.AVLRec.IoElem(idx).Id = Cio.Id
                    End If
                Next
            End If

            'get all IOs
            For Each ioe As IOElement In LAVLRec.AVLRec.IoElem
                'get name and value
                Dim strIOname As String = IOElemToIONameValue(ioe, MyTerminalsList(LAVLRec.IdTerminal), LAVLRec.AVLRec)
                'set in label on first available
                For Each lbl As Label In pnlTHLabelsExtraIO.Controls
                    ' Labels are taken in Controls order. For example, 3 IO elements and 5 labels
                    ' leave the last 2 hidden; if there are more IOs than labels, the extra ones
                    ' are not shown.
                    If lbl.Visible = False Then
                        lbl.Text = strIOname
                        lbl.Visible = True
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            SendError("UpdateLabelsData", ex)
        End Try
    End Sub

    'Change User Interface after login
    Private Sub UpdateLoginInterface(ByVal Connected As Boolean)
        Try
            ' The connected branch sets the logout caption and status text. The other branch
            ' restores the login state and wipes event data and the admin tabs.
            If Connected Then
                btnTHLogin.Text = "Deconectare"
                AcceptButton = Nothing
                'give focus to map
                MainMap.Focus()
                Dim userStatus As String = String.Empty
                If IsAdmin Then
                    userStatus = "/Admin"
                End If
                ' SuperAdmin is checked after Admin, so a user with both flags shows only
                ' "/SuperAdmin". For example, user op with only IsAdmin gets "Conectat ca
                ' op/Admin".
                If IsSuperAdmin Then
                    userStatus = "/SuperAdmin"
                End If
                tsslblconnected.Text = "Conectat ca " & User & userStatus
            Else
                btnTHLogin.Text = "Conectare"
                ' While disconnected, Enter in the form triggers the login button. After login
                ' AcceptButton is cleared so Enter no longer does this.
                AcceptButton = btnTHLogin
                tsslblconnected.Text = "Deconectat"
                'deselect item
                lstAETerminals.SelectedIndex = -1
                lstAETerminals.Items.Clear()
                'Events
                Docs = Nothing
                EvScad = Nothing
                ' AdminUIRestore leaves any add/delete modes and closes the admin child windows
                ' that were opened during the session.
                AdminUIRestore()
            End If
            ' Runs on both login and logout. A logged-in non-admin also has the user and admin
            ' terminal lists cleared.
            If Not IsAdmin Then
                MyUsersList = Nothing
                'deselect item
                lstAGTerminals.SelectedIndex = -1
                lstAGTerminals.Items.Clear()
                'deselect item
                lstAUUsers.SelectedIndex = -1
                lstAUUsers.Items.Clear()
                'deselect item
                clbAUVisTerm.Items.Clear()
                'Events
                lstAETerminals.Items.Clear()
            End If
            'enable buttons and controls
            btnTLoadData.Enabled = Connected
            btnRMakeReport.Enabled = Connected
            'Admin
            cmbAGShowGroup.Enabled = Connected And IsAdmin
            lstAGTerminals.Enabled = Connected And IsAdmin
            txtAGVagon.Enabled = Connected And IsAdmin
            btnAGCodeUIT.Enabled = Connected And IsSuperAdmin
            btnAGAdvSet.Enabled = Connected And IsSuperAdmin
            btnAUChgMyPass.Enabled = Connected
            btnAUChgMyUserName.Enabled = Connected And IsAdmin
            cmbAUShowUsersGroup.Enabled = Connected And IsAdmin
            txtAUFiltruU.Enabled = Connected And IsAdmin
            lstAUUsers.Enabled = Connected And IsAdmin
            cmbAUShowGroup.Enabled = Connected And IsAdmin
            txtAUFiltruT.Enabled = Connected And IsAdmin
            btnAUAddUser.Enabled = Connected And IsAdmin
            btnAUDelUser.Enabled = Connected And IsAdmin
            btnAUModifyUserInfo.Enabled = Connected And IsAdmin
            btnAUModifyUserVisTerm.Enabled = Connected And IsAdmin
            clbAUVisTerm.Enabled = Connected And IsAdmin
            btnAPDelPOI.Enabled = Connected And IsAdmin
            btnAPEditPOI.Enabled = Connected And IsAdmin
            ' The POI list handler is called directly so it can recompute its own button states
            ' against the new login and admin flags.
            lstAPPOIs_SelectedIndexChanged(Nothing, Nothing)
            lstAETerminals.Enabled = Connected And IsAdmin
            cmbAEShowGroup.Enabled = Connected And IsAdmin
            numAEAlertKMBefore.Enabled = Connected And IsAdmin
            numAEDaysBefore.Enabled = Connected And IsAdmin
            ContextMenuMap.Enabled = Connected And IsAdmin
        Catch ex As Exception
            SendError("UpdateLoginInterface", ex)
        End Try
    End Sub

    'Clear controls - combos, listboxes
    Private Sub ClearControls()
        ' Empties the terminal list, every terminal and group combo, and the map overlays in one
        ' pass. It is meant for reloading after the terminal data changes.
        MyTerminalsList.Clear()
        cmbTHTerminals.Items.Clear()
        cmbTTerminals.Items.Clear()
        cmbRTerminals.Items.Clear()

        lstAGTerminals.Items.Clear()

        clbAUVisTerm.Items.Clear()

        cmbTHShowGroup.Items.Clear()
        cmbTShowGroup.Items.Clear()
        cmbRShowGroup.Items.Clear()
        cmbAGGroup.Items.Clear()
        cmbAGShowGroup.Items.Clear()
        cmbAUShowGroup.Items.Clear()
        cmbAEShowGroup.Items.Clear()

        lstAETerminals.Items.Clear()

        'map markers
        TerminalsOverlay.Markers.Clear()
        TerminalsOverlay.IsVisibile = False
        ' The terminals overlay is hidden and ComboTermFlag reset so the next terminal load starts
        ' without the old markers.
        ComboTermFlag = False

        'traseu
        RouteOverlay.Markers.Clear()
        RouteOverlay.Routes.Clear()

        'grid soferi
        lsvADrivers.Items.Clear()
    End Sub

    'Set controls to default state
    Private Sub AdminUIRestore()
        Try
            'reset Mode to Selection on Devices Tab
            If btnAGDelTerm.Text = "Anulare" Then ReinitTerminalsAdminUI()
            'reset Mode to Selection on Users Tab
            If btnAUDelUser.Text = "Anulare" Then ReinitUserAdminUI()
            'close all windows
            For Each frm As Form In Application.OpenForms
                If TypeOf frm Is frmGPSAdv Then frm.Close()
                If TypeOf frm Is frmAddUser Then frm.Close()
                If TypeOf frm Is frmChangePass Then frm.Close()
                If TypeOf frm Is frmFunction Then frm.Close()
                If TypeOf frm Is frmCodUIT Then frm.Close()
            Next
        Catch ex As Exception
            'sometimes exception raised "Collection was modified; enumeration operation may not execute."
            If ex.Message.Contains("Collection was modified") Then
                ' If closing a form changes Application.OpenForms during the loop, the method
                ' calls itself to scan the list again. It repeats until the loop finishes without
                ' that error.
                AdminUIRestore()
            Else
                SendError("AdminUIRestore", ex)
            End If
        End Try
    End Sub

    'Update Status Bar
    Private Sub UpdateStatusBar()
        Try
            'Modifications state
            tsslblMod.Text = Nothing
            If bolEditPoiCircMode Then tsslblMod.Text = "Mod Editare PDI Circular"
            If bolEditPOIPolyMode Then tsslblMod.Text = "Mod Editare PDI Poligonal"
            If bolCTClicks Then tsslblMod.Text = "Creare Traseu Clicks"
            If bolCTCreareMacheta Then tsslblMod.Text = "Creare Macheta Traseu"
            If bolCTPuncte Then tsslblMod.Text = "Creare Traseu Puncte"
            If bolCTTimpF Then tsslblMod.Text = "Creare Timp Functionare"
            If bolCalDistLin Then
                tsslblMod.Text = "Calculare Distanta Liniara"
                ' Inside either distance mode, a suspended calculation takes priority over the
                ' mode's own text.
                If bolSuspendCalcDist Then tsslblMod.Text = "Calcule Harta Suspendate"
            End If
            If bolCalDistTrack Then
                tsslblMod.Text = "Calculare Distanta pe Traseu"
                If bolSuspendCalcDist Then tsslblMod.Text = "Calcule Harta Suspendate"
            End If
            tsslblMod.Invalidate()
        Catch ex As Exception
            SendError("UpdateStatusBar", ex)
        End Try
    End Sub

    'Raise Alarm for Terminal
    Private Sub RaiseAlarm(ByVal idTerminal As UInteger)
        Try
            'make combo show selected terminal and map show terminal pos
            cmbTHTerminals.SelectedItem = MyTerminalsList(idTerminal).Name
            Dim LastGPSPos As AVLRecord = GetLastAVLRec(idTerminal).AVLRec
            MainMap.Position = New PointLatLng(LastGPSPos.Lat, LastGPSPos.Lon)
            'play alarm sound
            If AlarmPlaySound Then My.Computer.Audio.Play(My.Application.Info.DirectoryPath & "\" & "Alarm.wav", AudioPlayMode.Background)
        Catch ex As Exception
            SendError("RaiseAlarm", ex)
        End Try
    End Sub

    'Returns Engine Run Value
    Private Function EngineRun(ByVal Terminal As TerminalInfoCL, ByVal AvlRec As AVLRecord) As Boolean
        ' The function name doubles as the return value. It starts as False, so Exit Function on
        ' an evaluation error gives False, and so does a caught exception.
        EngineRun = False
        Dim EngineRes As FunctionResult
        Try
            'default
            EngineRun = False
            'get function or return iovalue
            Dim strFunction As String = GetIOElemFunction(Terminal.EngineRun, Terminal.Id)
            ' If a function string is set for the engine IO of this terminal, it decides the
            ' result. Otherwise the raw IO value is used, and any nonzero value means running.
            If Not String.IsNullOrEmpty(strFunction) Then
                'user input e.g. 239 = 0 or 239==0
                If strFunction.Contains("IO") Then
                    EngineRes = ApplyFunction(AvlRec.GetIOValue(Terminal.EngineRun), strFunction, AvlRec)
                ElseIf strFunction.ToLower = "viteza" Then
                    EngineRes.Result = AvlRec.Speed
                Else
                    EngineRes = ApplyFunction(AvlRec.GetIOValue(Terminal.EngineRun), strFunction)
                End If
                If EngineRes.Error Then Exit Function
                ' Any nonzero result counts as running. For example, "viteza" with a speed of 0
                ' gives False and with a speed of 45 gives True.
                Return (EngineRes.Result <> 0)
            Else
                Return (AvlRec.GetIOValue(Terminal.EngineRun) <> 0)
            End If
        Catch ex As Exception
            SendError("EngineRun", ex)
        End Try
        Return EngineRun
    End Function

    'Returns IOElemFunction
    Private Function FunctionRun(ByVal Terminal As TerminalInfoCL, ByVal AvlRec As AVLRecord, Optional ByVal IOIdFunction As UInt16 = 0) As Boolean
        FunctionRun = False
        ' FunctionRun works like EngineRun but takes any IO id. An id of 0 (the default) falls
        ' back to the terminal's engine IO, so without the argument it matches EngineRun.
        If IOIdFunction = 0 Then IOIdFunction = Terminal.EngineRun
        Dim FuncRes As FunctionResult
        Try
            'default
            FunctionRun = False
            'get function or return iovalue
            Dim strFunction As String = GetIOElemFunction(IOIdFunction, Terminal.Id)
            ' The same three cases apply as in EngineRun: an "IO" expression with the record, the
            ' "viteza" speed case, or a plain expression. Without a function string, a nonzero raw
            ' IO value means true.
            If Not String.IsNullOrEmpty(strFunction) Then
                'user input e.g. 239 = 0 or 239==0
                If strFunction.Contains("IO") Then
                    FuncRes = ApplyFunction(AvlRec.GetIOValue(IOIdFunction), strFunction, AvlRec)
                ElseIf strFunction.ToLower = "viteza" Then
                    FuncRes.Result = AvlRec.Speed
                Else
                    FuncRes = ApplyFunction(AvlRec.GetIOValue(IOIdFunction), strFunction)
                End If
                If FuncRes.Error Then Exit Function
                Return (FuncRes.Result <> 0)
            Else
                Return (AvlRec.GetIOValue(IOIdFunction) <> 0)
            End If
        Catch ex As Exception
            SendError("FunctionRun", ex)
        End Try
        Return FunctionRun
    End Function

    'Form Load
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            'load Form Title
            Me.Text = "GPS Fleet Monitor " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
            'form topmost
            Me.TopMost = True
            'download settings
            ReadSettings()
            'chk and cmb
            chkTHCenterMap.Checked = CenterMap
            chkTHShowAll.Checked = ZoomToShowAll
            'Init Providers
            MakeMyListOfProviders()
            ' ValueMember is set before DataSource so the combo binds the providers by their Name.
            cmbTHMapsType.ValueMember = "Name"
            cmbTHMapsType.DataSource = MyProviderList
            For Each prov As GMapProvider In MyProviderList
                ' The provider whose name matches the saved LastSelectedMap becomes the map
                ' provider. Its change handler is called directly so the same setup as a user
                ' selection runs.
                If prov.Name = LastSelectedMap Then
                    MainMap.MapProvider = prov
                    cmbTHMapsType.SelectedItem = MainMap.MapProvider
                    cmbTHMapsType_SelectedIndexChanged(Nothing, Nothing)
                    Exit For
                End If
            Next
            'Google APIs
            GoogleApiKey(0) = "YOUR_GOOGLE_API_KEY_1"
            GoogleApiKey(1) = "YOUR_GOOGLE_API_KEY_2"
            GoogleApiKey(2) = "YOUR_GOOGLE_API_KEY_3"
            GoogleApiKey(3) = "YOUR_GOOGLE_API_KEY_4"

            'Google API, przeładowanie kluczy
            Dim rndObj As Random = New Random()
            ' Random.Next(0, 4) returns 0 to 3, one index into each four-element key array. The
            ' same index is used for all Here providers.
            byteRnd = CType(rndObj.Next(0, 4), Byte)

            'Here API keys
            HereApiKey(0) = "YOUR_HERE_API_KEY_1"
            HereApiKey(1) = "YOUR_HERE_API_KEY_2"
            HereApiKey(2) = "YOUR_HERE_API_KEY_3"
            HereApiKey(3) = "YOUR_HERE_API_KEY_4"

            ' v3.7
            ScrieDebugLog("HereApiKey: " & byteRnd)
            ' v3.7
            GMap.NET.MapProviders.HereMapProvider.Instance.ApiKey = HereApiKey(byteRnd)
            ' All Here providers get the same key, so they share one account for this session.
            GMap.NET.MapProviders.HereHybridMapProvider.Instance.ApiKey = HereApiKey(byteRnd)
            GMap.NET.MapProviders.HereSatelliteMapProvider.Instance.ApiKey = HereApiKey(byteRnd)
            GMap.NET.MapProviders.HereTerrainMapProvider.Instance.ApiKey = HereApiKey(byteRnd)
            GMap.NET.MapProviders.HereRestrictionsMapProvider.Instance.ApiKey = HereApiKey(byteRnd)
            ' v3.7
            GMap.NET.MapProviders.BingMapProvider.Instance.ClientKey = "YOUR_BING_CLIENT_KEY"

            'Google API, przeładowanie kluczy
            byteRnd = CType(rndObj.Next(0, 4), Byte)

            ' v3.9
            GMap.NET.MapProviders.GoogleMapProvider.Instance.ApiKey = GoogleApiKey(byteRnd)
            GMap.NET.MapProviders.GoogleHybridMapProvider.Instance.ApiKey = GoogleApiKey(byteRnd)
            GMap.NET.MapProviders.GoogleTerrainMapProvider.Instance.ApiKey = GoogleApiKey(byteRnd)
            ScrieDebugLog("GoogleApiKey: " & byteRnd)

            GMapProvider.TTLCache = 17520
            'Login from registry
            If Not cmbOLoginServer.Items.Contains(Server) Then cmbOLoginServer.Items.Add(Server)
            cmbOLoginServer.SelectedItem = Server
            txtOPort.Text = Port
            chkORemeberPass.Checked = RemeberPass
            chkOAutoLogin.Checked = Autologin
            'Language
            Language = MyLanguageType.English
            GMapProvider.Language = Language
            'Show POI
            chkOShowPOIonMap.Checked = ShowPOIonMap
            chkOFillPOI.Checked = FillPOI
            'SetRep
            ComboEventsFlag = True
            dtpTDateFrom.MinDate = MinDateForReport
            dtpRDateFrom.MinDate = MinDateForReport
            'Events
            numAEAlertKMBefore.Value = DistMsg
            numAEDaysBefore.Value = DaysMsg
            ' The map loads tiles from the server and caches them. The other GMaps caches are
            ' turned on as well.
            MainMap.Manager.Mode = AccessMode.ServerAndCache
            GMaps.Instance.UseRouteCache = True
            GMaps.Instance.UseGeocoderCache = True
            GMaps.Instance.UsePlacemarkCache = True
            GMaps.Instance.UseUrlCache = True
            MainMap.MarkersEnabled = True
            MainMap.DragButton = MouseButtons.Left
            MainMap.IgnoreMarkerOnMouseWheel = True
            MainMap.DisableFocusOnMouseEnter = True
            'PostCode Overlay - FR stuff
            PostCodeOverlay = New GMapOverlay("PostCode")
            PostCodeOverlay.IsVisibile = False
            MainMap.Overlays.Add(PostCodeOverlay)
            'pozKm
            PozKmOverlay = New GMapOverlay("PozKm")
            PozKmOverlay.IsVisibile = False
            MainMap.Overlays.Add(PozKmOverlay)
            'POI Circle Overlay
            POICircleOverlay = New GMapOverlay("POICircle")
            MainMap.Overlays.Add(POICircleOverlay)
            'POI Poly Overlay
            POIPolyOverlay = New GMapOverlay("POIPoly")
            MainMap.Overlays.Add(POIPolyOverlay)
            'Route creating overlay
            RouteOverlay = New GMapOverlay("Traseu")
            MainMap.Overlays.Add(RouteOverlay)
            'Terminals Overlay
            TerminalsOverlay = New GMapOverlay("Terminals")
            MainMap.Overlays.Add(TerminalsOverlay)
            'Objects Overlay
            ObjectsOverlay = New GMapOverlay("Objects")
            MainMap.Overlays.Add(ObjectsOverlay)
            'Map Calc
            MapCalcOverlay = New GMapOverlay("MapCalc")
            MainMap.Overlays.Add(MapCalcOverlay)
            'Pin Pos
            PinPosOverlay = New GMapOverlay("PinPosOverlay")
            MainMap.Overlays.Add(PinPosOverlay)
            'PostCode Load from Reg
            chkOShowPostCode.Checked = ShowPostCode
            'Temp Markers
            TempMarkersOverlay = New GMapOverlay("TempMarkers")
            MainMap.Overlays.Add(TempMarkersOverlay)
            'Location
            MainMap.Position = New PointLatLng(MapLat, MapLon)
            ' The trackbar minimum is set before its value, so a saved zoom inside the allowed
            ' range can be set on both the trackbar and the map.
            trbTHZoom.Minimum = MinZoom
            MainMap.MinZoom = MinZoom
            MainMap.Zoom = Zoom
            trbTHZoom.Value = Zoom
            'Generate Cordinates
            trbTHZoom_ValueChanged(Nothing, Nothing)
            MainMap.HoldInvalidation = True
            'view cordinates in statusbar
            tsslblLat.Text = "Lat:" & MainMap.Position.Lat.ToString("F7")
            tsslblLon.Text = "Lon:" & MainMap.Position.Lng.ToString("F7")
            'color scheme
            pnlTerminals.ColorScheme = BSE.Windows.Forms.ColorScheme.Custom
            pnlRoute.ColorScheme = BSE.Windows.Forms.ColorScheme.Custom
            pnlOptions.ColorScheme = BSE.Windows.Forms.ColorScheme.Custom
            pnlReports.ColorScheme = BSE.Windows.Forms.ColorScheme.Custom
            pnlAdmin.ColorScheme = BSE.Windows.Forms.ColorScheme.Custom
            'UserInterface
            UpdateLoginInterface(False)
            'LoadPins
            If SavPinPos Then LoadPinPos()
            'remove topmost
            Me.TopMost = False
        Catch ex As Exception
            Me.TopMost = False
            SendError("frmMain_Load", ex)
        End Try
    End Sub

    'Form Shown
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            'auto login
            If RemeberPass AndAlso Autologin Then Login()
            'what is new
            If IsOlderVersion(Version) Then ShowWhatIsNew = True
            If ShowWhatIsNew Then
                Using frmWhatIsNew As New frmNewFeatures
                    frmWhatIsNew.ShowDialog()
                End Using
                ShowWhatIsNew = False
            End If
            'autoupdate on monday
            If Now.DayOfWeek = DayOfWeek.Monday AndAlso AutoUpdate Then CheckUpdate(False)
        Catch ex As Exception
            SendError("frmMain_Shown", ex)
        End Try
    End Sub

    'True when the saved version is older than the running major.minor
    Private Function IsOlderVersion(ByVal savedVersion As String) As Boolean
        Dim saved As System.Version = Nothing
        ' Text that Version.TryParse cannot parse counts as older, so the new-features dialog is
        ' shown.
        If Not System.Version.TryParse(savedVersion, saved) Then Return True
        ' Only major.minor of the running app is compared. For example, saved "3.8" against
        ' running 3.9 gives True, while "3.9" or "3.9.1" gives False because they are equal to or
        ' greater than 3.9.
        Return saved < New System.Version(My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
    End Function

    'Form Closing - Save Registry Settings
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' If still connected, the session is logged out before the settings are saved.
            If IsConnected Then Logout(False)
            'Save Settings
            SaveSettings()
            'PinPos
            If SavPinPos Then SavePinPos()
        Catch ex As Exception
            SendError("frmMain_FormClosing", ex)
        End Try
    End Sub

End Class
