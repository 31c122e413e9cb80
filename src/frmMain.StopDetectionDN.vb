' Turns a time-ordered array of AVL records for one terminal into a list of FPPoint entries that
' alternate between movement segments, each carrying a corrected distance, and stand segments,
' each carrying a duration. The list is split at every midnight between the report's From and To
' pickers. Both functions walk the records once with two working entries: NewFP holds the open
' stand and MovFP holds the open movement. NewFP.StandTime also serves as the state flag, where
' zero means moving and any positive value means standing. Each closed segment is appended to
' SendedTab, and StandTime holds its next free index. DataToFP3DN repeats DataToFP2DN but bounds
' its look-aheads by TimeLimitAlgorithm minutes and can close a movement after a long zero-speed
' run.
Imports GMap.NET

Partial Public Class frmMain
    Inherits Form

#Region "Functions"

    ''' <summary>
    ''' Returns the segment list, or Nothing if any exception is raised, because the return value is
    ''' only assigned after all loops finish and errors go to SendError. For example, an empty
    ''' Records array fails at Records(0) and yields Nothing.
    ''' </summary>
    Private Function DataToFP2DN(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FPPoint()
        Dim SendedTab As FPPoint() = Nothing
        Try
            ' MinStand is the terminal's MinStand minutes plus 5 seconds. A gap longer than this
            ' between consecutive records, or the engine being off, ends a movement. StandTime is
            ' not a duration but the count of entries written so far.
            Dim MinDistance As UInt32, MinStand As New TimeSpan(0, Terminal.MinStand, 5), StandTime As UInt32 = 0
            Dim MinDat As DateTime, IOID As UInt16, LPD As DateTime
            Dim NewFP As New FPPoint, MovFP As New FPPoint, NewD As New TimeSpan(24, 0, 0)
            MinDistance = Terminal.MinDistance
            Dim lng2 As String = String.Empty, checked_utc_to As UInt32 = 0
            Dim LastPointIdx As Integer = Records.Length - 1
            ' The IO element summed as distance depends on the terminal type; any other type
            ' leaves IOID at 0.
            If Terminal.Tip = TerminalsType.FM Then
                IOID = 199
            ElseIf Terminal.Tip = TerminalsType.RT Then
                IOID = 77
            End If
            ' The report starts in the standing state, with the stand dated at the filter start
            ' rather than at the first record.
            NewFP.AVL = Records(0)
            NewFP.AVL.DateTime = dtpRDateFrom.Value
            NewFP.StandTime = New TimeSpan(1) '1 tick, not important value, just to filter
            MinDat = dtpRDateFrom.Value.Date
            ' The day can open with movement only when the first record lies within 1 minute 5
            ' seconds of the filter start. The look-ahead sums the distance IO of the following
            ' records while the engine runs, no gap exceeds MinStand and the date stays on the
            ' first day. Reaching MinDistance switches to the moving state, with the movement
            ' dated at the filter start. Example: with MinDistance 500, values 200, 200 and 150
            ' reach 550 at the third record.
            If Records(0).DateTime - dtpRDateFrom.Value < New TimeSpan(0, 1, 5) Then
                Dim TMP As UInt32 = 0, IsGoodLength As Boolean = False, i As UInt32 = 0
                'CONDITION 0 - First point - datum should be set to filter datum
                Do Until i = LastPointIdx
                    i += 1
                    If EngineRun(Terminal, Records(i)) AndAlso Records(i).DateTime - Records(i - 1).DateTime <= MinStand AndAlso MinDat >= Records(i).DateTime.Date Then
                        TMP += Records(i).GetIOValue(IOID)
                        If TMP >= MinDistance Then
                            IsGoodLength = True
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Loop
                If IsGoodLength Then
                    MovFP.AVL = Records(0)
                    MovFP.AVL.DateTime = dtpRDateFrom.Value
                    MovFP.Distance = Records(0).GetIOValue(IOID)
                    MovFP.StandTime = New TimeSpan(0)
                    NewFP.StandTime = New TimeSpan(0)
                End If
            End If
            MinDat = dtpRDateFrom.Value.Date
            Dim NS As Boolean = False
            Dim EngineNow As Boolean = False

            ' Each record from index 1 is compared with its predecessor, so Records(CP - 1) is
            ' always valid inside the loop.
            For CP = 1 To LastPointIdx
                'CONDITION 5 - Chack if Last rout point is near geozone at the end of route if is add text to the point
                EngineNow = EngineRun(Terminal, Records(CP))
                ' A candidate POI stop starts at a record whose speed is at most InPDIMinSpeed and
                ' whose next InPDIMinPoz records, clipped to the end, are just as slow. Records
                ' already covered by an accepted run, up to checked_utc_to, are skipped.
                If CP > checked_utc_to AndAlso (Records(CP).Speed <= InPDIMinSpeed) Then
                    Dim speedOK As Boolean = True
                    For iiS As UInt32 = CP To Math.Min(LastPointIdx, CP + InPDIMinPoz - 1)
                        If Records(iiS).Speed > InPDIMinSpeed Then
                            speedOK = False
                            Exit For
                        End If
                    Next
                    If speedOK Then
                        Dim j As UInt32 = CP
                        lng2 = GetPOIFromLngLon(New PointLatLng(CDbl(Records(CP).Lat), CDbl(Records(CP).Lon)))
                        If Not String.IsNullOrEmpty(lng2) Then
                            ' j advances while each record resolves to the same non-empty POI name
                            ' as lng2. If the run reaches the final record, j is set one past it
                            ' so the length test below counts that record.
                            Do
                                Dim tmpLng As String = GetPOIFromLngLon(New PointLatLng(CDbl(Records(j).Lat), CDbl(Records(j).Lon)))
                                If String.IsNullOrEmpty(tmpLng) OrElse tmpLng <> lng2 Then Exit Do
                                If j = LastPointIdx Then
                                    j = CUInt(LastPointIdx + 1)
                                    Exit Do
                                End If
                                j += 1UI
                            Loop
                            ' The run is accepted only if it spans at least InPDIMinPoz records,
                            ' and checked_utc_to then holds its last index. Example: CP 10,
                            ' InPDIMinPoz 3, records 10 to 14 in the same POI and record 15
                            ' outside it gives j 15, so checked_utc_to becomes 14. A shorter run
                            ' clears lng2.
                            If j >= CP + InPDIMinPoz Then
                                checked_utc_to = j - 1
                            Else
                                lng2 = String.Empty
                            End If
                        End If
                    End If
                End If

                'CONDITION 1 - Chack if a point is in the next day
                If MinDat < Records(CP).DateTime.Date Then
                    ' While standing, the stand is extended to the next midnight and written. The
                    ' movement distance is then cleared so nothing from the old day carries over.
                    If NewFP.StandTime > New TimeSpan(0) Then
                        ReDim Preserve SendedTab(StandTime)
                        NewFP.StandTime = NewFP.AVL.DateTime.Date.AddDays(1) - ResetSec(NewFP.AVL.DateTime)
                        SendedTab(StandTime) = NewFP
                        NewFP.StandTime = New TimeSpan(0)
                        StandTime += 1UI
                        MovFP.Distance = 0
                    Else
                        ReDim Preserve SendedTab(StandTime)
                        ' While moving, the movement is written with its distance scaled by (100 +
                        ' IndCorOdo) percent; for example, 1000 with IndCorOdo 5 becomes 1050. A
                        ' stand from the old day's last record to midnight then fills the rest of
                        ' that day.
                        MovFP.Distance = CUInt(Math.Round(MovFP.Distance * ((100 + Terminal.IndCorOdo) / 100)))
                        SendedTab(StandTime) = MovFP
                        'Filled with last standing minutes 
                        MovFP.Distance = 0
                        StandTime += 1UI
                        ReDim Preserve SendedTab(StandTime)
                        NewFP.AVL = Records(CP - 1)
                        NewFP.AVL.DateTime = ResetSec(NewFP.AVL.DateTime)
                        NewFP.StandTime = NewFP.AVL.DateTime.Date.AddDays(1) - NewFP.AVL.DateTime
                        SendedTab(StandTime) = NewFP
                        StandTime += 1UI
                    End If
                    ' Whole days with no records are filled with 24-hour stands placed at the last
                    ' known position. Example: MinDat on Monday and the record on Thursday gives
                    ' DaysMore of 3 days. The loop writes Tuesday and Wednesday and stops at 24
                    ' hours, leaving Thursday to the code below.
                    Dim DaysMore As TimeSpan = Records(CP).DateTime.Date - MinDat, DayN As Byte = 0
                    If DaysMore > NewD Then
                        Do Until DaysMore <= NewD
                            DaysMore -= NewD
                            DayN += 1
                            LPD = MinDat.AddDays(DayN)
                            ReDim Preserve SendedTab(StandTime)
                            NewFP.AVL = Records(CP - 1)
                            NewFP.AVL.DateTime = LPD
                            NewFP.StandTime = NewD
                            NewFP.Distance = 0
                            SendedTab(StandTime) = NewFP
                            NewFP.StandTime = New TimeSpan(0)
                            StandTime += 1UI
                            MovFP.Distance = 0
                        Loop
                    End If
                    MinDat = Records(CP).DateTime.Date
                    Dim IsMove As Boolean = False
                    ' The new day opens as movement only if the engine is running and the
                    ' following records, while the engine keeps running, add up to MinDistance.
                    ' Unlike the first-day check, gaps and dates are not tested here.
                    If EngineNow Then
                        Dim TMP As UInt32 = CP, i As UInt32 = 0
                        Do Until TMP = LastPointIdx
                            TMP += 1
                            If EngineRun(Terminal, Records(TMP)) Then
                                i += Records(TMP).GetIOValue(IOID)
                                If i >= MinDistance Then
                                    IsMove = True
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        Loop
                    End If
                    ' Movement is also refused when the time since the open stand's start, plus
                    ' its recorded StandTime, exceeds MinStand.
                    If Records(CP).DateTime - NewFP.AVL.DateTime + NewFP.StandTime > MinStand Then IsMove = False
                    ' Either way the new segment is dated at midnight of the new day.
                    If IsMove Then
                        MovFP.AVL = Records(CP)
                        MovFP.AVL.DateTime = MovFP.AVL.DateTime.Date
                        NewFP.StandTime = New TimeSpan(0)
                    Else
                        NewFP.AVL = Records(CP)
                        NewFP.AVL.DateTime = NewFP.AVL.DateTime.Date
                        NewFP.StandTime = New TimeSpan(1)
                    End If
                End If

                'CONDITION 2 - Is Vehicle in MOve and new point, and move is updated to point
                Dim UpdateMov As Boolean = EngineNow And ((Records(CP).DateTime - Records(CP - 1).DateTime) < MinStand) And (checked_utc_to = CP)
                If UpdateMov Then UpdateMov = (lng2 <> GetPOIFromLngLon(New PointLatLng(CDbl(MovFP.AVL.Lat), CDbl(MovFP.AVL.Lon))))
                ' A movement ends when the engine is off, when the gap since the previous record
                ' exceeds MinStand, or at a POI run end found above. If the state is already
                ' standing, nothing changes here.
                If Not EngineNow OrElse Records(CP).DateTime - Records(CP - 1).DateTime > MinStand OrElse UpdateMov Then
                    'CONDITION 3-1 - Check if is vehicle was stanging and if did not exist condition that is stoped for more than X minuts
                    If NewFP.StandTime = New TimeSpan(0) Then
                        ReDim Preserve SendedTab(StandTime)
                        ' The current record's distance is added before scaling, so the written
                        ' segment includes the step that led to the stop.
                        MovFP.Distance += Records(CP).GetIOValue(IOID)
                        MovFP.Distance = CUInt(Math.Round(MovFP.Distance * ((100 + Terminal.IndCorOdo) / 100)))
                        SendedTab(StandTime) = MovFP
                        MovFP.Distance = 0
                        StandTime += 1UI
                        NewFP.AVL = Records(CP)
                        ' After a long gap the stand starts at the record before the gap, where
                        ' the vehicle was last seen. NS records whether the stop came from a POI
                        ' run, so that the closing stand can later end one record earlier.
                        If Records(CP).DateTime - Records(CP - 1).DateTime > MinStand Then NewFP.AVL = Records(CP - 1)
                        NewFP.AVL.DateTime = ResetSec(NewFP.AVL.DateTime)
                        NewFP.StandTime = New TimeSpan(1)
                        NS = UpdateMov
                        UpdateMov = False
                    End If
                ElseIf NewFP.StandTime <> New TimeSpan(0) Then
                    'CONDITION 3-2 - Check if is rehistated vehicle new movement that have more than 50% of X meters
                    Dim IsGoodLength As Boolean = False, TMP As UInt32 = 0
                    Dim TMP2 As UInt32 = CP
                    Do Until TMP2 = LastPointIdx
                        TMP2 += 1
                        If EngineRun(Terminal, Records(TMP2)) AndAlso
                            Records(TMP2).DateTime - Records(TMP2 - 1).DateTime <= MinStand AndAlso MinDat >= Records(TMP2).DateTime.Date Then
                            TMP += Records(TMP2).GetIOValue(IOID)
                            If TMP >= MinDistance Then
                                IsGoodLength = True
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                    'Check to add movement point before stand
                    If IsGoodLength Then
                        ReDim Preserve SendedTab(StandTime)
                        ' IsStand is 1 after a POI-driven stop, so both the stand's end and the
                        ' new movement's start use the previous record. Subtracting it from CP is
                        ' always valid because CP is at least 1.
                        Dim IsStand As Byte = IIf(NS, 1, 0)
                        NewFP.StandTime = ResetSec(Records(CP - IsStand).DateTime) - NewFP.AVL.DateTime
                        SendedTab(StandTime) = NewFP
                        NewFP.StandTime = New TimeSpan(0)
                        StandTime += 1UI
                        MovFP.AVL = Records(CP - IsStand)
                        UpdateMov = False
                        MovFP.AVL.DateTime = ResetSec(MovFP.AVL.DateTime)
                        MovFP.Distance += Records(CP).GetIOValue(IOID)
                    End If
                Else
                    ' When moving with the engine on and no long gap, the distance simply
                    ' accumulates.
                    MovFP.Distance += Records(CP).GetIOValue(IOID)
                End If
            Next
            ' After the last record, an open movement is written and a stand is opened at the last
            ' record. Its StandTime stays zero here but is recomputed by the fill loop below.
            If NewFP.StandTime = New TimeSpan(0) Then
                ReDim Preserve SendedTab(StandTime)
                MovFP.Distance = CUInt(Math.Round(MovFP.Distance * ((100 + Terminal.IndCorOdo) / 100)))
                SendedTab(StandTime) = MovFP
                StandTime += 1UI
                NewFP.AVL = Records(LastPointIdx)
                NewFP.AVL.DateTime = ResetSec(NewFP.AVL.DateTime)
            End If
            'We need to add standing time to this day that is fullow
            Dim froDD As DateTime = dtpRDateTo.Value
            Do Until NewFP.AVL.DateTime >= froDD.AddMilliseconds(-1)
                Dim nextDat As DateTime = NewFP.AVL.DateTime.AddDays(1).Date
                NewFP.StandTime = MinDate(froDD, nextDat) - NewFP.AVL.DateTime
                ReDim Preserve SendedTab(StandTime)
                SendedTab(StandTime) = NewFP
                StandTime += 1UI
                NewFP.AVL.DateTime = nextDat
            Loop
            DataToFP2DN = SendedTab
        Catch ex As Exception
            SendError("DataToFP2DN", ex)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same state machine as DataToFP2DN with these differences. MinStand has no extra
    ''' seconds, and the first-day and stand-closing look-aheads stop at records more than
    ''' TimeLimitAlgorithm minutes past their starting record. A moving vehicle whose surrounding
    ''' zero-speed records stretch back beyond that limit is forced to stop on the next record. The
    ''' stand closed at a date change is measured from its own timestamp without ResetSec. Any
    ''' exception is passed to SendError and the function returns Nothing.
    ''' </summary>
    Private Function DataToFP3DN(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FPPoint()
        Dim SendedTab As FPPoint() = Nothing
        Try
            Dim MinDistance As UInt32, MinStand As New TimeSpan(0, Terminal.MinStand, 0), StandTime As UInt32 = 0
            Dim MinDat As DateTime, IOID As UInt16, LPD As DateTime
            Dim NewFP As New FPPoint, MovFP As New FPPoint, NewD As New TimeSpan(24, 0, 0)
            MinDistance = Terminal.MinDistance
            Dim lng2 As String = String.Empty, checked_utc_to As UInt32 = 0
            Dim LastPointIdx As Integer = Records.Length - 1
            ' TimeLimit bounds both look-aheads and the backward zero-speed scan further down.
            Dim TimeLimit As TimeSpan = New TimeSpan(0, TimeLimitAlgorithm, 0)
            If Terminal.Tip = TerminalsType.FM Then
                IOID = 199
            ElseIf Terminal.Tip = TerminalsType.RT Then
                IOID = 77
            End If
            NewFP.AVL = Records(0)
            NewFP.AVL.DateTime = dtpRDateFrom.Value
            NewFP.StandTime = New TimeSpan(1) '1 tick, not important value, just to filter
            MinDat = dtpRDateFrom.Value.Date
            ' The first-day window here is 1 minute 10 seconds, and the look-ahead also ends at
            ' any record more than TimeLimit after Records(0).
            If Records(0).DateTime - dtpRDateFrom.Value < New TimeSpan(0, 1, 10) Then
                Dim TMP As UInt32 = 0, IsGoodLength As Boolean = False, i As UInt32 = 0
                'CONDITION 0 - First point - datum should be set to filter datum
                Do Until i = LastPointIdx
                    i += 1
                    If EngineRun(Terminal, Records(i)) AndAlso Records(i).DateTime - Records(0).DateTime <= TimeLimit AndAlso Records(i).DateTime - Records(i - 1).DateTime <= MinStand AndAlso MinDat >= Records(i).DateTime.Date Then
                        TMP += Records(i).GetIOValue(IOID)
                        If TMP >= MinDistance Then
                            IsGoodLength = True
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Loop
                If IsGoodLength Then
                    MovFP.AVL = Records(0)
                    MovFP.AVL.DateTime = dtpRDateFrom.Value
                    MovFP.Distance = Records(0).GetIOValue(IOID)
                    MovFP.StandTime = New TimeSpan(0)
                    NewFP.StandTime = New TimeSpan(0)
                End If
            End If
            MinDat = dtpRDateFrom.Value.Date
            Dim NS As Boolean = False
            Dim EngineNow As Boolean
            Dim IsMove As Boolean

            ' Apart from the TimeLimit bounds and Criteria2, the loop body matches DataToFP2DN
            ' step for step.
            For CP = 1 To LastPointIdx
                'CONDITION 5 - Chack if Last rout point is near geozone at the end of route if is add text to the point
                EngineNow = EngineRun(Terminal, Records(CP))
                If CP > checked_utc_to AndAlso (Records(CP).Speed <= InPDIMinSpeed) Then
                    Dim speedOK As Boolean = True
                    For iiS As UInt32 = CP To Math.Min(LastPointIdx, CP + InPDIMinPoz - 1)
                        If Records(iiS).Speed > InPDIMinSpeed Then
                            speedOK = False
                            Exit For
                        End If
                    Next
                    If speedOK Then
                        Dim j As UInt32 = CP
                        lng2 = GetPOIFromLngLon(New PointLatLng(CDbl(Records(CP).Lat), CDbl(Records(CP).Lon)))
                        If Not String.IsNullOrEmpty(lng2) Then
                            Do
                                Dim tmpLng As String = GetPOIFromLngLon(New PointLatLng(CDbl(Records(j).Lat), CDbl(Records(j).Lon)))
                                If String.IsNullOrEmpty(tmpLng) OrElse tmpLng <> lng2 Then Exit Do
                                If j = LastPointIdx Then
                                    j = CUInt(LastPointIdx + 1)
                                    Exit Do
                                End If
                                j += 1UI
                            Loop
                            If j >= CP + InPDIMinPoz Then
                                checked_utc_to = j - 1
                            Else
                                lng2 = String.Empty
                            End If
                        End If
                    End If
                End If

                'CONDITION 1 - Chack if a point is in the next day
                If MinDat < Records(CP).DateTime.Date Then
                    If NewFP.StandTime > New TimeSpan(0) Then
                        ReDim Preserve SendedTab(StandTime)
                        NewFP.StandTime = NewFP.AVL.DateTime.Date.AddDays(1) - NewFP.AVL.DateTime
                        SendedTab(StandTime) = NewFP
                        NewFP.StandTime = New TimeSpan(0)
                        StandTime += 1UI
                        MovFP.Distance = 0
                    Else
                        ReDim Preserve SendedTab(StandTime)
                        MovFP.Distance = CUInt(Math.Round(MovFP.Distance * ((100 + Terminal.IndCorOdo) / 100)))
                        SendedTab(StandTime) = MovFP
                        'Filled with last standing minutes 
                        MovFP.Distance = 0
                        StandTime += 1UI
                        ReDim Preserve SendedTab(StandTime)
                        NewFP.AVL = Records(CP - 1)
                        NewFP.AVL.DateTime = ResetSec(NewFP.AVL.DateTime)
                        NewFP.StandTime = NewFP.AVL.DateTime.Date.AddDays(1) - NewFP.AVL.DateTime
                        SendedTab(StandTime) = NewFP
                        StandTime += 1UI
                    End If
                    Dim DaysMore As TimeSpan = Records(CP).DateTime.Date - MinDat, DayN As Byte = 0
                    If DaysMore > NewD Then
                        Do Until DaysMore <= NewD
                            DaysMore -= NewD
                            DayN += 1
                            LPD = MinDat.AddDays(DayN)
                            ReDim Preserve SendedTab(StandTime)
                            NewFP.AVL = Records(CP - 1)
                            NewFP.AVL.DateTime = LPD
                            NewFP.StandTime = NewD
                            NewFP.Distance = 0
                            SendedTab(StandTime) = NewFP
                            NewFP.StandTime = New TimeSpan(0)
                            StandTime += 1UI
                            MovFP.Distance = 0
                        Loop
                    End If
                    MinDat = Records(CP).DateTime.Date
                    IsMove = False
                    If EngineNow Then
                        Dim TMP As UInt32 = CP, i As UInt32 = 0
                        Do Until TMP = LastPointIdx
                            TMP += 1
                            If EngineRun(Terminal, Records(TMP)) Then
                                i += Records(TMP).GetIOValue(IOID)
                                If i >= MinDistance Then
                                    IsMove = True
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        Loop
                    End If
                    If Records(CP).DateTime - NewFP.AVL.DateTime + NewFP.StandTime > MinStand Then IsMove = False
                    If IsMove Then
                        MovFP.AVL = Records(CP)
                        MovFP.AVL.DateTime = MovFP.AVL.DateTime.Date
                        NewFP.StandTime = New TimeSpan(0)
                    Else
                        NewFP.AVL = Records(CP)
                        NewFP.AVL.DateTime = NewFP.AVL.DateTime.Date
                        NewFP.StandTime = New TimeSpan(1)
                    End If
                End If

                'CONDITION 2 - Is Vehicle in MOve and new point, and move is updated to point
                Dim UpdateMov As Boolean = EngineNow And ((Records(CP).DateTime - Records(CP - 1).DateTime) < MinStand) And (checked_utc_to = CP)
                If UpdateMov Then UpdateMov = (lng2 <> GetPOIFromLngLon(New PointLatLng(CDbl(MovFP.AVL.Lat), CDbl(MovFP.AVL.Lon))))
                ' Criteria2 has no initializer, so as a Visual Basic local inside the loop it
                ' keeps the value set in the previous iteration. That carried value is what forces
                ' the stop here, after which it is cleared.
                Dim Criteria2 As Boolean
                If Not EngineNow OrElse Records(CP).DateTime - Records(CP - 1).DateTime > MinStand OrElse UpdateMov OrElse Criteria2 Then
                    'CONDITION 3-1 - Check if is vehicle was stanging and if did not exist condition that is stoped for more than X minuts
                    If NewFP.StandTime = New TimeSpan(0) Then
                        ReDim Preserve SendedTab(StandTime)
                        MovFP.Distance += Records(CP).GetIOValue(IOID)
                        MovFP.Distance = CUInt(Math.Round(MovFP.Distance * ((100 + Terminal.IndCorOdo) / 100)))
                        SendedTab(StandTime) = MovFP
                        MovFP.Distance = 0
                        StandTime += 1UI
                        NewFP.AVL = Records(CP)
                        If Records(CP).DateTime - Records(CP - 1).DateTime > MinStand Then NewFP.AVL = Records(CP - 1)
                        NewFP.AVL.DateTime = ResetSec(NewFP.AVL.DateTime)
                        NewFP.StandTime = New TimeSpan(1)
                        NS = UpdateMov
                        UpdateMov = False
                        Criteria2 = False
                    End If
                ElseIf NewFP.StandTime <> New TimeSpan(0) Then
                    'CONDITION 3-2 - Check if is rehistated vehicle new movement that have more than 50% of X meters
                    Dim IsGoodLength As Boolean = False, TMP As UInt32 = 0
                    Dim TMP2 As UInt32 = CP
                    Do Until TMP2 = LastPointIdx
                        TMP2 += 1
                        ' Records more than TimeLimit after CP end the look-ahead, so distance
                        ' gathered slowly over a long idle period does not close the stand.
                        If EngineRun(Terminal, Records(TMP2)) AndAlso
                            Records(TMP2).DateTime - Records(CP).DateTime <= TimeLimit AndAlso
                            Records(TMP2).DateTime - Records(TMP2 - 1).DateTime <= MinStand AndAlso MinDat >= Records(TMP2).DateTime.Date Then
                            TMP += Records(TMP2).GetIOValue(IOID)
                            If TMP >= MinDistance Then
                                IsGoodLength = True
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                    'Check to add movement point before stand
                    If IsGoodLength Then
                        ReDim Preserve SendedTab(StandTime)
                        Dim IsStand As Byte = IIf(NS, 1, 0)
                        NewFP.StandTime = ResetSec(Records(CP - IsStand).DateTime) - NewFP.AVL.DateTime
                        SendedTab(StandTime) = NewFP
                        NewFP.StandTime = New TimeSpan(0)
                        StandTime += 1UI
                        MovFP.AVL = Records(CP - IsStand)
                        UpdateMov = False
                        MovFP.AVL.DateTime = ResetSec(MovFP.AVL.DateTime)
                        MovFP.Distance += Records(CP).GetIOValue(IOID)
                    End If
                Else
                    MovFP.Distance += Records(CP).GetIOValue(IOID)
                    ' Once the movement has reached MinDistance, the scan walks back from the
                    ' record after CP through consecutive zero-speed records. If such a run
                    ' reaches more than TimeLimit before CP, Criteria2 is set and the movement
                    ' closes on the next iteration. The scan stops at index 0 or at the first
                    ' moving record, and does nothing if Records(CP + 1) is already moving.
                    ' Example: with TimeLimit 10 minutes and zero speed over the 12 minutes before
                    ' CP, it sets Criteria2.
                    Criteria2 = False
                    Dim tempIO As UInt32 = Math.Min(LastPointIdx, CP + 1)
                    Do Until (MovFP.Distance < MinDistance OrElse tempIO = 0 OrElse Records(tempIO).Speed <> 0)
                        tempIO -= 1
                        If Records(CP).DateTime - Records(tempIO).DateTime > TimeLimit Then
                            Criteria2 = True
                            Exit Do
                        End If
                    Loop
                End If
            Next
            If NewFP.StandTime = New TimeSpan(0) Then
                ReDim Preserve SendedTab(StandTime)
                MovFP.Distance = CUInt(Math.Round(MovFP.Distance * ((100 + Terminal.IndCorOdo) / 100)))
                SendedTab(StandTime) = MovFP
                StandTime += 1UI
                NewFP.AVL = Records(LastPointIdx)
                NewFP.AVL.DateTime = ResetSec(NewFP.AVL.DateTime)
            End If
            'We need to add standing time to this day that is fullow
            Dim froDD As DateTime = dtpRDateTo.Value
            Do Until NewFP.AVL.DateTime >= froDD.AddMilliseconds(-1)
                Dim nextDat As DateTime = NewFP.AVL.DateTime.AddDays(1).Date
                NewFP.StandTime = MinDate(froDD, nextDat) - NewFP.AVL.DateTime
                ReDim Preserve SendedTab(StandTime)
                SendedTab(StandTime) = NewFP
                StandTime += 1UI
                NewFP.AVL.DateTime = nextDat
            Loop
            DataToFP3DN = SendedTab
        Catch ex As Exception
            SendError("DataToFP3DN", ex)
        End Try
    End Function

#End Region

End Class
