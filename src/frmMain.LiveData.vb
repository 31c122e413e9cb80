' Handles the main form's live-tracking traffic with the server: the login reply, the burst of
' data requests sent after a successful login, terminal list records, and incoming position
' records that move and recolour map markers. A successful ReplyLogin sets the user flags and
' starts GetData on a separate thread, which sends a fixed sequence of request codes and updates
' the status label as it goes. Position handling depends on terminal handling. ProcessAVLData and
' UpdateMarker look terminals up in MyTerminalsList and find markers in TerminalsOverlay, both
' filled by ProcessTerminalsList. So a terminal's record must be processed before its positions.
' LastAVLRecs keeps one latest record per terminal, shared by InsertLastAVLRel, GetLastAVLRec and
' the marker logic.
Imports System.Threading
Imports System.Globalization

Imports GMap.NET
Imports GMap.NET.WindowsForms

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Receive/Send data"

    ''' <summary>
    ''' Parses a pipe-separated login reply. Field 1 is the success flag. On success, field 2 is the
    ''' user level, 3 the group, 4 a numeric value for the report-type combo, 5 the minimum report
    ''' date and, optionally, 6 an extra flag. On failure, field 2 holds the error code that picks
    ''' the message.
    ''' </summary>
    Private Sub ReplyLogin(ByVal msg As String)
        Try
            Dim MySplit As String() = msg.Split("|")
            If CBool(MySplit(1)) Then
                Dim UserLevel As Byte = CByte(MySplit(2))

                MyGroup = MySplit(3)
                ' TryParse leaves MinDateForReport at its default when field 5 is not a valid
                ' date, instead of throwing.
                Date.TryParse(MySplit(5), MinDateForReport)

                ' Levels only ever set the flags to True here: level 1 gives admin, and level 2
                ' gives both admin and super admin.
                If UserLevel > 0 Then IsAdmin = True
                If UserLevel = 2 Then IsSuperAdmin = True

                Me.UpdateLoginInterface(True)
                Me.ReportUI(True)

                ComboCompleteReportsTypes(CUInt(MySplit(4)))
                ' GetData runs on its own thread, so the request burst does not block this reply
                ' handler.
                Dim GetDataThread As New Thread(AddressOf GetData)
                GetDataThread.Start()

                ' The flag is read only when the server sent a seventh field, so shorter replies
                ' leave IsUserDeszapezire unchanged. It is set after GetData has started, so that
                ' thread can read either value.
                If MySplit.Length > 6 Then IsUserDeszapezire = CBool(MySplit(6))

                Me.Invoke(New delSimple(AddressOf Me.ClearControls))
            Else
                ' Error codes other than 1 to 4 show no message, but the user is still logged out
                ' below.
                Select Case MySplit(2)
                    Case "1"
                        MessageBox.Show("Utilizator sau parola incorecta.", "Eroare Conectare",
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case "2"
                        MessageBox.Show("Utilizatorul este deja conectat.", "Eroare Conectare", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case "3"
                        MessageBox.Show("Contul este suspendat. Va rog contactati administratorul",
                                        "Eroare Conectare", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case "4"
                        MessageBox.Show("Aplicatia esta imcompatibila cu serverul." & vbNewLine &
                                        "Va rugam descarcati ultima versiune de la:" & vbNewLine &
                                        "www.tracking-portal.example\downloads\",
                                        "Aplicatie Incompatibila", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Select

                ' Every failed login path ends here, whatever the error code.
                Me.Logout(False)

            End If
        Catch ex As Exception
            SendError("ReplyLogin", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the initial data requests in a fixed order: terminals, IO definitions, messages and so
    ''' on, ending with GLP for last positions. Each request is a code terminated by a backtick and
    ''' tilde. The status label text is set directly from this worker thread.
    ''' </summary>
    Private Sub GetData()
        Try
            SendMessage("GMT`~")
            tsslblStatus.Text = "Transfer lista terminalelor..."
            SendMessage("GIC|" & Language & "`~")
            tsslblStatus.Text = "Transfer elemente IO comune..."
            SendMessage("GIU`~")
            tsslblStatus.Text = "Transfer elemente IO personalizate..."
            SendMessage("GTM`~")

            ' The GMU and GDL requests go out only for admin users, as set by ReplyLogin before
            ' this thread started.
            If IsAdmin Then
                SendMessage("GMU`~")
                SendMessage("GDL`~")
                tsslblStatus.Text = "Transfer date specifice admin"
            End If

            ' Points of interest are cleared on the UI thread through Invoke before GPA is sent,
            ' so the fresh set does not pile on top of the old one.
            Me.Invoke(New delSimple(AddressOf Me.ClearPOI))
            SendMessage("GPA`~")
            tsslblStatus.Text = "Transfer puncte de interes..."

            ' Post codes and kilometre positions are requested only when their layer is enabled
            ' and its overlay is still empty, so a later call does not download markers that are
            ' already loaded.
            If ShowPostCode Then
                If PostCodeOverlay.Markers.Count = 0 Then
                    SendMessage("GPC`~")
                End If
            End If
            tsslblStatus.Text = "Transfer coduri postale"

            If ShowPozKm Then
                If PozKmOverlay.Markers.Count = 0 Then
                    SendMessage("GKM`~")
                End If
            End If

            If IsUserDeszapezire Then
                SendMessage("GLD`~")
            End If

            tsslblStatus.Text = "Transfer pozitii kilometrice"

            SendMessage("GTN`~")
            tsslblStatus.Text = "Transfer tabele de normalizare"

            SendMessage("GMS`~")
            tsslblStatus.Text = "Transfer mesaje"

            If IsAdmin Then
                SendMessage("GDC`~")
                SendMessage("GES`~")

                tsslblStatus.Text = "Transfer date specifice admin"
            End If
            ' GLP is sent last, so the position records it asks for come after the requests that
            ' fill the terminal list.
            SendMessage("GLP`~")
            tsslblStatus.Text = "Actualizare ultimele pozitii ale terminalelor..."
        Catch ex As Exception
            SendError("GetData", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one terminal from a pipe-separated record. It creates its map marker, adds it to
    ''' MyTerminalsList, and lists its name in the terminal combos and, for admins, in the
    ''' group-filtered admin lists. Field 0 is the message tag, 1 the id, 3 the display name and 7
    ''' the group.
    ''' </summary>
    Private Sub ProcessTerminalsList(ByVal message As String)
        Dim MySplit() As String = Split(message, "|")
        Try
            ' An empty culture name yields the invariant culture, so decimal fields parse with a
            ' dot whatever the machine's regional settings are.
            Dim EnUsCulture As CultureInfo = CultureInfo.CreateSpecificCulture("")
            ' The marker starts at coordinates 0,0 and gets its real position only when
            ' UpdateMarker handles a position for this terminal id.
            Dim CurrentMarkerTerminal As New MarkerTerminal(New PointLatLng(0, 0), 31, MySplit(1))
            CurrentMarkerTerminal.ToolTipMode = MarkerTooltipMode.Always

            CurrentMarkerTerminal.ToolTipText = MySplit(3)
            CurrentMarkerTerminal.ToolTip.TextPadding = New Size(5, 4)
            CurrentMarkerTerminal.ToolTip.Font = New Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold, GraphicsUnit.Pixel)

            ' Field 6 is a semicolon-separated list of numeric ids. For example, "5;12" gives a
            ' two-element UShort array {5, 12}. A non-numeric entry throws and the record is
            ' dropped through the catch.
            Dim IdTerm() As UShort = Nothing
            Dim IdTerm_Split() As String = MySplit(6).Split(";")
            ReDim IdTerm(IdTerm_Split.Length - 1)
            For j As Integer = 0 To IdTerm.Length - 1
                IdTerm(j) = CUShort(IdTerm_Split(j))
            Next
            ' Fields 30 and 26 are optional lists: an empty field leaves the array as Nothing
            ' rather than an empty array.
            Dim IdRS232_Split() As String = Nothing
            Dim IdRS232() As String = Nothing
            If Not String.IsNullOrEmpty(MySplit(30)) Then
                IdRS232_Split = MySplit(30).Split(";")
                ReDim IdRS232(IdRS232_Split.Length - 1)
                For j As Integer = 0 To IdRS232.Length - 1
                    IdRS232(j) = IdRS232_Split(j)
                Next
            End If

            Dim IdPOI_Split() As String = Nothing
            Dim IdPOI() As UShort = Nothing
            If Not String.IsNullOrEmpty(MySplit(26)) Then
                IdPOI_Split = MySplit(26).Split(";")
                ReDim IdPOI(IdPOI_Split.Length - 1)
                For j As Integer = 0 To IdPOI.Length - 1
                    IdPOI(j) = CUShort(IdPOI_Split(j))
                Next
            End If

            Dim IdType As TerminalsType

            Dim group As String

            ' A 29-field record gets a 30th element set to "0", so CByte(MySplit(29)) in the Add
            ' call has a value.
            If MySplit.Length = 29 Then
                ReDim Preserve MySplit(29)
                MySplit(29) = 0
            End If

            group = MySplit(7)
            ' Enum.Parse with ignoreCase True accepts the type either by name in any letter case
            ' or by its numeric value.
            IdType = CType([Enum].Parse(GetType(TerminalsType), MySplit(4), True), TerminalsType)


            ' The Add argument order follows the field positions one for one. Single fields use
            ' the invariant culture, while the CUShort and CByte conversions use the current
            ' culture.
            MyTerminalsList.Add(CUInt(MySplit(1)), CLng(MySplit(2)), MySplit(3), IdType, CByte(MySplit(5)), IdTerm, group, MySplit(8), MySplit(9), CUShort(MySplit(10)), CByte(MySplit(11)), CUShort(MySplit(12)), CUShort(MySplit(13)), Single.Parse(MySplit(14), EnUsCulture), CUShort(MySplit(15)), Single.Parse(MySplit(16), EnUsCulture), CUShort(MySplit(17)), Single.Parse(MySplit(18), EnUsCulture), CUShort(MySplit(19)), CUShort(MySplit(20)), CByte(MySplit(21)), CByte(MySplit(22)), CUShort(MySplit(23)), Single.Parse(MySplit(24), EnUsCulture), CByte(MySplit(25)), IdPOI, CBool(MySplit(27)), MySplit(28), CByte(MySplit(29)), IdRS232, MySplit(31))
            TerminalsOverlay.Markers.Add(CurrentMarkerTerminal)

            cmbTHTerminals.Items.Add(MySplit(3))
            cmbTTerminals.Items.Add(MySplit(3))
            cmbRTerminals.Items.Add(MySplit(3))
            If IsAdmin Then
                ' Index 0 of each group combo is the "<Toate>" entry added by TerminalListDone, so
                ' index 0 shows every terminal; otherwise only terminals of the selected group are
                ' listed.
                If cmbAGShowGroup.SelectedIndex = 0 Or cmbAGShowGroup.SelectedItem = group Then
                    lstAGTerminals.Items.Add(MySplit(3))
                End If

                If cmbAUShowGroup.SelectedIndex = 0 Or cmbAUShowGroup.SelectedItem = group Then
                    clbAUVisTerm.Items.Add(MySplit(3), False)
                End If
                If cmbAEShowGroup.SelectedIndex = 0 Or cmbAEShowGroup.SelectedItem = group Then
                    lstAETerminals.Items.Add(MySplit(3))
                End If
            End If


            ' For an NTI record, and only while btnAGAdvSet is disabled, the new terminal is also
            ' shown in frmGPSAdv. It is added and selected when the form's group filter matches.
            ' Otherwise the filter is reset to index 0 instead.
            If MySplit(0) = "NTI" Then
                If Not btnAGAdvSet.Enabled Then
                    If frmGPSAdv.cmbShowGroup.SelectedIndex = 0 Or frmGPSAdv.cmbShowGroup.SelectedItem = group Then
                        frmGPSAdv.lstTerminals.Items.Add(MySplit(3))
                        frmGPSAdv.lstTerminals.SelectedItem = MySplit(3)
                    Else
                        frmGPSAdv.cmbShowGroup.SelectedIndex = 0
                    End If
                End If
            End If
        Catch ex As Exception
            SendError("ProcessTerminalsList", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Runs once the terminal records are in. It fills the group filter combos and the wagon list
    ''' from MyTerminalsList, restores the previously selected terminal, and feeds frmCodUIT.
    ''' </summary>
    Private Sub TerminalListDone()
        Try
            ' "<Toate>" is added first, so it sits at index 0, which the filter checks elsewhere
            ' treat as "all groups".
            cmbTHShowGroup.Items.Add("<Toate>")
            cmbTShowGroup.Items.Add("<Toate>")
            cmbRShowGroup.Items.Add("<Toate>")
            cmbAGShowGroup.Items.Add("<Toate>")
            cmbAUShowGroup.Items.Add("<Toate>")
            cmbAEShowGroup.Items.Add("<Toate>")
            cmbTHShowGroup.SelectedIndex = 0
            cmbTShowGroup.SelectedIndex = 0
            cmbRShowGroup.SelectedIndex = 0
            cmbAGShowGroup.SelectedIndex = 0
            cmbAUShowGroup.SelectedIndex = 0
            cmbAEShowGroup.SelectedIndex = 0

            lstVagon.Clear()

            For Each T As TerminalInfoCL In MyTerminalsList
                ' cmbTHShowGroup serves as the duplicate check for all seven group combos, since
                ' they are filled together. A group is added once, however many terminals share
                ' it.
                If Not String.IsNullOrEmpty(T.Group) AndAlso Not cmbTHShowGroup.Items.Contains(T.Group) Then
                    cmbTHShowGroup.Items.Add(T.Group)
                    cmbTShowGroup.Items.Add(T.Group)
                    cmbRShowGroup.Items.Add(T.Group)
                    cmbAGShowGroup.Items.Add(T.Group)
                    cmbAUShowGroup.Items.Add(T.Group)
                    cmbAEShowGroup.Items.Add(T.Group)
                    cmbAGGroup.Items.Add(T.Group)
                End If

                If Not String.IsNullOrEmpty(T.NrVagon) AndAlso Not lstVagon.Contains(T.NrVagon) Then
                    lstVagon.Add(T.NrVagon)
                End If
            Next

            ' The old selection is found by mapping each combo name back through MyTerminalsList
            ' and comparing ids. With no previous selection, index 0 is used, and an empty combo
            ' throws into the catch.
            If LastSelectedTermId > 0 Then
                For Each o In cmbTHTerminals.Items
                    If MyTerminalsList(o.ToString).Id = LastSelectedTermId Then
                        cmbTHTerminals.SelectedItem = o
                        Exit For
                    End If
                Next
            Else
                cmbTHTerminals.SelectedIndex = 0
            End If

            ' When ComboAddSectiiDN is set, autocomplete entries not yet in cmbAGGroup are added
            ' as selectable groups too.
            If ComboAddSectiiDN Then
                For i As Integer = 0 To cmbAGGroup.AutoCompleteCustomSource.Count - 1
                    If Not cmbAGGroup.Items.Contains(cmbAGGroup.AutoCompleteCustomSource(i)) Then
                        cmbAGGroup.Items.Add(cmbAGGroup.AutoCompleteCustomSource(i))
                    End If
                Next
            End If

            frmCodUIT.cmbNrVeh.Items.Clear()
            frmCodUIT.cmbNrVeh.Items.AddRange(cmbTHTerminals.Items.Cast(Of Object).ToArray)
            frmCodUIT.cmbNrRemorca.Items.AddRange(lstVagon.ToArray)
            frmCodUIT.cmbNrRemorca.AutoCompleteCustomSource.AddRange(lstVagon.ToArray)

            ' ComboTermFlag is set only after every step above succeeds; an exception leaves it
            ' unchanged.
            ComboTermFlag = True
        Catch ex As Exception
            SendError("TerminalListDone", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parses a position record. Field 1 is the terminal id, 2 the seconds since a fixed base
    ''' instant, 3 the longitude, 4 the latitude (in that order), 5 the speed and 6 the IO elements.
    ''' The record is then stored and its marker updated.
    ''' </summary>
    Private Sub ProcessAVLData(ByVal msg As String)
        Try
            Dim MySplit As String() = msg.Split("|")
            Dim recav As New LastAVLRec
            recav.IdTerminal = CInt(MySplit(1))
            ' The timestamp is the base instant plus the seconds count, for example 3600 adds one
            ' hour. It is read as UTC and converted to local time.
            recav.AVLRec.DateTime = New Date(2010, 1, 1)
            Dim seconds As Integer = CInt(MySplit(2))
            recav.AVLRec.DateTime = recav.AVLRec.DateTime.AddSeconds(seconds)
            Dim tzOrig As TimeZone = TimeZone.CurrentTimeZone
            recav.AVLRec.DateTime = tzOrig.ToLocalTime(recav.AVLRec.DateTime)
            recav.AVLRec.Lon = Single.Parse(MySplit(3), CultureInfo.CreateSpecificCulture(""))
            recav.AVLRec.Lat = Single.Parse(MySplit(4), CultureInfo.CreateSpecificCulture(""))
            recav.AVLRec.Speed = CUInt(MySplit(5))

            recav.AVLRec.IoElem = (StrToIOElems(MySplit(6)))

            tsslblStatus.Text = "Actualizare pozitie de la " & MyTerminalsList(recav.IdTerminal).Name

            ' The record is stored before the marker update, so lookups made during UpdateMarker
            ' already see the new position.
            Me.InsertLastAVLRel(recav)

            Me.UpdateMarker(recav)
        Catch ex As Exception
            SendError("ProcessAVLData", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Makes the terminals layer visible once last positions have been sent. It also shows the
    ''' stale-terminal list if UpdateMarker created it.
    ''' </summary>
    Private Sub LastPositionSentDone()
        TerminalsOverlay.IsVisibile = True
        If frmListTermBlue IsNot Nothing Then
            frmListTermBlue.Show()
        End If
    End Sub


#End Region

#Region "Last AVL Recs"
    ''' <summary>
    ''' Keeps one record per terminal id. An existing terminal has its AVLRec replaced in place. A
    ''' new id grows the array by one: three records give p = 3 and a four-element array, and
    ''' Nothing gives a one-element array at index 0.
    ''' </summary>
    Public Sub InsertLastAVLRel(ByVal NewAVLRec As LastAVLRec)
        Try
            Dim p As Integer = -1
            If LastAVLRecs Is Nothing Then
                p = 0
            Else
                For i As UInteger = 0 To LastAVLRecs.Length - 1
                    If LastAVLRecs(i).IdTerminal = NewAVLRec.IdTerminal Then
                        LastAVLRecs(i).AVLRec = NewAVLRec.AVLRec
                        Exit Sub
                    End If
                Next
                p = LastAVLRecs.Length
            End If

            ReDim Preserve LastAVLRecs(p)
            LastAVLRecs(p) = NewAVLRec
        Catch ex As Exception
            SendError("InsertLastAVLRel", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Linear search by terminal id. Returns Nothing when no record matches, and also when the
    ''' array is still Nothing, because For Each then throws into the catch and the preset return
    ''' value stands.
    ''' </summary>
    Public Function GetLastAVLRec(ByVal IdTerminal As UInteger) As LastAVLRec
        GetLastAVLRec = Nothing
        Try
            For Each d As LastAVLRec In LastAVLRecs
                If d.IdTerminal = IdTerminal Then
                    Return d
                End If
            Next
            Return Nothing
        Catch ex As Exception
            SendError("GetLastAVLRec", ex)
        End Try
    End Function

#End Region

#Region "Update Markers"

    ''' <summary>
    ''' Moves the terminal's marker and picks its colour and shape, then refreshes the detail
    ''' labels, centres or zooms the map, and checks alarms. Later checks override earlier colours,
    ''' so orange beats blue, which beats the engine-based colour.
    ''' </summary>
    Private Sub UpdateMarker(ByVal LAVLRec As LastAVLRec)
        Try
            Dim IdTerminal As Integer = LAVLRec.IdTerminal

            For Each marker As MarkerTerminal In TerminalsOverlay.Markers
                If marker.IdTerminal = LAVLRec.IdTerminal Then

                    ' The tooltip keeps its current style: one already showing speed is rebuilt
                    ' with name, time and speed, and any other tooltip shows only the name.
                    If marker.ToolTipText.Contains("Viteza") Then
                        marker.ToolTipText = MyTerminalsList(LAVLRec.IdTerminal).Name & vbNewLine &
                                              LAVLRec.AVLRec.DateTime.ToString("dd.MM.yy HH:mm") & vbNewLine &
                                              "Viteza: " & CUInt(LAVLRec.AVLRec.Speed) & " km/h"
                    Else
                        marker.ToolTipText = MyTerminalsList(LAVLRec.IdTerminal).Name
                    End If


                    marker.Position = New PointLatLng(LAVLRec.AVLRec.Lat, LAVLRec.AVLRec.Lon)
                    ' Engine running, a record newer than 45 minutes and speed above zero give a
                    ' lime navigator arrow turned by IO 258. Running and recent but stopped gives
                    ' cyan. An engine-off or older record gives red.
                    If EngineRun(MyTerminalsList(LAVLRec.IdTerminal), LAVLRec.AVLRec) Then
                        If LAVLRec.AVLRec.DateTime > Now.AddMinutes(-45) Then
                            If LAVLRec.AVLRec.Speed > 0 Then
                                marker.Bearing = LAVLRec.AVLRec.GetIOValue(258)
                                marker.ShadowNav = True
                                marker.FillBrushColor = Color.Lime
                                marker.SetType(GMarkerShape.ShapeType.Navigator)
                            Else
                                marker.Bearing = 0
                                marker.ShadowNav = False
                                marker.FillBrushColor = Color.Cyan
                                marker.SetType(GMarkerShape.ShapeType.Mark)
                            End If
                        Else
                            marker.Bearing = 0
                            marker.ShadowNav = False
                            marker.FillBrushColor = Color.Red
                            marker.SetType(GMarkerShape.ShapeType.Mark)
                        End If
                    Else
                        marker.Bearing = 0
                        marker.ShadowNav = False
                        marker.FillBrushColor = Color.Red
                        marker.SetType(GMarkerShape.ShapeType.Mark)
                    End If

                    If ShowBlueMarkers Then
                        ' With ShowBlueMarkersLimit at 24, a record 30 hours old is older than Now
                        ' minus 24 hours, so the marker turns blue. The terminal name is added to
                        ' the list form, which is created on first use.
                        If LAVLRec.AVLRec.DateTime < Now.AddHours(-1 * ShowBlueMarkersLimit) Then
                            marker.Bearing = 0
                            marker.ShadowNav = False
                            marker.FillBrushColor = Color.Blue
                            marker.SetType(GMarkerShape.ShapeType.Mark)
                            If ShowBlueList Then
                                If frmListTermBlue Is Nothing Then
                                    frmListTermBlue = New frmListMsg("Terminale care nu functioneaza mai multe de " & ShowBlueMarkersLimit & " ore", "Lista Terminale Nefunctionale", Nothing)
                                End If
                                frmListTermBlue.lstLista.Items.Add(MyTerminalsList(LAVLRec.IdTerminal).Name)
                            End If
                        End If
                    End If

                    ' Super admins see terminals with RedirectData in orange, overriding every
                    ' colour set above.
                    If IsSuperAdmin AndAlso MyTerminalsList(LAVLRec.IdTerminal).RedirectData Then
                        marker.Bearing = 0
                        marker.ShadowNav = False
                        marker.FillBrushColor = Color.Orange
                        marker.SetType(GMarkerShape.ShapeType.Mark)
                    End If
                    Exit For
                End If
            Next

            If cmbTHTerminals.SelectedItem IsNot Nothing Then
                ' The selected combo name is mapped to an id through MyTerminalsList, so only the
                ' terminal currently shown in the detail panel updates the labels and map centre.
                If LAVLRec.IdTerminal = MyTerminalsList(cmbTHTerminals.SelectedItem).Id Then
                    UpdateLabelsData(LAVLRec)
                    If chkTHCenterMap.Checked Then
                        MainMap.Position = New PointLatLng(LAVLRec.AVLRec.Lat, LAVLRec.AVLRec.Lon)
                    End If
                End If
            End If

            If chkTHShowAll.Checked Then MainMap.ZoomAndCenterMarkers("Terminals")

            If AlarmPlaySound Then
                ' An alarm is raised when IO 0x100 reports 2, and separately when CheckAlarm finds
                ' a custom IO alarm, so one record can raise it twice.
                If LAVLRec.AVLRec.GetIOValue(&H100) = 2 Then
                    RaiseAlarm(LAVLRec.IdTerminal)
                End If
                If CheckAlarm(LAVLRec) > 0 Then
                    RaiseAlarm(LAVLRec.IdTerminal)
                End If
            End If
        Catch ex As Exception
            SendError("UpdateMarker", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the id of the first custom IO of this terminal whose alarm condition holds, or 0
    ''' when none does. It also returns 0 when CustomIOArray is Nothing or an exception is caught.
    ''' </summary>
    Private Function CheckAlarm(ByVal LAVLRec As LastAVLRec) As UShort
        Try
            If CustomIOArray Is Nothing Then Return 0
            For Each custio As CustomIOData In CustomIOArray
                If custio.IdTerm = LAVLRec.IdTerminal AndAlso Not String.IsNullOrEmpty(custio.AlarmText) Then
                    For Each Ca As CustomIOData In CustomIOArray
                        ' Custom IO ids of 0x109 and above for this terminal are appended to the
                        ' record's IoElem array with only their Id set. This lets the matching
                        ' loop below find an element for them.
                        If Ca.IdTerm = LAVLRec.IdTerminal And Ca.Id >= &H109 Then
                            Dim currentlstIO As Integer = LAVLRec.AVLRec.IoElem.Length
                            ReDim Preserve LAVLRec.AVLRec.IoElem(currentlstIO)
                            LAVLRec.AVLRec.IoElem(currentlstIO).Id = Ca.Id
                        End If
                    Next

                    For Each currentIO As IOElement In LAVLRec.AVLRec.IoElem
                        If currentIO.Id = custio.Id Then
                            Dim result As Double = currentIO.Value
                            If Not String.IsNullOrEmpty(custio.FunctionText) Then
                                Dim FunRes As FunctionResult
                                ' A function text containing "IO" is evaluated with the whole
                                ' record, so it can refer to other IO values. A function that
                                ' reports an error leaves the raw value in use.
                                If custio.FunctionText.Contains("IO") Then
                                    FunRes = ApplyFunction(CDbl(currentIO.Value), custio.FunctionText, LAVLRec.AVLRec)
                                Else
                                    FunRes = ApplyFunction(CDbl(currentIO.Value), custio.FunctionText)
                                End If
                                If Not FunRes.Error Then result = FunRes.Result

                            End If
                            If ApplyAlarm(result, custio.AlarmText) Then
                                Return currentIO.Id
                            Else
                                ' Only the first element with a matching id is tested. If its
                                ' alarm condition fails, the search moves on to the next custom
                                ' IO.
                                Exit For
                            End If

                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            SendError("CheckAlarm", ex)
        End Try
    End Function
#End Region

End Class
