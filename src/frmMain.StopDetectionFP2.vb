' Turns a time-ordered array of AVL records into a compact list of stops and movements. The three
' DataToFP2 variants walk the records with two working FPPoint values. FirstPoint holds the open
' stand, marked by a nonzero StandTime, and SecondPoint holds the movement that began when the
' last stand closed; each close appends the finished value, so the result alternates stands and
' movements and ends with either the last stand or a bare final-record point. The variants differ
' in how a stop is confirmed and how movement distance is measured: by GetFMSDistance, or by
' summing a per-terminal IO value. The GH variants instead cluster records around an anchor by map
' distance and emit the anchor whenever a record lands farther than Terminal.MinDistance, with
' DataToFP1GH also splitting clusters at midnight.
Option Strict Off
Option Explicit On

Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders

Imports System.Data.Sql
Imports MySql.Data.MySqlClient

Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Web
Imports System.Math

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Movement length comes from GetFMSDistance. A stand opens at a zero-speed record, at once if
    ''' EngineRun reports the engine off, otherwise only after the idle look-ahead confirms it. It
    ''' closes when a moving record with the engine running is followed, within MinTime, by more
    ''' than MinDistance of travel.
    ''' </summary>
    Private Function DataToFP2FMS(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FPPoint()
        Dim FirstPoint As FPPoint
        Dim SecondPoint As FPPoint
        ' Grows by one slot per appended entry through ReDim Preserve; NewPointsIndex is always
        ' the next free index.
        Dim StandPoints() As FPPoint = Nothing
        Try
            Dim MinDistance As UInteger = Terminal.MinDistance
            ' Terminal.MinStand is read as minutes.
            Dim MinTime As New TimeSpan(0, Terminal.MinStand, 0)
            Dim NewPointsIndex As UInteger = 0
            FirstPoint = New FPPoint
            SecondPoint = New FPPoint
            ' The first record sets the starting state: zero speed opens a stand at once, and any
            ' other speed starts a movement with zero distance. An empty array throws here and
            ' ends in the Catch.
            If Records(0).Speed = 0 Then
                FirstPoint.AVL = Records(0)
                FirstPoint.AVL.DateTime = ResetSec(FirstPoint.AVL.DateTime)
                ' A one-tick StandTime is only a flag meaning a stand is open; the real duration
                ' is written when the stand closes, and TimeSpan(0) means no stand is open.
                FirstPoint.StandTime = New TimeSpan(1)
            Else
                SecondPoint.AVL = Records(0)
                SecondPoint.AVL.DateTime = ResetSec(SecondPoint.AVL.DateTime)
                SecondPoint.Distance = 0
            End If
            For i As Integer = 1 To Records.Length - 1
                Dim IsEngineRun As Boolean = EngineRun(Terminal, Records(i))
                Select Case Records(i).Speed
                    Case 0
                        If Not IsEngineRun Then
                            ' Acts only when no stand is open, so further zero-speed records
                            ' inside a stand change nothing.
                            If (FirstPoint.StandTime = New TimeSpan(0)) Then
                                ReDim Preserve StandPoints(NewPointsIndex)
                                ' Movement distance runs from the record where the previous stand
                                ' began up to this record.
                                SecondPoint.Distance = GetFMSDistance(FirstPoint.AVL, Records(i), Terminal)
                                StandPoints(NewPointsIndex) = SecondPoint
                                NewPointsIndex += 1
                                FirstPoint.AVL = Records(i)
                                FirstPoint.AVL.DateTime = ResetSec(FirstPoint.AVL.DateTime)
                                FirstPoint.StandTime = New TimeSpan(1)
                            End If
                        Else
                            If FirstPoint.StandTime = New TimeSpan(0) Then
                                ' Engine running at zero speed: scan forward while speed stays
                                ' zero. A moving record found first clears IsIdle and no stand
                                ' opens. The scan stops once the zero-speed span reaches MinTime
                                ' or the array ends, and reaching the end still counts as idle.
                                ' Example with MinTime 5 minutes: zero-speed records at 10:00,
                                ' 10:03 and 10:06 reach 6 minutes at j = i+2, so a stand opens at
                                ' 10:00.
                                Dim ActualMinTime As New TimeSpan(0)
                                Dim j As UInteger = i
                                Dim IsIdle As Boolean = True
                                Do
                                    If j = Records.Length - 1 Then Exit Do
                                    j += 1
                                    If Records(j).Speed > 0 Then
                                        IsIdle = False
                                        Exit Do
                                    Else
                                        ActualMinTime = Records(j).DateTime - Records(i).DateTime
                                    End If
                                Loop Until ActualMinTime >= MinTime

                                If IsIdle Then
                                    ReDim Preserve StandPoints(NewPointsIndex)
                                    SecondPoint.Distance = GetFMSDistance(FirstPoint.AVL, Records(i), Terminal)
                                    StandPoints(NewPointsIndex) = SecondPoint
                                    NewPointsIndex += 1
                                    FirstPoint.AVL = Records(i)
                                    FirstPoint.AVL.DateTime = ResetSec(FirstPoint.AVL.DateTime)
                                    FirstPoint.StandTime = New TimeSpan(1)
                                End If
                            End If
                        End If
                    Case Is > 0
                        If IsEngineRun Then
                            ' A stand is open and the vehicle moves with the engine running. Look
                            ' ahead to the first record at least MinTime after i, or to the last
                            ' record, and close the stand only if GetFMSDistance between the two
                            ' exceeds MinDistance, so short creeping inside a stop does not end
                            ' it.
                            If Not FirstPoint.StandTime = New TimeSpan(0) Then
                                Dim j As UInteger = i
                                Do
                                    j += 1
                                Loop Until j >= Records.Length - 1 OrElse Records(j).DateTime - Records(i).DateTime >= MinTime
                                ' When i is the last index, j steps one past the end before the
                                ' Until test stops it, so this clamp keeps Records(j) in range.
                                If j > Records.Length - 1 Then j = Records.Length - 1

                                If GetFMSDistance(Records(i), Records(j), Terminal) > MinDistance Then
                                    ReDim Preserve StandPoints(NewPointsIndex)
                                    ' Duration runs from the stand's start to this record, both as
                                    ' ResetSec returns them; for example 10:00 and 10:25 give 25
                                    ' minutes.
                                    FirstPoint.StandTime = ResetSec(Records(i).DateTime) - FirstPoint.AVL.DateTime
                                    StandPoints(NewPointsIndex) = FirstPoint
                                    NewPointsIndex += 1
                                    ' Clearing StandTime to zero is what lets the next qualifying
                                    ' zero-speed record open a new stand.
                                    FirstPoint.StandTime = New TimeSpan(0)
                                    SecondPoint.AVL = Records(i)
                                    SecondPoint.AVL.DateTime = ResetSec(SecondPoint.AVL.DateTime)
                                End If
                            End If
                        End If
                End Select
            Next
            ' Closing entry. An open stand gets its duration up to the last record's raw
            ' timestamp. Otherwise the running movement is appended with its distance to the last
            ' record, then one extra entry holding only the last record, with StandTime and
            ' Distance left at their defaults.
            If FirstPoint.StandTime <> New TimeSpan(0) Then
                ReDim Preserve StandPoints(NewPointsIndex)
                FirstPoint.StandTime = Records(Records.Length - 1).DateTime - FirstPoint.AVL.DateTime
                StandPoints(NewPointsIndex) = FirstPoint
            Else
                ReDim Preserve StandPoints(NewPointsIndex)
                SecondPoint.Distance = GetFMSDistance(FirstPoint.AVL, Records(Records.Length - 1), Terminal)
                StandPoints(NewPointsIndex) = SecondPoint
                NewPointsIndex += 1
                ReDim Preserve StandPoints(NewPointsIndex)
                StandPoints(NewPointsIndex).AVL = Records(Records.Length - 1)
            End If
            Return StandPoints
        Catch ex As Exception
            ' After reporting the error the function falls through to return Nothing, so callers
            ' must handle a Nothing result.
            SendError("DataToFP2FMS", ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Same stand and movement walk as DataToFP2FMS, with two differences. Movement distance is the
    ''' sum of an IO value read from each record, scaled by Terminal.IndCorOdo. A zero-speed record
    ''' opens a stand through the idle look-ahead whatever the engine state.
    ''' </summary>
    Private Function DataToFP2IgnoreSM(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FPPoint()
        Dim FirstPoint As FPPoint
        Dim SecondPoint As FPPoint
        Dim StandPoints() As FPPoint = Nothing
        Try
            Dim MinDistance As UInteger = Terminal.MinDistance
            Dim MinTime As New TimeSpan(0, Terminal.MinStand, 0)
            Dim NewPointsIndex As UInteger = 0
            FirstPoint = New FPPoint
            SecondPoint = New FPPoint
            Dim Parameter As UInt16
            ' The IO parameter id depends on the terminal type; for any type other than FM or RT
            ' it stays 0.
            If Terminal.Tip = TerminalsType.FM Then
                Parameter = 199
            ElseIf Terminal.Tip = TerminalsType.RT Then
                Parameter = 77
            End If

            If Records(0).Speed = 0 Then
                FirstPoint.AVL = Records(0)
                FirstPoint.AVL.DateTime = ResetSec(FirstPoint.AVL.DateTime)
                FirstPoint.StandTime = New TimeSpan(1)
            Else
                SecondPoint.AVL = Records(0)
                SecondPoint.AVL.DateTime = ResetSec(SecondPoint.AVL.DateTime)
                SecondPoint.Distance = 0
            End If
            For i As Integer = 1 To Records.Length - 1
                Dim IsEngineRun As Boolean = EngineRun(Terminal, Records(i))
                Select Case Records(i).Speed
                    Case 0
                        ' Any zero-speed record during a movement triggers the look-ahead. If
                        ' movement resumes before MinTime, the record's IO value is only added to
                        ' the running distance.
                        If FirstPoint.StandTime = New TimeSpan(0) Then
                            Dim ActualStand As New TimeSpan(0)
                            Dim j As UInteger = i
                            Dim IsIdle As Boolean = True
                            Do
                                If j = Records.Length - 1 Then Exit Do
                                j += 1
                                If Records(j).Speed > 0 Then
                                    IsIdle = False
                                    Exit Do
                                Else
                                    ActualStand = Records(j).DateTime - Records(i).DateTime
                                End If
                            Loop Until ActualStand >= MinTime

                            If IsIdle Then
                                ReDim Preserve StandPoints(NewPointsIndex)
                                ' The movement ends here: add this record's IO value, then apply
                                ' IndCorOdo as a percentage. For example, 2000 with IndCorOdo 5
                                ' becomes 2000 * 105 / 100 = 2100.
                                SecondPoint.Distance += Records(i).GetIOValue(Parameter)
                                SecondPoint.Distance = SecondPoint.Distance * ((100 + Terminal.IndCorOdo) / 100)
                                StandPoints(NewPointsIndex) = SecondPoint
                                NewPointsIndex += 1
                                FirstPoint.AVL = Records(i)
                                FirstPoint.AVL.DateTime = ResetSec(FirstPoint.AVL.DateTime)
                                FirstPoint.StandTime = New TimeSpan(1)
                            Else
                                SecondPoint.Distance += Records(i).GetIOValue(Parameter)
                            End If
                        End If
                    Case Is > 0
                        If IsEngineRun Then
                            If FirstPoint.StandTime <> New TimeSpan(0) Then
                                ' Sums IO values from i onward until the sum exceeds MinDistance,
                                ' the array ends, or MinTime has passed since record i. OrElse
                                ' tests j against the bound before Records(j) is read. With
                                ' MinDistance 100 and values 40, 50 and 30, the sum passes 100 at
                                ' the third record and the stand closes.
                                Dim ActualIOCount As UInteger = 0
                                Dim j As UInteger = i
                                Do
                                    ActualIOCount += Records(j).GetIOValue(Parameter)
                                    j += 1
                                Loop Until ActualIOCount > MinDistance OrElse (j > Records.Length - 1 OrElse Records(j).DateTime - Records(i).DateTime >= MinTime)
                                If ActualIOCount > MinDistance Then
                                    ReDim Preserve StandPoints(NewPointsIndex)
                                    FirstPoint.StandTime = ResetSec(Records(i).DateTime) - FirstPoint.AVL.DateTime
                                    StandPoints(NewPointsIndex) = FirstPoint
                                    NewPointsIndex += 1
                                    FirstPoint.StandTime = New TimeSpan(0)
                                    SecondPoint.AVL = Records(i)
                                    SecondPoint.AVL.DateTime = ResetSec(SecondPoint.AVL.DateTime)
                                    ' The new movement starts counting from this record's IO
                                    ' value, replacing whatever SecondPoint.Distance gathered
                                    ' while the stand was open.
                                    SecondPoint.Distance = Records(i).GetIOValue(Parameter)
                                Else
                                    ' Not enough travel to end the stand; the value is still
                                    ' added, but the reset above overwrites it once the stand
                                    ' closes.
                                    SecondPoint.Distance += Records(i).GetIOValue(Parameter)
                                End If
                            Else
                                SecondPoint.Distance += Records(i).GetIOValue(Parameter)
                            End If
                        End If
                End Select
            Next
            ' The last stand or movement is closed as in DataToFP2FMS, and the odometer correction
            ' is applied to a final movement as well.
            If FirstPoint.StandTime <> New TimeSpan(0) Then
                ReDim Preserve StandPoints(NewPointsIndex)
                FirstPoint.StandTime = Records(Records.Length - 1).DateTime - FirstPoint.AVL.DateTime
                StandPoints(NewPointsIndex) = FirstPoint
            Else
                ReDim Preserve StandPoints(NewPointsIndex)
                SecondPoint.Distance = SecondPoint.Distance * ((100 + Terminal.IndCorOdo) / 100)
                StandPoints(NewPointsIndex) = SecondPoint
                NewPointsIndex += 1
                ReDim Preserve StandPoints(NewPointsIndex)
                StandPoints(NewPointsIndex).AVL = Records(Records.Length - 1)
            End If
            Return StandPoints
        Catch ex As Exception
            SendError("DataToFP2", ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Uses GetFMSDistance like DataToFP2FMS, but a zero-speed record always goes through the idle
    ''' look-ahead before opening a stand, whatever EngineRun reports. Moving records are handled as
    ''' in DataToFP2FMS.
    ''' </summary>
    Private Function DataToFP2FMSIgnoreSM(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FPPoint()
        Dim FirstPoint As FPPoint
        Dim SecondPoint As FPPoint
        Dim StandPoints() As FPPoint = Nothing
        Try
            Dim MinDistance As UInteger = Terminal.MinDistance
            Dim MinTime As New TimeSpan(0, Terminal.MinStand, 0)
            Dim NewPointsIndex As UInteger = 0
            FirstPoint = New FPPoint
            SecondPoint = New FPPoint

            If Records(0).Speed = 0 Then
                FirstPoint.AVL = Records(0)
                FirstPoint.AVL.DateTime = ResetSec(FirstPoint.AVL.DateTime)
                FirstPoint.StandTime = New TimeSpan(1)
            Else
                SecondPoint.AVL = Records(0)
                SecondPoint.AVL.DateTime = ResetSec(SecondPoint.AVL.DateTime)
                SecondPoint.Distance = 0
            End If
            For i As Integer = 1 To Records.Length - 1
                Dim IsEngineRun As Boolean = EngineRun(Terminal, Records(i))
                Select Case Records(i).Speed
                    Case 0
                        If FirstPoint.StandTime = New TimeSpan(0) Then
                            Dim ActualStand As New TimeSpan(0)
                            Dim j As UInteger = i
                            Dim IsIdle As Boolean = True
                            Do
                                If j = Records.Length - 1 Then Exit Do
                                j += 1
                                If Records(j).Speed > 0 Then
                                    IsIdle = False
                                    Exit Do
                                Else
                                    ActualStand = Records(j).DateTime - Records(i).DateTime
                                End If
                            Loop Until ActualStand >= MinTime

                            If IsIdle Then
                                ReDim Preserve StandPoints(NewPointsIndex)
                                SecondPoint.Distance = GetFMSDistance(FirstPoint.AVL, Records(i), Terminal)
                                StandPoints(NewPointsIndex) = SecondPoint
                                NewPointsIndex += 1
                                FirstPoint.AVL = Records(i)
                                FirstPoint.AVL.DateTime = ResetSec(FirstPoint.AVL.DateTime)
                                FirstPoint.StandTime = New TimeSpan(1)
                            End If
                        End If
                    Case Is > 0
                        If IsEngineRun Then
                            If Not FirstPoint.StandTime = New TimeSpan(0) Then
                                Dim j As UInteger = i
                                Do
                                    j += 1
                                Loop Until j >= Records.Length - 1 OrElse Records(j).DateTime - Records(i).DateTime >= MinTime
                                ' Keeps j in range when i is the last index.
                                If j > Records.Length - 1 Then j = Records.Length - 1

                                If GetFMSDistance(Records(i), Records(j), Terminal) > MinDistance Then
                                    ReDim Preserve StandPoints(NewPointsIndex)
                                    FirstPoint.StandTime = ResetSec(Records(i).DateTime) - FirstPoint.AVL.DateTime
                                    StandPoints(NewPointsIndex) = FirstPoint
                                    NewPointsIndex += 1
                                    FirstPoint.StandTime = New TimeSpan(0)
                                    SecondPoint.AVL = Records(i)
                                    SecondPoint.AVL.DateTime = ResetSec(SecondPoint.AVL.DateTime)
                                End If
                            End If
                        End If
                End Select
            Next
            If FirstPoint.StandTime <> New TimeSpan(0) Then
                ReDim Preserve StandPoints(NewPointsIndex)
                FirstPoint.StandTime = Records(Records.Length - 1).DateTime - FirstPoint.AVL.DateTime
                StandPoints(NewPointsIndex) = FirstPoint
            Else
                ReDim Preserve StandPoints(NewPointsIndex)
                SecondPoint.Distance = GetFMSDistance(FirstPoint.AVL, Records(Records.Length - 1), Terminal)
                StandPoints(NewPointsIndex) = SecondPoint
                NewPointsIndex += 1
                ReDim Preserve StandPoints(NewPointsIndex)
                StandPoints(NewPointsIndex).AVL = Records(Records.Length - 1)
            End If
            Return StandPoints
        Catch ex As Exception
            SendError("DataToFP2FMS", ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Clusters records by map distance into route points. LastPoint is the cluster anchor: records
    ''' within Terminal.MinDistance are merged into it, and the first record farther away, or the
    ''' last record, emits the anchor and becomes the new one.
    ''' </summary>
    Private Function DataToTripRouteGH(ByVal ReportRecords() As AVLRecord, ByVal Terminal As TerminalInfoCL) As HistPoint()
        Dim FPs() As HistPoint = Nothing
        Dim FPsIndex As UInteger
        Try
            Dim tmpCleanStand As UInteger = 0
            Dim LastPoint As AVLRecord = ReportRecords(0)
            Dim Distanta As Integer
            Dim UpperBound As UInteger = ReportRecords.GetUpperBound(0)
            Dim TripFound As Boolean = False

            For i As UInteger = 0 To UpperBound
                ' Distance from the anchor to record i, scaled by 1000 and converted to Integer
                ' for comparison with MinDistance.
                Distanta = MainMap.MapProvider.Projection.GetDistance(New PointLatLng(LastPoint.Lat, LastPoint.Lon), New PointLatLng(ReportRecords(i).Lat, ReportRecords(i).Lon)) * 1000
                If i = 0 Then Distanta = 0
                ' The last record always forces the anchor to be emitted, so the final cluster is
                ' kept.
                If i = UpperBound Then TripFound = True
                If Distanta > Terminal.MinDistance Or TripFound Then
                    ' tmpCleanStand counts the records in the anchor's cluster, the anchor
                    ' included, because the first record merges with itself. A stay shorter than
                    ' MinStand minutes resets it to 1, which leaves StandTime at zero. Example
                    ' with MinStand 15: an anchor at 10:00 with four merged records and the next
                    ' far record at 10:20 gives 20 minutes, but at 10:10 gives zero.
                    If ReportRecords(i).DateTime - LastPoint.DateTime < New TimeSpan(0, Terminal.MinStand, 0) Then tmpCleanStand = 1
                    ReDim Preserve FPs(FPsIndex)
                    FPs(FPsIndex).AVL = LastPoint
                    FPs(FPsIndex).StandTime = New TimeSpan(0)
                    If tmpCleanStand > 1 Then FPs(FPsIndex).StandTime = ReportRecords(i).DateTime - LastPoint.DateTime
                    FPsIndex += 1
                    LastPoint = ReportRecords(i)
                    tmpCleanStand = 1
                    ' A final record that was itself far from the anchor is emitted as its own
                    ' point with zero stand time.
                    If TripFound And Distanta > Terminal.MinDistance Then
                        ReDim Preserve FPs(FPsIndex)
                        FPs(FPsIndex).AVL = ReportRecords(i)
                        FPs(FPsIndex).StandTime = New TimeSpan(0)
                        FPsIndex += 1
                    End If
                Else
                    tmpCleanStand += 1
                    ' The anchor moves to the midpoint of itself and the new record, so later
                    ' records weigh more: latitudes 10, 12 and 12 give 11, then 11.5. The anchor
                    ' keeps the DateTime of the record that opened the cluster.
                    LastPoint.Lat = (LastPoint.Lat + ReportRecords(i).Lat) / 2
                    LastPoint.Lon = (LastPoint.Lon + ReportRecords(i).Lon) / 2
                End If
            Next
            Return FPs
        Catch ex As Exception
            SendError("DataToTripRouteGH", ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Same distance clustering as DataToTripRouteGH, but emits HistElem entries. Each one also
    ''' carries the cluster's record count in NoPoz and, in Distance, the jump that opened the
    ''' cluster; clusters are also split at midnight.
    ''' </summary>
    Private Function DataToFP1GH(ByVal ReportRecords() As AVLRecord, ByVal Terminal As TerminalInfoCL) As HistElem()
        Dim FPs() As HistElem = Nothing
        Dim FPsIndex As UInteger
        Try
            FPs = Nothing
            Dim tmpCleanStand As UInteger = 0
            Dim LastPoint As AVLRecord = ReportRecords(0)
            Dim Distanta As Integer
            Dim UpperBound As UInteger = ReportRecords.GetUpperBound(0)
            Dim TripFound As Boolean = False
            Dim tmpDistance As UInteger

            For i As UInteger = 0 To UpperBound
                Distanta = MainMap.MapProvider.Projection.GetDistance(New PointLatLng(LastPoint.Lat, LastPoint.Lon), New PointLatLng(ReportRecords(i).Lat, ReportRecords(i).Lon)) * 1000
                If i = 0 Then Distanta = 0
                If i = UpperBound Then TripFound = True
                ' The day change is tested before distance, so a record on a later date always
                ' closes the cluster at midnight of that record's date. An anchor at 23:40 and a
                ' record at 00:15 the next day give 20 minutes, and the new anchor is record i
                ' with its time set to 00:00.
                If LastPoint.DateTime.Date < ReportRecords(i).DateTime.Date Then
                    ReDim Preserve FPs(FPsIndex)
                    FPs(FPsIndex).AVL = LastPoint
                    FPs(FPsIndex).StandTime = ReportRecords(i).DateTime.Date - LastPoint.DateTime
                    ' tmpDistance holds the jump from the previous anchor that opened this
                    ' cluster; it is 0 for the first cluster.
                    FPs(FPsIndex).NoPoz = tmpCleanStand
                    FPs(FPsIndex).Distance = tmpDistance
                    LastPoint = ReportRecords(i)
                    LastPoint.DateTime = LastPoint.DateTime.Date
                    FPsIndex += 1
                    tmpCleanStand = 1
                    tmpDistance = Distanta
                    ' If the day change falls on the last record, the midnight-anchored point is
                    ' emitted too, covering 00:00 up to that record.
                    If TripFound Then
                        ReDim Preserve FPs(FPsIndex)
                        FPs(FPsIndex).AVL = LastPoint
                        FPs(FPsIndex).StandTime = ReportRecords(i).DateTime - LastPoint.DateTime
                        FPs(FPsIndex).NoPoz = tmpCleanStand
                        FPs(FPsIndex).Distance = tmpDistance
                        FPsIndex += 1
                    End If
                ElseIf Distanta > Terminal.MinDistance Or TripFound Then
                    ' Same short-stay rule as in DataToTripRouteGH: a stay under MinStand minutes
                    ' is emitted with zero StandTime.
                    If ReportRecords(i).DateTime - LastPoint.DateTime < New TimeSpan(0, Terminal.MinStand, 0) Then tmpCleanStand = 1
                    ReDim Preserve FPs(FPsIndex)
                    FPs(FPsIndex).AVL = LastPoint
                    FPs(FPsIndex).StandTime = New TimeSpan(0)
                    If tmpCleanStand > 1 Then FPs(FPsIndex).StandTime = ReportRecords(i).DateTime - LastPoint.DateTime
                    FPs(FPsIndex).NoPoz = tmpCleanStand
                    FPs(FPsIndex).Distance = tmpDistance
                    FPsIndex += 1
                    LastPoint = ReportRecords(i)
                    tmpCleanStand = 1
                    tmpDistance = Distanta
                    If TripFound And Distanta > Terminal.MinDistance Then
                        ReDim Preserve FPs(FPsIndex)
                        FPs(FPsIndex).AVL = ReportRecords(i)
                        FPs(FPsIndex).StandTime = New TimeSpan(0)
                        FPs(FPsIndex).NoPoz = 1
                        FPs(FPsIndex).Distance = tmpDistance
                        FPsIndex += 1
                    End If
                Else
                    tmpCleanStand += 1
                    LastPoint.Lat = (LastPoint.Lat + ReportRecords(i).Lat) / 2
                    LastPoint.Lon = (LastPoint.Lon + ReportRecords(i).Lon) / 2
                End If
            Next
            Return FPs
        Catch ex As Exception
            SendError("DataToFP1GH", ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Same distance clustering as DataToTripRouteGH, returning HistElem entries that also hold the
    ''' record count in NoPoz and the jump that opened each cluster in Distance. Unlike DataToFP1GH,
    ''' it does not split at day boundaries.
    ''' </summary>
    Private Function DataToFP2GH(ByVal ReportRecords() As AVLRecord, ByVal Terminal As TerminalInfoCL) As HistElem()
        Dim FPs() As HistElem = Nothing
        Dim FPsIndex As UInteger
        Try
            Dim CleanStand As UInteger = 0
            Dim LastPoint As AVLRecord = ReportRecords(0)
            Dim Distanta As Integer
            Dim UpperBound As UInteger = ReportRecords.GetUpperBound(0)
            Dim TripFound As Boolean = False
            Dim tmpDistanta As UInteger

            For i As UInteger = 0 To UpperBound
                Distanta = MainMap.MapProvider.Projection.GetDistance(New PointLatLng(LastPoint.Lat, LastPoint.Lon), New PointLatLng(ReportRecords(i).Lat, ReportRecords(i).Lon)) * 1000
                If i = 0 Then Distanta = 0
                If i = UpperBound Then TripFound = True
                If Distanta > Terminal.MinDistance Or TripFound Then
                    If ReportRecords(i).DateTime - LastPoint.DateTime < New TimeSpan(0, Terminal.MinStand, 0) Then CleanStand = 1
                    ReDim Preserve FPs(FPsIndex)
                    FPs(FPsIndex).AVL = LastPoint
                    FPs(FPsIndex).StandTime = New TimeSpan(0)
                    If CleanStand > 1 Then FPs(FPsIndex).StandTime = ReportRecords(i).DateTime - LastPoint.DateTime
                    FPs(FPsIndex).NoPoz = CleanStand
                    FPs(FPsIndex).Distance = tmpDistanta
                    FPsIndex += 1
                    LastPoint = ReportRecords(i)
                    CleanStand = 1
                    ' The jump from the old anchor to the new one is kept and stored on the new
                    ' anchor's entry when that entry is emitted.
                    tmpDistanta = Distanta
                    If TripFound And Distanta > Terminal.MinDistance Then
                        ReDim Preserve FPs(FPsIndex)
                        FPs(FPsIndex).AVL = ReportRecords(i)
                        FPs(FPsIndex).StandTime = New TimeSpan(0)
                        ' A far final record forms a one-record cluster, so its count is 1 and its
                        ' Distance is its jump from the last anchor.
                        FPs(FPsIndex).NoPoz = 1
                        FPs(FPsIndex).Distance = tmpDistanta
                        FPsIndex += 1
                    End If
                Else
                    CleanStand += 1
                    LastPoint.Lat = (LastPoint.Lat + ReportRecords(i).Lat) / 2
                    LastPoint.Lon = (LastPoint.Lon + ReportRecords(i).Lon) / 2
                End If
            Next
            Return FPs
        Catch ex As Exception
            SendError("DataToFP2GH", ex)
        End Try
        Return Nothing
    End Function
End Class
