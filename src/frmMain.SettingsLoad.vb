' Loads user settings from lines of the form key=value and applies each one to the form's fields,
' the map provider instances and a few option controls. ReadSettings passes every line of
' Config.ini to MemSetting, and SetSetting passes a server message to it after dropping its first
' four characters. MemSetting handles one line per call, so a key that appears again overrides the
' earlier value, except WorkingHours, which adds an entry each time. After each line it recomputes
' the night-program duration from the current start and end times.
Imports System.Net.Mail
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class frmMain
    Inherits Form

#Region "Setari"

    ''' <summary>
    ''' Handles one key=value line. A value is applied only when it is non-empty or parses into the
    ''' field's type; otherwise the field keeps its current value, whether that is the default or a
    ''' value from an earlier line. A key that matches no case is ignored. Any exception is sent to
    ''' SendError under the name "MemSetting".
    ''' </summary>
    Public Sub MemSetting(Line As String)
        Try
            ' Only spaces at the ends of the whole line are trimmed, so "Zoom = 5" gives the key
            ' "Zoom " and matches no case. Only the first "=" splits, so a value keeps any later "=".
            Dim linieimp As String() = Line.Trim(" "c).Split({"="c}, 2)
            ' These parse targets are shared by every case. Each TryParse overwrites one of them
            ' before its value is used, so nothing carries over from one line to the next.
            Dim val As String
            Dim sval As Byte
            Dim sbval As SByte
            Dim bval As Boolean
            Dim uval As UShort
            Dim fval As Single
            Dim uintval As Integer
            Try
                ' A line with no "=" has no second element, including an empty or blank line. The
                ' index throws, and the line is skipped without being reported to SendError and
                ' without recomputing the night-program duration.
                val = linieimp(1)
            Catch ex As Exception
                Exit Sub
            End Try
            Dim tsval As New TimeSpan(0)
            ' A key must match the text before the "=" exactly. Because of the trimming above, a
            ' space before the "=" gives a key that no case matches.
            Select Case linieimp(0)
                Case "AutoUpdate"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        AutoUpdate = bval
                    End If
                Case "Autologin"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        Autologin = bval
                        ' The checkbox is updated along with the field, so the login options show
                        ' the loaded value.
                        chkOAutoLogin.Checked = Autologin
                    End If
                Case "User"
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        User = linieimp(1)
                    End If
                Case "Pass"
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        Pass = linieimp(1)
                    End If

                Case "MyGroup"
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        MyGroup = linieimp(1)
                    End If
                Case "Server"
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        Server = linieimp(1)
                        ' The server is added to the dropdown only if it is not already listed, so
                        ' loading the settings again does not create duplicate entries. Selecting
                        ' it afterwards makes it the shown choice.
                        If Not cmbOLoginServer.Items.Contains(Server) Then
                            cmbOLoginServer.Items.Add(Server)
                        End If
                        Me.cmbOLoginServer.SelectedItem = Server
                    End If

                Case "Port"
                    ' UInt16 allows 0 to 65535. A value such as "70000" or "-1" fails to parse,
                    ' and the port and its text box keep their current values.
                    If UInt16.TryParse(linieimp(1), uval) Then
                        Port = uval
                        txtOPort.Text = Port
                    End If
                Case "RemeberPass"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        RemeberPass = bval
                        chkORemeberPass.Checked = RemeberPass
                    End If
                Case "Zoom"
                    ' Byte allows 0 to 255. A negative value, a fraction or a value over 255 is
                    ' rejected, and Zoom is left unchanged. The other Byte settings below behave
                    ' the same way.
                    If Byte.TryParse(linieimp(1), sval) Then
                        Zoom = sval
                    End If
                Case "MinZoom"
                    If Byte.TryParse(linieimp(1), sval) Then
                        MinZoom = sval
                    End If
                Case "MapLon"
                    ' Parsed in the current culture without group separators, so "45.5" fails where
                    ' the decimal separator is a comma, and the coordinate stays unchanged.
                    If Single.TryParse(linieimp(1), Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, fval) Then
                        MapLon = fval
                    End If
                Case "MapLat"
                    If Single.TryParse(linieimp(1), Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, fval) Then
                        MapLat = fval
                    End If
                Case "LastSelectedMap"
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        LastSelectedMap = linieimp(1)
                    End If
                Case "LastSelectedAccesMode"
                    If Byte.TryParse(linieimp(1), sval) Then
                        LastSelectedAccesMode = sval
                    End If
                Case "ShowPOIonMap"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowPOIonMap = bval
                    End If
                Case "FillPOI"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        FillPOI = bval
                    End If
                Case "POICalcArea"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        POICalcArea = bval
                    End If
                Case "POIAreaUM"
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        POIAreaUM = linieimp(1)
                    End If
                Case "CenterMap"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        CenterMap = bval
                    End If
                Case "ZoomToShowAll"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ZoomToShowAll = bval
                    End If
                Case "AlarmCenterMap"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        AlarmCenterMap = bval
                    End If
                Case "AlarmPlaySound"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        AlarmPlaySound = bval
                    End If
                Case "LastSelectedTermId"
                    If UInteger.TryParse(linieimp(1), uintval) Then
                        LastSelectedTermId = uintval
                    End If
                Case "DistMsg"
                    If UInt16.TryParse(linieimp(1), uval) Then
                        DistMsg = uval
                    End If
                Case "DaysMsg"
                    If Byte.TryParse(linieimp(1), sval) Then
                        DaysMsg = sval
                    End If
                Case "RouteWidth"
                    If Byte.TryParse(linieimp(1), sval) Then
                        RouteWidth = sval
                    End If
                Case "CreateRouteWidth"
                    If Byte.TryParse(linieimp(1), sval) Then
                        CreateRouteWidth = sval
                    End If
                Case "CreateRouteColour"
                    ' No parse guard is used here, so any text is accepted. With System.Drawing, a
                    ' name that is not a known color gives a color whose ARGB components are all
                    ' zero. The other *Colour and *Color keys below behave the same way.
                    CreateRouteColour = Color.FromName(linieimp(1))
                Case "CalcDistRouteWidth"
                    If Byte.TryParse(linieimp(1), sval) Then
                        CalcDistRouteWidth = sval
                    End If
                Case "CalcDistRouteColour"
                    CalcDistRouteColour = Color.FromName(linieimp(1))
                Case "POITransparency"
                    If Byte.TryParse(linieimp(1), sval) Then
                        POITransparency = sval
                    End If
                Case "POILineWidth"
                    If Byte.TryParse(linieimp(1), sval) Then
                        POILineWidth = sval
                    End If
                Case "POIColor"
                    POIColor = Color.FromName(linieimp(1))
                Case "POIToEditLineWidth"
                    If Byte.TryParse(linieimp(1), sval) Then
                        POIToEditLineWidth = sval
                    End If
                Case "POIToEditLineColor"
                    POIToEditLineColor = Color.FromName(linieimp(1))
                Case "MinSpeedToIgnore"
                    If Byte.TryParse(linieimp(1), sval) Then
                        MinSpeedToIgnore = sval
                    End If
                Case "MaxReportInterval"
                    ' Only emptiness is checked here. The text is assigned to the field as it is.
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        MaxReportInterval = linieimp(1)
                    End If
                Case "DefReportInterval"
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        DefReportInterval = linieimp(1)
                    End If
                Case "MaxRouteInterval"
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        MaxRouteInterval = linieimp(1)
                    End If
                Case "DefHistoryInterval"
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        DefHistoryInterval = linieimp(1)
                    End If
                Case "PrintReportTitle"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        PrintReportTitle = bval
                    End If
                Case "RDAvgSpeed"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        RDAvgSpeed = bval
                    End If
                Case "HeaderDN"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        HeaderDN = bval
                    End If
                Case "TextConfirm"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ' The stored value is ANDed with HeaderDN's value at the moment this line
                        ' is read. If HeaderDN=False appears earlier in the file, TextConfirm
                        ' becomes False whatever its own value is. If HeaderDN appears later, it
                        ' has no effect on TextConfirm.
                        TextConfirm = bval And HeaderDN
                    End If
                Case "Print1Day1Page"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ' Print1Day1Page depends on the order of lines in the same way: it is
                        ' forced to False only when HeaderDN is already False at this point.
                        Print1Day1Page = bval And HeaderDN
                    End If
                Case "CalcPayTF"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        CalcPayTF = bval
                    End If
                Case "DefaultHourPay"
                    If UInt16.TryParse(linieimp(1), uval) Then
                        DefaultHourPay = uval
                    End If
                Case "AssumeLastPosition"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        AssumeLastPosition = bval
                    End If
                Case "ShowPostCode"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowPostCode = bval
                    End If
                Case "PCTextAlfa"
                    If Byte.TryParse(linieimp(1), sval) Then
                        PCTextAlfa = sval
                    End If
                Case "PCTextColor"
                    PCTextColor = Color.FromName(linieimp(1))
                Case "GeneralPCTextSize"
                    ' SByte allows -128 to 127, so this size can be negative. ShowBlueMarkersLimit
                    ' below uses the same range.
                    If SByte.TryParse(linieimp(1), sbval) Then
                        GeneralPCTextSize = sbval
                    End If
                Case "ShowBlueMarkers"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowBlueMarkers = bval
                    End If
                Case "ShowBlueMarkersLimit"
                    If SByte.TryParse(linieimp(1), sbval) Then
                        ShowBlueMarkersLimit = sbval
                    End If
                Case "ShowBlueList"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowBlueList = bval
                    End If
                Case "SavPinPos"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        SavPinPos = bval
                    End If
                Case "ShowDifOdoRFP"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowDifOdoRFP = bval
                    End If
                Case "ShowOdoIndexFP"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowOdoIndexFP = bval
                    End If
                Case "ShowOdoIndexFAZ"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowOdoIndexFAZ = bval
                    End If
                Case "ShowAlerts"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowAlerts = bval
                    End If
                Case "SSA"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        SSA = bval
                    End If
                Case "ACT"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ACT = bval
                    End If
                Case "PozKmEditor"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        PozKmEditor = bval
                    End If
                Case "InPDIMinSpeed"
                    If Byte.TryParse(linieimp(1), sval) Then
                        InPDIMinSpeed = sval
                    End If
                Case "InPDIMinPoz"
                    If Byte.TryParse(linieimp(1), sval) Then
                        InPDIMinPoz = sval
                    End If
                Case "ShowPozKm"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowPozKm = bval
                    End If
                Case "PozKmMinZom"
                    If Byte.TryParse(linieimp(1), sval) Then
                        PozKmMinZom = sval
                    End If
                Case "PozKmTextAlfa"
                    If Byte.TryParse(linieimp(1), sval) Then
                        PozKmTextAlfa = sval
                    End If
                Case "PozKmTextColor"
                    PozKmTextColor = Color.FromName(linieimp(1))
                Case "PozKmTextSize"
                    If Byte.TryParse(linieimp(1), sval) Then
                        PozKmTextSize = sval
                    End If
                Case "PKDigitM"
                    If Byte.TryParse(linieimp(1), sval) Then
                        PKDigitM = sval
                    End If
                Case "AlgorithmVer"
                    If Byte.TryParse(linieimp(1), sval) Then
                        AlgorithmVer = sval
                    End If
                Case "TimeLimitAlgorithm"
                    If Byte.TryParse(linieimp(1), sval) Then
                        TimeLimitAlgorithm = sval
                    End If
                Case "AutoCombineTrips"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        AutoCombineTrips = bval
                    End If
                Case "CombineTripsinDB"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        CombineTripsinDB = bval
                    End If
                Case "ShowSQLCmd"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowSQLCmd = bval
                    End If
                Case "MidButtonGLink"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        MidButtonGLink = bval
                    End If
                Case "Version"
                    If Not String.IsNullOrEmpty(linieimp(1)) Then
                        Version = linieimp(1)
                    End If
                Case "ShowWhatIsNew"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowWhatIsNew = bval
                    End If
                Case "DebugLog"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        DebugLog = bval
                    End If
                Case "CalcNightProg"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        CalcNightProg = bval
                    End If
                Case "OraStartNightProg"
                    ' TryParseTS is the shared time parser from frmReports. The start time is
                    ' assigned only when it reports success. The duration recomputed at the end of
                    ' this method uses whichever start and end times are set at that point.
                    If frmReports.TryParseTS(linieimp(1), tsval) Then
                        OraStartNightProg = tsval
                    End If
                Case "OraEndNightProg"
                    If frmReports.TryParseTS(linieimp(1), tsval) Then
                        OraEndNightProg = tsval
                    End If
                Case "TipVehiculCalculTraseu"
                    ' Enum.Parse ignores case here. A name not in VehicleType throws, the
                    ' exception goes to SendError, and the night-program duration is not
                    ' recomputed for this line.
                    TipVehiculCalculTraseu = CType([Enum].Parse(GetType(VehicleType), linieimp(1), True), VehicleType)
                Case "AutoIncrementDay"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        AutoIncDay = bval
                    End If
                Case "LastGrupat"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        LastGrupat = bval
                    End If
                Case "ShowDistWorkHour"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ShowDistWorkHour = bval
                    End If
                Case "WorkingHours"
                    ' The value is expected as day;start;end, for example "Monday;08:00;16:00".
                    ' The first part must be a ZileleSaptamanii name, matched without regard to
                    ' case. With fewer than three parts, the indexing below throws and the
                    ' exception goes to SendError, so no entry is added.
                    Dim doiarg As String() = linieimp(1).Trim(" "c).Split(CType(";", Char))
                    Dim pudemp As ProgLucru
                    ' Fields whose time does not parse are simply not assigned in the steps below.
                    ' The entry is still added with the parsed day.
                    pudemp.Zi = CType([Enum].Parse(GetType(ZileleSaptamanii), doiarg(0), True), ZileleSaptamanii)
                    If frmReports.TryParseTS(doiarg(1), tsval) Then
                        pudemp.OraStart = tsval
                    End If
                    If frmReports.TryParseTS(doiarg(2), tsval) Then
                        pudemp.OraSfarsit = tsval
                    End If
                    ' The list is created on the first WorkingHours line. Each line then appends
                    ' one entry, so a file with five such lines gives five entries. Nothing here
                    ' clears the list before new lines are read.
                    If WorkHours Is Nothing Then WorkHours = New List(Of ProgLucru)
                    WorkHours.Add(pudemp)
                Case "RepTFInclSpeed"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        RepTFInclSpeed = bval
                    End If
                Case "RepTFOreLucrateCalc"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        RepTFOreLucrateCalc = bval
                    End If
                Case "TimpDecimalDefault"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        TimpDecimalDefault = bval
                    End If
                Case "ComboAddSectiiDN"
                    If Boolean.TryParse(linieimp(1), bval) Then
                        ComboAddSectiiDN = bval
                    End If
                Case "GoogleApiKey"
                    ' The number is only an index passed to GoogleApiKey. If it does not parse as
                    ' a Byte, the previous byteRnd is used. Each Google provider below receives
                    ' the key for the same index, and the index (not the key) is written to the
                    ' debug log.
                    If Byte.TryParse(linieimp(1), sval) Then byteRnd = sval
                    GoogleMapProvider.Instance.ApiKey = GoogleApiKey(byteRnd)
                    GoogleHybridMapProvider.Instance.ApiKey = GoogleApiKey(byteRnd)
                    GoogleTerrainMapProvider.Instance.ApiKey = GoogleApiKey(byteRnd)
                    ScrieDebugLog("SET GoogleApiKey: " & byteRnd)
                Case "HereApiKey"
                    ' byteRnd is shared with the GoogleApiKey case. A HereApiKey line whose number
                    ' does not parse reuses whatever index was set last, even one set by a Google
                    ' line. The result is applied to each of the five Here providers below.
                    If Byte.TryParse(linieimp(1), sval) Then byteRnd = sval
                    HereMapProvider.Instance.ApiKey = HereApiKey(byteRnd)
                    HereHybridMapProvider.Instance.ApiKey = HereApiKey(byteRnd)
                    HereSatelliteMapProvider.Instance.ApiKey = HereApiKey(byteRnd)
                    HereTerrainMapProvider.Instance.ApiKey = HereApiKey(byteRnd)
                    HereRestrictionsMapProvider.Instance.ApiKey = HereApiKey(byteRnd)
                    ScrieDebugLog("SET HereApiKey: " & byteRnd)
            End Select
            ' The duration is recomputed after every handled line, whatever the key, so it always
            ' matches the latest start and end times. When the end is earlier than the start, the
            ' range crosses midnight. For example, 22:00 to 06:00 gives 24:00 - 22:00 + 06:00 = 8
            ' hours. Equal times give a duration of zero.
            If OraEndNightProg < OraStartNightProg Then
                DurataNightProg = New TimeSpan(24, 0, 0) - OraStartNightProg + OraEndNightProg
            Else
                DurataNightProg = OraEndNightProg - OraStartNightProg
            End If
        Catch ex As Exception
            SendError("MemSetting", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads Config.ini, written by SaveSettings, line by line through MemSetting.
    ''' </summary>
    Friend Sub ReadSettings()
        Try
            ' The file lives in a "GPS Fleet Monitor" folder under the roaming application data
            ' folder of the current user.
            Dim filesettings As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\Config.ini"
            ' A first start has no settings folder yet: it is made here, so the files written before SaveSettings have one.
            If Not System.IO.File.Exists(filesettings) Then System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor") : Exit Sub
            ' The whole file is read at once, and the lines are applied in file order. Because of
            ' this, a later duplicate key wins, and order-dependent keys such as TextConfirm see
            ' the HeaderDN value from the lines before them. A failure inside one line is handled
            ' by MemSetting and does not stop the loop.
            For Each Line As String In System.IO.File.ReadAllLines(filesettings)
                MemSetting(Line)
            Next
        Catch ex As Exception
            ' This only catches errors from locating or reading the file. Errors in individual
            ' lines are already caught inside MemSetting.
            SendError("ReadSettings", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a "SET|key=value" message from the server.
    ''' </summary>
    Private Sub SetSetting(ByVal message As String)
        ' The first four characters are dropped and the rest is handled as a normal settings line,
        ' for example "SET|Zoom=12" becomes "Zoom=12". There is no Try block here, so a message
        ' shorter than four characters throws out of Substring to the caller instead of going to
        ' SendError.
        MemSetting(message.Substring(4))
    End Sub

#End Region

End Class
