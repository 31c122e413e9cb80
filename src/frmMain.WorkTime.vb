' Derives per-terminal figures from AVL records: it finds which POI has a given name or contains a
' point, formats time spans, and reads odometer, fuel and engine-hour IO values through each
' element's configured function. It also detects refuelling events from fuel level jumps and
' splits the form-level ReportsRecords array into per-day or per-session TimpFunctionare entries.
' The work-time methods walk ReportsRecords from index 0 and grow their result with ReDim
' Preserve, closing an entry whenever the calendar date of a record passes the current one. Most
' methods pass exceptions to SendError and then return what they hold at that point, often Nothing
' or zero. The classifier helpers decide from which IO ids the terminal has set (0 meaning unset)
' whether consumption comes from a norm, the bus counter, a flow meter or a tank level.
Imports System.Data.OleDb
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports DGVPrinterHelper
Imports GMap.NET.MapProviders
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Windows.Forms.DataVisualization.Charting
Imports SimpleTimeline

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches circle POIs before polygon POIs and returns the category of the first one whose
    ''' Name equals POIName, so a circle wins over a polygon with the same name; no match gives
    ''' String.Empty.
    ''' </summary>
    Private Function GetPOICat(ByVal POIName As String) As String
        Dim ItemCat As String = String.Empty

        Try
            For Each Marker As GMapMarkerCircle In POICircleOverlay.Markers

                If Marker.Name = POIName Then
                    ItemCat = Marker.Category
                    Return ItemCat
                End If
            Next

            For Each Poly As GMapPolygonPOI In POIPolyOverlay.Polygons


                If Poly.Name = POIName Then
                    ItemCat = Poly.Category
                    Return ItemCat
                End If
            Next
        Catch ex As Exception

            SendError("GetPOICat", ex)

        End Try
        Return ItemCat
    End Function

    ''' <summary>
    ''' The first POI containing the point wins, circles checked before polygons; the result is
    ''' Nothing when the point lies in no POI or an error occurs.
    ''' </summary>
    Private Function GetPOIInfo(ByVal Point As PointLatLng) As POIInfo
        Dim POIItem As POIInfo = Nothing
        Try
            ' A fresh POIInfo is filled only on a hit and returned at once, so its fields never
            ' mix two POIs.
            POIItem = New POIInfo

            For Each Marker As GMapMarkerCircle In POICircleOverlay.Markers
                If Marker.IsInside(Point) Then
                    POIItem.Id = Marker.Id
                    POIItem.Name = Marker.Name
                    POIItem.Category = Marker.Category
                    POIItem.Type = POIType.Circle
                    Return POIItem
                End If
            Next

            For Each Poly As GMapPolygonPOI In POIPolyOverlay.Polygons

                If Poly.IsInside(Point) Then
                    POIItem.Id = Poly.Id
                    POIItem.Name = Poly.Name
                    POIItem.Category = Poly.Category
                    POIItem.Type = POIType.Polygonal
                    Return POIItem
                End If
            Next
            ' Reset so callers can test the result for Nothing instead of getting an empty
            ' POIInfo.
            POIItem = Nothing

        Catch ex As Exception

            SendError("GetPOIInfo", ex)

        End Try
        Return POIItem
    End Function

    Public Function TSShort(ByVal TS As TimeSpan) As String
        Dim RetStr As String = Nothing

        Try
            RetStr = String.Empty

            ' Days are folded into the hour count so spans over a day keep counting: 1 day 2 h 5
            ' min gives "26:05". "00" is only a minimum width, so 100 hours or more prints three
            ' digits.
            RetStr = (TS.Days * 24 + TS.Hours).ToString("00") & ":" & TS.Minutes.ToString("00")

        Catch ex As Exception

            SendError("TSShort", ex)

        End Try
        Return RetStr
    End Function


    ''' <summary>
    ''' Matches a column by its Name against the decimal text of id, e.g. id 7 finds a column named
    ''' "7".
    ''' </summary>
    Private Function ColumnExist(ByVal id As UShort, ByVal DataGrid As DataGridView) As Boolean
        Dim Found As Boolean

        Try
            Found = False

            For Each Column As DataGridViewColumn In DataGrid.Columns

                If Column.Name = id.ToString Then
                    Found = True
                    Return Found
                End If
            Next

        Catch ex As Exception

            SendError("ColumnExist", ex)

        End Try
        Return Found
    End Function

    ''' <summary>
    ''' Distance is the difference of two odometer readings from GetFMSOdometru, e.g. 125000 and
    ''' 131500 give 6500. A zero reading at either end is taken as no reading and gives 0, and a
    ''' stop reading below the start one is clamped to 0.
    ''' </summary>
    Private Function GetFMSDistance(ByVal Start As AVLRecord, ByVal Sfarsit As AVLRecord, ByVal Terminal As TerminalInfoCL) As UInteger
        Dim Distanta As UInteger

        Try
            Distanta = 0

            Dim StartOdo As Double = GetFMSOdometru(Start, Terminal)
            Dim StopOdo As Double = GetFMSOdometru(Sfarsit, Terminal)

            If StartOdo <> 0 AndAlso StopOdo <> 0 Then
                Distanta = CUInt(Math.Max(0, StopOdo - StartOdo))
            End If

        Catch ex As Exception

            SendError("GetFMSDistance", ex)

        End Try
        Return Distanta
    End Function

    ''' <summary>
    ''' OdometruId, when not 0, overrides the terminal's own odometer element. Either id is narrowed
    ''' with CByte, so an id above 255 raises OverflowException, which goes to SendError and leaves
    ''' the function's default 0 as the result.
    ''' </summary>
    Private Function GetFMSOdometru(ByVal Record As AVLRecord, ByVal Terminal As TerminalInfoCL, Optional ByVal OdometruId As UShort = 0) As UInteger
        Dim Odometru As UInteger

        Try

            Dim OdoId As Byte
            If OdometruId <> 0 Then
                OdoId = CByte(OdometruId)
            Else
                OdoId = CByte(Terminal.Odometru)
            End If

            ' With no function set for the element, this raw reading is returned unchanged.
            Odometru = CUInt(Record.GetIOValue(OdoId))

            Dim Function_Renamed As String = GetIOElemFunction(OdoId, Terminal.Id)

            If Not String.IsNullOrEmpty(Function_Renamed) Then

                ' A function text containing "IO" gets the whole record passed to ApplyFunction as
                ' well; otherwise only the reading is passed.
                If Function_Renamed.Contains("IO") Then

                    Dim Res As FunctionResult = ApplyFunction(CDbl(Odometru), Function_Renamed, Record)

                    ' The function's result is scaled by 1000 before conversion, e.g. a result of
                    ' 125.4 returns 125400.
                    Return CUInt(Res.Result * 1000)
                Else

                    Dim Res As FunctionResult = ApplyFunction(CDbl(Odometru), Function_Renamed)

                    Return CUInt(Res.Result * 1000)
                End If
            Else
                Return Odometru
            End If
        Catch ex As Exception

            SendError("GetFMSOdometru", ex)

        End Try
    End Function


    Private Function GetFuelLevel(ByVal Record As AVLRecord, ByVal Terminal As TerminalInfoCL) As Double
        Dim FuelLevel As Double

        Try
            ' With NormFuelLevelFlag off nothing is read and 0 is returned.
            If NormFuelLevelFlag Then

                Dim FuelId As UShort = Terminal.FuelLevel

                Dim Function_Renamed As String = GetIOElemFunction(FuelId, Terminal.Id)

                Dim Res As FunctionResult

                If Not String.IsNullOrEmpty(Function_Renamed) Then
                    ' Functions that mention "IO" are not applied here; the raw reading is
                    ' returned, as it is when the element has no function.
                    If Function_Renamed.Contains("IO") Then
                        Return CDbl(Record.GetIOValue(FuelId))
                    Else
                        Res = ApplyFunction(CDbl(Record.GetIOValue(FuelId)), Function_Renamed)
                    End If
                Else
                    Return CDbl(Record.GetIOValue(FuelId))
                End If

                ' A function that reports an error leaves FuelLevel at 0.
                If Not Res.Error Then
                    FuelLevel = Res.Result
                End If
            End If

        Catch ex As Exception

            SendError("GetFuelLevel", ex)

        End Try
        Return FuelLevel
    End Function
    ''' <summary>
    ''' Calculeaza cand si unde s-a facut o alimentare .
    ''' </summary>
    ''' <param name="Records">Vectorul de recorduri</param>
    ''' <param name="Terminal">Terminalul</param>
    ''' <returns>Vectorul de alimentari daca au existat, Nothing in caz contrar</returns>
    ''' <remarks>Se elimina alimentarile la stationare, undeva pe la 30 min</remarks>
    Friend Function GetRefuel(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FuelData()
        ' Stays Nothing when NormFuelLevelFlag is off or an exception is caught; with the flag on
        ' but no jump above PragIgnoraDif, RefuelVector is still Nothing and that is returned.
        GetRefuel = Nothing

        If NormFuelLevelFlag Then
            Dim RefuelVector() As FuelData = Nothing

            Dim RefuelCount As UShort

            Dim FuelId As UShort = Terminal.FuelLevel
            ' Records(0) is read before the Try, so an empty array throws to the caller instead of
            ' reaching SendError.
            Dim OldFuel As Integer = Records(0).GetIOValue(FuelId)
            Try
                For i As UInteger = 1 To Records.GetUpperBound(0)
                    Dim CurFuel As Integer = Records(i).GetIOValue(FuelId)

                    ' A jump in either direction counts, so a drop larger than PragIgnoraDif also
                    ' makes an entry, with a negative Value. With PragIgnoraDif 5, a change from
                    ' 40 to 52 (12) counts and one from 40 to 44 does not.
                    If Math.Abs(CurFuel - OldFuel) > Terminal.PragIgnoraDif Then
                        Dim Ref As Single = CurFuel - OldFuel
                        Dim RefTank As Single = CurFuel

                        If RefuelCount = 0 Then
                            ReDim Preserve RefuelVector(RefuelCount)
                            RefuelVector(RefuelCount).Data = Records(i).DateTime
                            ' The date comes from the record after the jump, the position from the
                            ' record before it.
                            RefuelVector(RefuelCount).Position = New PointLatLng(Records(i - 1).Lat, Records(i - 1).Lon)
                        Else
                            ' A jump within 0.003 degrees in both latitude and longitude of the
                            ' previous entry and less than 30 min 10 s after its date is merged
                            ' into it: the decrement makes the next steps add to the previous
                            ' entry, and the increment below restores the count. The window is
                            ' measured from the merged entry's first date, which is never updated.
                            If Math.Abs(Records(i).Lat - RefuelVector(RefuelCount - 1).Position.Lat) < 0.003 And _
                            Math.Abs(Records(i).Lon - RefuelVector(RefuelCount - 1).Position.Lng) < 0.003 And _
                            Records(i).DateTime - RefuelVector(RefuelCount - 1).Data < New TimeSpan(0, 30, 10) Then
                                RefuelCount -= 1
                            Else
                                ReDim Preserve RefuelVector(RefuelCount)
                                RefuelVector(RefuelCount).Data = Records(i).DateTime
                                RefuelVector(RefuelCount).Position = New PointLatLng(Records(i - 1).Lat, Records(i - 1).Lon)
                            End If
                        End If

                        ' When the element has a plain function, the jump is recomputed on the
                        ' converted levels of both records; an "IO" function keeps the raw
                        ' difference set above.
                        Dim Function_Renamed As String = GetIOElemFunction(FuelId, Terminal.Id)

                        If Not String.IsNullOrEmpty(Function_Renamed) Then
                            If Function_Renamed.Contains("IO") Then
                                Ref = CurFuel - OldFuel
                                RefTank = CurFuel
                            Else
                                Dim Initial As Single = ApplyFunction(CDbl(OldFuel), Function_Renamed).Result
                                Dim Final As Single = ApplyFunction(CDbl(CurFuel), Function_Renamed).Result

                                Ref = Final - Initial
                                RefTank = Final
                            End If
                        End If

                        ' IndCorRefuel is a percent correction, e.g. Ref 20 with IndCorRefuel 5
                        ' adds 21; += lets merged jumps add up, while ValTank keeps only the
                        ' latest level.
                        RefuelVector(RefuelCount).Value += Ref * ((100 + Terminal.IndCorRefuel) / 100)
                        RefuelVector(RefuelCount).ValTank = RefTank
                        RefuelCount += 1

                    End If

                    ' The level is compared between consecutive records only, so a rise spread
                    ' over many steps each within PragIgnoraDif is never detected.
                    OldFuel = CurFuel
                Next

                Return RefuelVector

            Catch ex As Exception

                SendError("GetRefuel", ex)

            End Try

        End If

    End Function

    ''' <summary>
    ''' Populeaza vectorul TimpFunctionare in functie de datele primite .
    ''' </summary>
    ''' <param name="Terminal">Terminalul</param>
    ''' <returns>Vectorul populat</returns>
    ''' <remarks>Nu tine cont de stationari</remarks>
    Private Function GetFMSWorkTime(ByVal Terminal As TerminalInfoCL) As TimpFunctionare()
        ' Gives one entry per calendar day whose length comes from the TotalHours element, not
        ' from engine-run states.
        Dim Work() As TimpFunctionare = Nothing

        Try
            Dim TFTemp() As TimpFunctionare = Nothing

            ' Assumes ReportsRecords has at least one record; an empty array makes Upper fail and
            ' the error goes to SendError.
            Dim Upper As UInteger = CUInt(ReportsRecords.Length - 1)

            Dim CurDate As Date = ReportsRecords(0).DateTime.Date
            Dim CurLocatie As New PointLatLng(ReportsRecords(0).Lat, ReportsRecords(0).Lon)
            Dim CurRecord As UInteger = 0
            ' Count is a Byte, so a range of more than 256 days overflows at the increment below,
            ' goes to SendError and returns Nothing.
            Dim Count As Byte = 0

            For i As UInteger = 1 To Upper
                If ReportsRecords(i).DateTime.Date > CurDate Then

                    ReDim Preserve TFTemp(Count)


                    TFTemp(Count).Data = CurDate
                    ' The day's span runs from CurRecord to the last record of that day; because
                    ' CurRecord is then set to i - 1, each later day starts at the previous day's
                    ' last record, so hours logged across midnight count for the new day.
                    TFTemp(Count).z = RoundTSSec(GetFMSTotalHours(ReportsRecords(CurRecord), ReportsRecords(i - 1), Terminal))

                    ' The entry's location is that of the day's first record.
                    TFTemp(Count).LocatiePos = CurLocatie

                    CurDate = ReportsRecords(i).DateTime.Date
                    CurLocatie = New PointLatLng(ReportsRecords(i).Lat, ReportsRecords(i).Lon)

                    Count += CByte(1)
                    CurRecord = i - 1
                End If
            Next

            ' The last day, still open when the loop ends, is closed at record Upper.
            ReDim Preserve TFTemp(Count)


            TFTemp(Count).Data = CurDate
            TFTemp(Count).z = RoundTSSec(GetFMSTotalHours(ReportsRecords(CurRecord), ReportsRecords(Upper), Terminal))
            TFTemp(Count).LocatiePos = CurLocatie

            Work = TFTemp

        Catch ex As Exception

            SendError("GetFMSWorkTime", ex)

        End Try

        Return Work
    End Function

    ''' <summary>
    ''' Calculeaza timpul de lucru si stationarile .
    ''' </summary>
    ''' <param name="Terminal">Terminalul</param>
    ''' <returns>Functia intoarce un Array de tipul TimpFunctionare</returns>
    ''' <remarks>Nu are nevoie de IO, TF contine doar perioadele de pornire motor, timpul din 00:00:00, tinand cont ca nu exista miscare </remarks>
    Private Function GetWorkTime(ByVal Terminal As TerminalInfoCL) As TimpFunctionare()
        ' Sums, per calendar day, the time between consecutive records while the engine runs,
        ' letting short stops count as running; OldSOFF holds the running state carried from
        ' earlier records.
        Dim Work() As TimpFunctionare = Nothing
        Dim TFTemp() As TimpFunctionare = Nothing

        Try
            Dim Upper As UInteger = CUInt(ReportsRecords.Length - 1)
            ' The allowed gap is MinStand minutes plus 10 seconds, e.g. MinStand 5 gives 5 min 10
            ' s.
            Dim MinDeltaTSP As New TimeSpan(0, CInt(Terminal.MinStand), 10)

            Dim OldSOFF As Boolean = EngineRun(Terminal, ReportsRecords(0))
            Dim SOFF As Boolean = OldSOFF

            Dim CurDate As Date = ReportsRecords(0).DateTime.Date
            Dim Timp As New TimeSpan(0)
            ' CurRecord is a Byte, so more than 256 days overflows, goes to SendError and returns
            ' Nothing.
            Dim CurRecord As Byte = 0
            Dim CurLocatie As New PointLatLng(ReportsRecords(0).Lat, ReportsRecords(0).Lon)

            For i As UInteger = 1 To Upper

                Dim DeltaT As TimeSpan = ReportsRecords(i).DateTime - ReportsRecords(i - 1).DateTime
                ' A gap longer than MinDeltaTSP breaks the running state, so the gap itself is
                ' never added as running time.
                If DeltaT > MinDeltaTSP Then
                    OldSOFF = False
                End If

                SOFF = EngineRun(Terminal, ReportsRecords(i))

                ' At a day change with the engine running, the part up to midnight goes to the
                ' closing day and the part after it starts the new day: records at 23:58 and 00:03
                ' give 2 min and 3 min. OldSOFF is not updated from SOFF in this branch.
                If ReportsRecords(i).DateTime.Date > CurDate Then
                    Dim NewTimp As New TimeSpan(0)

                    If OldSOFF Then
                        Timp += ReportsRecords(i - 1).DateTime.Date.AddDays(1) - ReportsRecords(i - 1).DateTime
                        NewTimp = ReportsRecords(i).DateTime - ReportsRecords(i).DateTime.Date
                    End If

                    ReDim Preserve TFTemp(CurRecord)


                    TFTemp(CurRecord).Data = CurDate
                    TFTemp(CurRecord).z = RoundTSSec(Timp)
                    TFTemp(CurRecord).LocatiePos = CurLocatie

                    CurRecord += CByte(1)
                    Timp = NewTimp

                    CurDate = ReportsRecords(i).DateTime.Date
                    CurLocatie = New PointLatLng(ReportsRecords(i).Lat, ReportsRecords(i).Lon)
                ElseIf OldSOFF And SOFF Then
                    Timp += ReportsRecords(i).DateTime - ReportsRecords(i - 1).DateTime
                ElseIf OldSOFF And Not SOFF Then

                    ' Engine reported off: look ahead from record i to see whether a later record
                    ' within MinDeltaTSP shows it running again; if none does, or the data ends
                    ' first, the stop is real and OldSOFF is cleared.
                    Dim j As UInteger = i
                    Dim StopsOverPragThreshold As Boolean = True
                    Do
                        If j = Upper Then
                            Exit Do
                        End If
                        j += CUInt(1)

                        If EngineRun(Terminal, ReportsRecords(j)) Then
                            StopsOverPragThreshold = False
                            Exit Do
                        End If
                    Loop While ReportsRecords(j).DateTime - ReportsRecords(i).DateTime <= MinDeltaTSP

                    If StopsOverPragThreshold Then
                        OldSOFF = False
                    End If

                    ' The interval ending at the off record is added either way, so a short stop
                    ' keeps running time through it.
                    Timp += DeltaT
                ElseIf Not OldSOFF And SOFF Then
                    ' On a start the interval before it is counted only when it is shorter than
                    ' MinDeltaTSP.
                    If DeltaT < MinDeltaTSP Then
                        Timp += DeltaT
                    End If
                    OldSOFF = True
                End If
            Next

            ReDim Preserve TFTemp(CurRecord)

            TFTemp(CurRecord).Data = CurDate
            TFTemp(CurRecord).z = RoundTSSec(Timp)
            TFTemp(CurRecord).LocatiePos = CurLocatie

            Work = TFTemp

        Catch ex As Exception

            SendError("GetWorkTime", ex)

        End Try
        Return Work
    End Function
    ''' <summary>
    ''' Builds one entry per running session, with its start time in Data, its start location and
    ''' its rounded length in z, splitting sessions at midnight; with Grupat the sessions are summed
    ''' per calendar day. A session opens on a running record after a non-running state and closes
    ''' on a stop that lasts past MinDeltaTSP or on a gap longer than MinDeltaTSP.
    ''' </summary>
    Private Function GetWorkTimeDetail(ByVal Terminal As TerminalInfoCL, Optional ByVal Grupat As Boolean = True) As TimpFunctionare()
        Dim Work() As TimpFunctionare = Nothing

        Dim TFTemp() As TimpFunctionare = Nothing

        Try
            Dim Upper As UInteger = CUInt(ReportsRecords.Length - 1)
            ' Here the allowed gap is MinStand minutes plus 5 seconds.
            Dim MinDeltaTSP As New TimeSpan(0, CInt(Terminal.MinStand), 5)

            ' Starting as not running means record 0 never opens a session; the first running
            ' record from index 1 does.
            Dim OldSOFF As Boolean = False

            Dim SOFF As Boolean = OldSOFF

            Dim CurDate As DateTime = ReportsRecords(0).DateTime
            Dim DeltaT As TimeSpan
            Dim DurataMiscare As New TimeSpan(0)
            Dim CurRecord As UInteger = 0
            Dim CurLocation As New PointLatLng(ReportsRecords(0).Lat, ReportsRecords(0).Lon)

            For i As UInteger = 1 To Upper
                DeltaT = ReportsRecords(i).DateTime - ReportsRecords(i - 1).DateTime
                SOFF = EngineRun(Terminal, ReportsRecords(i))

                If RepTFInclSpeed Then

                    ' Boolean And with the numeric Speed is bitwise, so SOFF stays True only when
                    ' the engine runs and Speed is not zero.
                    SOFF = SOFF And ReportsRecords(i).Speed

                End If

                ' Day change: with a session open and the gap within MinDeltaTSP, the time up to
                ' midnight closes the old day's entry and the time after midnight starts the new
                ' one; with a longer gap the session is closed with nothing carried over. Only
                ' Data moves to record i when no session is open.
                If ReportsRecords(i).DateTime.Date > CurDate.Date Then
                    Dim FragMiscare As New TimeSpan(0)
                    If OldSOFF Then
                        If DeltaT <= MinDeltaTSP Then
                            DurataMiscare += ReportsRecords(i - 1).DateTime.Date.AddDays(1) - ReportsRecords(i - 1).DateTime
                            FragMiscare = ReportsRecords(i).DateTime - ReportsRecords(i).DateTime.Date

                            ' Entries that round to zero are skipped, except when no entry exists
                            ' yet.
                            If Not (RoundTSSec(DurataMiscare) = New TimeSpan(0)) Or TFTemp Is Nothing Then
                                ReDim Preserve TFTemp(CurRecord)

                                TFTemp(CurRecord).Data = CurDate
                                TFTemp(CurRecord).z = RoundTSSec(DurataMiscare)
                                TFTemp(CurRecord).LocatiePos = CurLocation

                                CurRecord += 1UI
                            End If
                            DurataMiscare = FragMiscare
                        Else
                            If Not (RoundTSSec(DurataMiscare) = New TimeSpan(0)) Then
                                ReDim Preserve TFTemp(CurRecord)

                                TFTemp(CurRecord).Data = CurDate
                                TFTemp(CurRecord).z = RoundTSSec(DurataMiscare)
                                TFTemp(CurRecord).LocatiePos = CurLocation

                                CurRecord += 1UI
                            End If
                            DurataMiscare = New TimeSpan(0)
                        End If
                        CurLocation = New PointLatLng(ReportsRecords(i).Lat, ReportsRecords(i).Lon)
                    End If

                    CurDate = ReportsRecords(i).DateTime

                ElseIf OldSOFF And SOFF Then
                    ' Running on both sides of a gap longer than MinDeltaTSP closes the session
                    ' without the gap and leaves the state not running until the next start.
                    If DeltaT > MinDeltaTSP Then
                        OldSOFF = False
                        If Not (RoundTSSec(DurataMiscare) = New TimeSpan(0)) Then
                            ReDim Preserve TFTemp(CurRecord)

                            TFTemp(CurRecord).Data = CurDate
                            TFTemp(CurRecord).z = RoundTSSec(DurataMiscare)
                            TFTemp(CurRecord).LocatiePos = CurLocation

                            CurRecord += 1UI
                        End If

                        DurataMiscare = New TimeSpan(0)
                        CurDate = ReportsRecords(i).DateTime
                        CurLocation = New PointLatLng(ReportsRecords(i).Lat, ReportsRecords(i).Lon)
                    Else
                        DurataMiscare += DeltaT
                    End If
                ElseIf OldSOFF And Not SOFF Then
                    ' A stop after a long gap closes the session without adding that gap.
                    If DeltaT > MinDeltaTSP Then
                        If Not (RoundTSSec(DurataMiscare) = New TimeSpan(0)) Then
                            ReDim Preserve TFTemp(CurRecord)

                            TFTemp(CurRecord).Data = CurDate
                            TFTemp(CurRecord).z = RoundTSSec(DurataMiscare)
                            TFTemp(CurRecord).LocatiePos = CurLocation

                            CurRecord += 1UI
                            DurataMiscare = New TimeSpan(0)
                        End If
                        OldSOFF = False
                    Else
                        ' The look-ahead starts at record i itself, which is off, and stops before
                        ' Upper or once past MinDeltaTSP from record i, so the last record is
                        ' never tested; finding a running record keeps the session open without
                        ' adding this interval.
                        Dim j As UInteger = i
                        Dim StopsOverPragThreshold As Boolean = True
                        Do
                            If EngineRun(Terminal, ReportsRecords(j)) Then
                                StopsOverPragThreshold = False
                                Exit Do
                            End If
                            j += 1UI
                        Loop While j < Upper AndAlso (ReportsRecords(j).DateTime - ReportsRecords(i).DateTime) <= MinDeltaTSP
                        ' No restart found: the interval up to this off record is added and the
                        ' session is closed at record i.
                        If StopsOverPragThreshold Then
                            OldSOFF = False
                            DurataMiscare += DeltaT
                            If Not (RoundTSSec(DurataMiscare) = New TimeSpan(0)) Then
                                ReDim Preserve TFTemp(CurRecord)

                                TFTemp(CurRecord).Data = CurDate
                                TFTemp(CurRecord).z = RoundTSSec(DurataMiscare)
                                TFTemp(CurRecord).LocatiePos = CurLocation

                                CurRecord += 1UI
                            End If

                            DurataMiscare = New TimeSpan(0)
                            CurDate = ReportsRecords(i).DateTime
                            CurLocation = New PointLatLng(ReportsRecords(i).Lat, ReportsRecords(i).Lon)
                        End If
                    End If
                ElseIf Not OldSOFF And SOFF Then
                    ' A new session starts at zero length, so the interval leading to its first
                    ' running record is not counted.
                    DurataMiscare = New TimeSpan(0)
                    OldSOFF = True
                    CurDate = ReportsRecords(i).DateTime

                    CurLocation = New PointLatLng(ReportsRecords(i).Lat, ReportsRecords(i).Lon)
                ElseIf Not OldSOFF And Not SOFF Then
                    OldSOFF = False
                End If
            Next

            ' A session still open when the data ends is written if its rounded length is not
            ' zero.
            If Not (RoundTSSec(DurataMiscare) = New TimeSpan(0)) Then
                ReDim Preserve TFTemp(CurRecord)

                TFTemp(CurRecord).Data = CurDate
                TFTemp(CurRecord).z = RoundTSSec(DurataMiscare)
                TFTemp(CurRecord).z = DurataMiscare
                TFTemp(CurRecord).LocatiePos = CurLocation
            End If

            ' Sums entries by calendar date, keeping the first entry's location, e.g. sessions of
            ' 1 h at 08:00 and 2 h at 14:00 on one day become one entry dated that midnight with 3
            ' h. This relies on the entries being in time order.
            If Grupat Then
                Dim NewTFTemp() As TimpFunctionare = Nothing
                Dim Countt As Integer = 0
                Dim SumTS As New TimeSpan(0)
                Dim LastDate As Date
                Dim LastPoz As PointLatLng
                ' With no sessions, nothing is grouped and the Nothing in TFTemp is returned
                ' through Work.
                If Not TFTemp Is Nothing Then
                    LastDate = TFTemp(0).Data.Date
                    LastPoz = TFTemp(0).LocatiePos

                    For Each TFItem As TimpFunctionare In TFTemp
                        If TFItem.Data.Date > LastDate Then
                            ReDim Preserve NewTFTemp(Countt)

                            NewTFTemp(Countt).Data = LastDate
                            NewTFTemp(Countt).z = SumTS
                            NewTFTemp(Countt).LocatiePos = LastPoz

                            SumTS = TFItem.z
                            LastPoz = TFItem.LocatiePos
                            LastDate = TFItem.Data.Date
                            Countt += 1
                        Else
                            SumTS += TFItem.z
                        End If
                    Next
                    ' The last date's sum is still pending after the loop and is written here.
                    ReDim Preserve NewTFTemp(Countt)

                    NewTFTemp(Countt).Data = LastDate
                    NewTFTemp(Countt).z = SumTS
                    NewTFTemp(Countt).LocatiePos = LastPoz
                    Return NewTFTemp

                End If
            End If
            Work = TFTemp

        Catch ex As Exception

            SendError("GetWorkTimeDetail", ex)

        End Try

        Return Work
    End Function

    ''' <summary>
    ''' Engine sessions as GetWorkTimeDetail(Terminal, False) gives them, judged by the IO element
    ''' chosen in cmbRPDICat. IoElemId 0 keeps the terminal's own engine-run element.
    ''' </summary>
    Friend Function GetWorkTimeDetailV2023(ByVal Terminal As TerminalInfoCL, ByVal IoElemId As UInt16) As TimpFunctionare()
        If IoElemId <> 0 Then Terminal.EngineRun = IoElemId
        Return GetWorkTimeDetail(Terminal, False)
    End Function

    ' The sources come from the IO elements set in frmGPSAdv. A fuel level element with a
    ' function (a calibration of the raw reading) is taken as analog (ANFL), one without as a
    ' digital LLS sensor (DFL). A consumption element on a terminal without odometer or engine
    ' hours from the bus is taken as a flow meter (FuelCounter).
    Private Function IsUsingFMS(ByVal Terminal As TerminalInfoCL) As Boolean
        ' An id of 0 means the element is not set, so either an odometer or an engine-hours
        ' element alone is enough.
        Return Terminal.Odometru <> 0 OrElse Terminal.TotalHours <> 0
    End Function

    Private Function IsUsingFuelCounter(ByVal Terminal As TerminalInfoCL) As Boolean
        Return Terminal.TotalFuel <> 0 AndAlso Not IsUsingFMS(Terminal)
    End Function

    Private Function IsUsingLLS(ByVal Terminal As TerminalInfoCL) As Boolean
        Return GetFuelLevelType(Terminal) = TipNivelCombustibil.DFL
    End Function

    Private Function IsUsingANFL(ByVal Terminal As TerminalInfoCL) As Boolean
        Return GetFuelLevelType(Terminal) = TipNivelCombustibil.ANFL
    End Function

    Private Function GetOdometerType(ByVal Terminal As TerminalInfoCL) As TipOdometru
        Return If(Terminal.Odometru = 0, TipOdometru.Nimic, TipOdometru.FMS)
    End Function

    Private Function GetFuelLevelType(ByVal Terminal As TerminalInfoCL) As TipNivelCombustibil
        ' No fuel level element gives Nimic before any function lookup.
        If Terminal.FuelLevel = 0 Then Return TipNivelCombustibil.Nimic
        Return If(String.IsNullOrEmpty(GetIOElemFunction(Terminal.FuelLevel, Terminal.Id)), TipNivelCombustibil.DFL, TipNivelCombustibil.ANFL)
    End Function

    ' A norm set for the terminal comes first, then the consumption counter, then the tank level
    ' (TipConsum.ANFL and DFL have the values of TipNivelCombustibil.ANFL and DFL).
    Friend Function GetConsumptionType(ByVal Terminal As TerminalInfoCL) As TipConsum
        ' A norm wins even when a counter is configured; a TotalFuel element counts as FMS when an
        ' odometer or engine-hours element is also set, and as FuelCounter otherwise.
        If Terminal.TipNorma <> 0 Then Return TipConsum.Normat
        If Terminal.TotalFuel <> 0 Then Return If(IsUsingFuelCounter(Terminal), TipConsum.FuelCounter, TipConsum.FMS)
        Return CType(GetFuelLevelType(Terminal), TipConsum)
    End Function

    Private Function GetFunctionHourType(ByVal Terminal As TerminalInfoCL) As TipTimpFunctionare
        Return If(Terminal.TotalHours = 0, TipTimpFunctionare.Nimic, TipTimpFunctionare.FMS)
    End Function

    ' The reading of an IO element after the element's function, as GetFMSOdometru applies it.
    Private Function GetIOFuncValue(ByVal Record As AVLRecord, ByVal IOId As UShort, ByVal Terminal As TerminalInfoCL) As Double
        ' Unlike GetFMSOdometru, the record is always passed to ApplyFunction and the result is
        ' not scaled by 1000; with no function the raw reading is returned.
        Dim Function_Renamed As String = GetIOElemFunction(IOId, Terminal.Id)
        If String.IsNullOrEmpty(Function_Renamed) Then Return Record.GetIOValue(IOId)
        Return ApplyFunction(CDbl(Record.GetIOValue(IOId)), Function_Renamed, Record).Result
    End Function

    ' Litres between two readings of the bus counter, corrected by IndCorTotalFuel percent. As in
    ' GetFMSDistance, a zero reading at either end gives 0.
    Private Function GetFMSTotalFuelUsed(ByVal Start As AVLRecord, ByVal Sfarsit As AVLRecord, ByVal Terminal As TerminalInfoCL) As Single
        Dim StartVal As Double = GetIOFuncValue(Start, Terminal.TotalFuel, Terminal)
        Dim StopVal As Double = GetIOFuncValue(Sfarsit, Terminal.TotalFuel, Terminal)
        ' E.g. 1520.5 and 1580.5 with IndCorTotalFuel 2 give 60 * 102 / 100 = 61.2; a stop value
        ' below the start one gives 0.
        If StartVal = 0 OrElse StopVal = 0 Then Return 0
        Return Math.Max(0, StopVal - StartVal) * (100 + Terminal.IndCorTotalFuel) / 100
    End Function

    ' Litres from the flow meter between two indexes of ReportsRecords: the rises of its counter
    ' are added up, so a counter that restarts from zero loses nothing.
    Friend Function GetFCTotalFuelUsed(ByVal StartIndex As Integer, ByVal EndIndex As Integer, ByVal Terminal As TerminalInfoCL) As Single
        Dim Total As Double
        For i As Integer = StartIndex + 1 To EndIndex
            ' Each step is clamped at 0, so readings 100, 150, 0, 30 give 50 + 0 + 30 = 80; an
            ' EndIndex not above StartIndex gives 0.
            Total += Math.Max(0, GetIOFuncValue(ReportsRecords(i), Terminal.TotalFuel, Terminal) - GetIOFuncValue(ReportsRecords(i - 1), Terminal.TotalFuel, Terminal))
        Next
        Return Total * (100 + Terminal.IndCorTotalFuel) / 100
    End Function

    ' Engine hours between two readings of the TotalHours element (in hours after its function).
    Private Function GetFMSTotalHours(ByVal Start As AVLRecord, ByVal Sfarsit As AVLRecord, ByVal Terminal As TerminalInfoCL) As TimeSpan
        Dim StartVal As Double = GetIOFuncValue(Start, Terminal.TotalHours, Terminal)
        Dim StopVal As Double = GetIOFuncValue(Sfarsit, Terminal.TotalHours, Terminal)
        ' A zero at either end gives a zero span; otherwise, e.g. 1200.5 and 1203.75 give 3.25 h,
        ' that is 3:15:00, and a falling reading gives zero.
        If StartVal = 0 OrElse StopVal = 0 Then Return New TimeSpan(0)
        Return TimeSpan.FromHours(Math.Max(0, StopVal - StartVal))
    End Function

End Class
