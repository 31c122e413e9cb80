' Turns a time-ordered array of AVL records for one terminal into an array of FPPoint segments
' that alternate between stands (a start record plus StandTime) and runs (a start record plus
' Distance). All four converters work the same way: they keep one open stand point and one open
' run point, and use a nonzero StandTime as the flag that a stand is currently open. A stand
' begins at a zero-speed record, and a run begins at a moving record, once a look-ahead over the
' next MinStand minutes confirms the change. Distance comes either from summing a per-record IO
' value scaled by IndCorOdo, or from GetFMSDistance between two records. Any exception is passed
' to SendError, and the function then returns Nothing.
Imports System.Data.SqlClient
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Drawing.Imaging
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms.ToolTips

Partial Public Class frmMain
    Inherits Form

#Region "Public"

#Region "Rutare"

#Region "Detectare Stationari"

    ''' <summary>
    ''' Uses IO-summed distance and splits segments at midnight. A zero-speed record is checked by
    ''' look-ahead only, with no EngineRun test. Moving records count toward distance only while
    ''' EngineRun is true.
    ''' </summary>
    Private Function DataToFP1IgnoreSM(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FPPoint()
        Dim ret() As FPPoint = Nothing
        Dim ret1() As FPPoint = Nothing

        Try
            ' MinDistance is compared with IO sums, so it is in the same units as the values
            ' GetIOValue returns.
            Dim minDistance As UInt32 = Terminal.MinDistance
            ' MinStand is in minutes: a MinStand of 5 gives a 5-minute window for both
            ' look-aheads.
            Dim minStand As TimeSpan = New TimeSpan(0, Terminal.MinStand, 0)
            Dim NoOfPoints As UInt32 = 0
            Dim ptStand As FPPoint = New FPPoint
            Dim ptRun As FPPoint = New FPPoint
            ' Holds the calendar day being processed, so that a later record on a new day triggers
            ' the midnight split.
            Dim lastDate As Date = Records(0).DateTime.Date
            Dim dist As UInt32
            Dim io266 As Boolean
            Dim ioName As UShort
            ' For any other terminal type, ioName stays 0 and GetIOValue is asked for IO 0.
            If Terminal.Tip = TerminalsType.FM Then
                ioName = 199
            ElseIf Terminal.Tip = TerminalsType.RT Then
                ioName = 77
            End If
            ' Opening state: a one-tick StandTime marks an open stand. Otherwise StandTime stays
            ' zero, which marks an open run starting at the first record.
            If Records(0).Speed = 0 Then
                ptStand.AVL = Records(0)
                ptStand.AVL.DateTime = ResetSec(ptStand.AVL.DateTime)
                ptStand.StandTime = New TimeSpan(1)
            Else
                ptRun.AVL = Records(0)
                ptRun.AVL.DateTime = ResetSec(ptRun.AVL.DateTime)
                ptRun.Distance = 0
            End If
            ' With a single record the loop body never runs, and only the closing block after the
            ' loop produces output.
            For i As UInt32 = 1 To Records.Length - 1
                ' Crossing midnight closes the open segment at the day boundary and reopens a new
                ' one at 00:00 of the new day.
                If lastDate < Records(i).DateTime.Date Then
                    lastDate = Records(i).DateTime.Date

                    If ptStand.StandTime > New TimeSpan(0) Then

                        ReDim Preserve ret(NoOfPoints)
                        ' The stand ends exactly at midnight: a stand opened at 22:40 gets
                        ' 01:20:00 when the next record is dated the following day.
                        ptStand.StandTime = Records(i).DateTime.Date - ptStand.AVL.DateTime
                        ret(NoOfPoints) = ptStand
                        ptStand.StandTime = New TimeSpan(0)
                        NoOfPoints += 1
                    Else
                        ' A run crossing midnight is stored and then followed by a point that
                        ' carries only the previous day's last record, marking where the run
                        ' ended.
                        ReDim Preserve ret(NoOfPoints)
                        ' The first record of the new day adds its own IO value to the closing
                        ' trip unless the new trip counts it below. IndCorOdo is a percent
                        ' correction: 1000 with IndCorOdo 5 gives 1050.
                        If Not (Records(i).Speed > 0 AndAlso EngineRun(Terminal, Records(i))) Then
                            ptRun.Distance += Records(i).GetIOValue(ioName)
                        End If
                        ptRun.Distance = ptRun.Distance * ((100 + Terminal.IndCorOdo) / 100)

                        ret(NoOfPoints) = ptRun
                        ptRun.Distance = 0
                        NoOfPoints += 1
                        ReDim Preserve ret(NoOfPoints)
                        ' Records(i - 1) is the last record of the old day; i is at least 1 here,
                        ' so the index stays valid.
                        ret(NoOfPoints).AVL = Records(i - 1)
                        NoOfPoints += 1
                    End If

                    ' The new day's segment opens at midnight (DateTime.Date) rather than at the
                    ' record's own time, so no gap is left between days.
                    If Records(i).Speed = 0 Then
                        ptStand.AVL = Records(i)
                        ptStand.AVL.DateTime = ptStand.AVL.DateTime.Date
                        ptStand.StandTime = New TimeSpan(1)

                    Else
                        ptRun.AVL = Records(i)
                        ptRun.AVL.DateTime = ptRun.AVL.DateTime.Date
                        ptRun.Distance = 0
                    End If
                End If
                io266 = EngineRun(Terminal, Records(i))

                Select Case Records(i).Speed
                    Case 0
                        ' Only a run can become a stand. The look-ahead scans forward until it
                        ' finds a moving record, reaches a record at least minStand after record
                        ' i, or hits the end of the array.
                        If ptStand.StandTime = New TimeSpan(0) Then
                            Dim counter = i
                            Dim allstand = True
                            While counter <> Records.Length - 1
                                counter += 1
                                If Records(counter).Speed > 0 Then
                                    allstand = False
                                    Exit While
                                End If
                                ' Example with a 5-minute minStand: from 10:00, zero speeds at
                                ' 10:02 and 10:06 stop the scan at 10:06 with allstand still True.
                                ' A speed at 10:03 would set it False.
                                If Records(counter).DateTime - Records(i).DateTime >= minStand Then
                                    Exit While
                                End If
                            End While
                            ' A confirmed stand closes the run with this record's IO value added
                            ' and the correction applied. The stand is then opened at record i.
                            If allstand Then

                                ReDim Preserve ret(NoOfPoints)
                                ptRun.Distance += Records(i).GetIOValue(ioName)
                                ptRun.Distance = ptRun.Distance * ((100 + Terminal.IndCorOdo) / 100)
                                ret(NoOfPoints) = ptRun
                                ptRun.Distance = 0
                                NoOfPoints += 1
                                ptStand.AVL = Records(i)
                                ptStand.AVL.DateTime = ResetSec(ptStand.AVL.DateTime)
                                ptStand.StandTime = New TimeSpan(1)
                            Else
                                ptRun.Distance += Records(i).GetIOValue(ioName)
                            End If
                        End If
                    ' Moving records while EngineRun is false fall through both branches, so they
                    ' neither end a stand nor add distance.
                    Case Is > 0
                        If io266 Then
                            ' While a stand is open, a moving record only ends it if the IO sum
                            ' ahead exceeds minDistance before minStand has passed.
                            If ptStand.StandTime <> New TimeSpan(0) Then

                                dist = 0
                                Dim counter = i
                                While True
                                    ' The sum starts with record i's own value. Example with
                                    ' minDistance 300: values 120, 150 and 90 reach 360 on the
                                    ' third record and stop the loop.
                                    dist += Records(counter).GetIOValue(ioName)
                                    counter += 1
                                    ' The bounds test is checked before Records(counter) is read,
                                    ' so the scan stops cleanly once the last record's value has
                                    ' been added.
                                    If dist > minDistance OrElse counter > Records.Length - 1 OrElse Records(counter).DateTime - Records(i).DateTime >= minStand Then
                                        Exit While
                                    End If
                                End While
                                ' When the sum stays at or below minDistance, nothing changes: the
                                ' stand stays open and record i adds nothing to any distance.
                                If dist > minDistance Then

                                    ReDim Preserve ret(NoOfPoints)
                                    ' The stand lasts from its start until this moving record, and
                                    ' StandTime is then cleared so that the next zero-speed record
                                    ' can begin a new look-ahead.
                                    ptStand.StandTime = ResetSec(Records(i).DateTime) - ptStand.AVL.DateTime
                                    ret(NoOfPoints) = ptStand
                                    NoOfPoints += 1
                                    ptStand.StandTime = New TimeSpan(0)
                                    ptRun.AVL = Records(i)
                                    ptRun.AVL.DateTime = ResetSec(ptRun.AVL.DateTime)
                                    ptRun.Distance += Records(i).GetIOValue(ioName)

                                End If

                            Else
                                ' An open run simply accumulates each moving record's IO value.
                                ptRun.Distance += Records(i).GetIOValue(ioName)
                            End If
                        End If
                End Select
            Next
            ' An open stand at the end lasts until the last record's timestamp, and no end marker
            ' follows it.
            If ptStand.StandTime <> New TimeSpan(0) Then
                ReDim Preserve ret(NoOfPoints)
                ptStand.StandTime = Records(Records.Length - 1).DateTime - ptStand.AVL.DateTime
                ret(NoOfPoints) = ptStand
            Else
                ' An open run at the end gets the correction applied and is followed by a point
                ' holding only the last record.
                ReDim Preserve ret(NoOfPoints)
                ptRun.Distance = ptRun.Distance * ((100 + Terminal.IndCorOdo) / 100)
                ret(NoOfPoints) = ptRun
                NoOfPoints += 1
                ReDim Preserve ret(NoOfPoints)
                ret(NoOfPoints).AVL = Records(Records.Length - 1)
            End If

            ' The result is copied to ret1 only after every step has succeeded, so a failure
            ' part-way returns Nothing rather than a partial array.
            ret1 = ret
        Catch ex As Exception
            SendError("DataToFP1", ex)
        End Try
        Return ret1
    End Function

    ''' <summary>
    ''' Same segment logic and midnight split, but run distance comes from GetFMSDistance between
    ''' two records instead of summed IO values. A zero-speed record with EngineRun false opens a
    ''' stand at once, without any look-ahead.
    ''' </summary>
    Private Function DataToFP1FMS(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FPPoint()
        Dim ret() As FPPoint = Nothing
        Dim ret1() As FPPoint = Nothing

        Try
            Dim minDistance As UInt32 = Terminal.MinDistance
            Dim minStand As TimeSpan = New TimeSpan(0, Terminal.MinStand, 0)
            Dim NoOfPoints As UInt32 = 0
            Dim ptStand As New FPPoint
            Dim ptRun As New FPPoint
            Dim lastDate As Date = Records(0).DateTime.Date
            If Records(0).Speed = 0 Then
                ptStand.AVL = Records(0)
                ptStand.AVL.DateTime = ResetSec(ptStand.AVL.DateTime)
                ptStand.StandTime = New TimeSpan(1)
            Else
                ptRun.AVL = Records(0)
                ptRun.AVL.DateTime = ResetSec(ptRun.AVL.DateTime)
                ptRun.Distance = 0
                ' ptStand.AVL is set even when the data starts moving, because a run's distance is
                ' later measured from ptStand.AVL.
                ptStand.AVL = Records(0)
            End If
            For i = 1 To Records.Length - 1
                If lastDate < Records(i).DateTime.Date Then
                    lastDate = Records(i).DateTime.Date

                    If ptStand.StandTime > New TimeSpan(0) Then

                        ReDim Preserve ret(NoOfPoints)
                        ptStand.StandTime = Records(i).DateTime.Date - ptStand.AVL.DateTime
                        ret(NoOfPoints) = ptStand
                        ptStand.StandTime = New TimeSpan(0)
                        NoOfPoints += 1
                    Else
                        ReDim Preserve ret(NoOfPoints)
                        ' A run split at midnight is measured from its own start record to the old
                        ' day's last record.
                        ptRun.Distance = GetFMSDistance(ptRun.AVL, Records(i - 1), Terminal)
                        ret(NoOfPoints) = ptRun
                        NoOfPoints += 1
                        ReDim Preserve ret(NoOfPoints)
                        ret(NoOfPoints).AVL = Records(i - 1)
                        NoOfPoints += 1
                    End If

                    If Records(i).Speed = 0 Then
                        ptStand.AVL = Records(i)
                        ptStand.AVL.DateTime = ptStand.AVL.DateTime.Date
                        ptStand.StandTime = New TimeSpan(1)

                    Else
                        ptRun.AVL = Records(i)
                        ptRun.AVL.DateTime = ptRun.AVL.DateTime.Date
                        ptRun.Distance = 0
                        ' The day's first record also becomes ptStand.AVL, which serves as the
                        ' distance origin for the run that starts at midnight.
                        ptStand.AVL = Records(i)
                    End If
                End If

                Dim record = EngineRun(Terminal, Records(i))
                Select Case Records(i).Speed
                    Case 0
                        ' A zero-speed record with EngineRun false immediately ends an open run.
                        If Not record Then
                            If ptStand.StandTime = New TimeSpan(0) Then

                                ReDim Preserve ret(NoOfPoints)
                                ' ptStand.AVL still holds the record that opened the previous
                                ' stand, or the day's first record, so the run's distance is
                                ' measured from there to record i.
                                ptRun.Distance = GetFMSDistance(ptStand.AVL, Records(i), Terminal)
                                ret(NoOfPoints) = ptRun
                                NoOfPoints += 1
                                ptStand.AVL = Records(i)
                                ptStand.AVL.DateTime = ResetSec(ptStand.AVL.DateTime)
                                ptStand.StandTime = New TimeSpan(1)
                            End If
                        Else
                            ' When EngineRun is true at zero speed, the same look-ahead as in the
                            ' IO variants decides. A halt that is not confirmed adds nothing,
                            ' because distance is taken between endpoints.
                            If ptStand.StandTime = New TimeSpan(0) Then
                                Dim counter = i
                                Dim allstand = True
                                While counter <> Records.Length - 1
                                    counter += 1
                                    If Records(counter).Speed > 0 Then
                                        allstand = False
                                        Exit While
                                    End If
                                    If Records(counter).DateTime - Records(i).DateTime >= minStand Then
                                        Exit While
                                    End If
                                End While
                                If allstand Then

                                    ReDim Preserve ret(NoOfPoints)
                                    ptRun.Distance = GetFMSDistance(ptStand.AVL, Records(i), Terminal)
                                    ret(NoOfPoints) = ptRun
                                    NoOfPoints += 1
                                    ptStand.AVL = Records(i)
                                    ptStand.AVL.DateTime = ResetSec(ptStand.AVL.DateTime)
                                    ptStand.StandTime = New TimeSpan(1)
                                End If
                            End If
                        End If
                    Case Is > 0
                        If record Then
                            If ptStand.StandTime <> New TimeSpan(0) Then

                                ' counter ends on the first record at least minStand after i, or
                                ' on the last record of the array. The distance across that window
                                ' decides whether the stand ends.
                                Dim counter = i
                                While counter <> Records.Length - 1
                                    counter += 1

                                    If Records(counter).DateTime - Records(i).DateTime >= minStand Then
                                        Exit While
                                    End If
                                End While
                                ' Example with minDistance 300: a GetFMSDistance of 450 between
                                ' record i and the window end closes the stand, while 200 keeps it
                                ' open.
                                Dim dist = GetFMSDistance(Records(i), Records(counter), Terminal)
                                If dist > minDistance Then
                                    ReDim Preserve ret(NoOfPoints)
                                    ptStand.StandTime = ResetSec(Records(i).DateTime) - ptStand.AVL.DateTime
                                    ret(NoOfPoints) = ptStand
                                    NoOfPoints += 1
                                    ptStand.StandTime = New TimeSpan(0)
                                    ' The run's start is recorded, but its distance is computed
                                    ' later from ptStand.AVL when the run closes.
                                    ptRun.AVL = Records(i)
                                    ptRun.AVL.DateTime = ResetSec(ptRun.AVL.DateTime)


                                End If
                            End If
                        End If
                End Select
            Next
            ' As in the IO variant, an open stand runs to the last record with no end marker after
            ' it.
            If ptStand.StandTime <> New TimeSpan(0) Then
                ReDim Preserve ret(NoOfPoints)
                ptStand.StandTime = Records(Records.Length - 1).DateTime - ptStand.AVL.DateTime
                ret(NoOfPoints) = ptStand
            Else

                ReDim Preserve ret(NoOfPoints)
                ' The final run is measured from ptStand.AVL to the last record, and is then
                ' followed by an end marker holding that record.
                ptRun.Distance = GetFMSDistance(ptStand.AVL, Records(Records.Length - 1), Terminal)
                ret(NoOfPoints) = ptRun
                NoOfPoints += 1
                ReDim Preserve ret(NoOfPoints)
                ret(NoOfPoints).AVL = Records(Records.Length - 1)
            End If

            ret1 = ret
        Catch ex As Exception
            SendError("DataToFP1FMS", ex)
        End Try
        Return ret1
    End Function

    ''' <summary>
    ''' Same as DataToFP1FMS, except that a zero-speed record always goes through the look-ahead,
    ''' whatever EngineRun returns. The result of EngineRun is used only when deciding whether a
    ''' moving record ends a stand.
    ''' </summary>
    Private Function DataToFP1FMSIgnoreSM(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FPPoint()
        Dim ret() As FPPoint = Nothing
        Dim ret1() As FPPoint = Nothing

        Try
            Dim minDistance As UInt32 = Terminal.MinDistance
            Dim minStand As TimeSpan = New TimeSpan(0, Terminal.MinStand, 0)
            Dim NoOfPoints As UInt32 = 0
            Dim ptStand As New FPPoint
            Dim ptRun As New FPPoint
            Dim lastDate As Date = Records(0).DateTime.Date
            If Records(0).Speed = 0 Then
                ptStand.AVL = Records(0)
                ptStand.AVL.DateTime = ResetSec(ptStand.AVL.DateTime)
                ptStand.StandTime = New TimeSpan(1)
            Else
                ptRun.AVL = Records(0)
                ptRun.AVL.DateTime = ResetSec(ptRun.AVL.DateTime)
                ptRun.Distance = 0
                ptStand.AVL = Records(0)
            End If
            For i As UInt32 = 1 To Records.Length - 1
                If lastDate < Records(i).DateTime.Date Then
                    lastDate = Records(i).DateTime.Date

                    If ptStand.StandTime > New TimeSpan(0) Then

                        ReDim Preserve ret(NoOfPoints)
                        ptStand.StandTime = Records(i).DateTime.Date - ptStand.AVL.DateTime
                        ret(NoOfPoints) = ptStand
                        ptStand.StandTime = New TimeSpan(0)
                        NoOfPoints += 1
                    Else
                        ReDim Preserve ret(NoOfPoints)
                        ptRun.Distance = GetFMSDistance(ptRun.AVL, Records(i - 1), Terminal)
                        ret(NoOfPoints) = ptRun
                        NoOfPoints += 1
                        ReDim Preserve ret(NoOfPoints)
                        ret(NoOfPoints).AVL = Records(i - 1)
                        NoOfPoints += 1
                    End If

                    If Records(i).Speed = 0 Then
                        ptStand.AVL = Records(i)
                        ptStand.AVL.DateTime = ptStand.AVL.DateTime.Date
                        ptStand.StandTime = New TimeSpan(1)

                    Else
                        ptRun.AVL = Records(i)
                        ptRun.AVL.DateTime = ptRun.AVL.DateTime.Date
                        ptRun.Distance = 0
                        ptStand.AVL = Records(i)
                    End If
                End If
                Dim record = EngineRun(Terminal, Records(i))
                Select Case Records(i).Speed
                    Case 0
                        ' An open stand is left alone here. Only an open run can be turned into a
                        ' stand.
                        If ptStand.StandTime = New TimeSpan(0) Then
                            Dim counter = i
                            Dim allstand = True
                            While counter <> Records.Length - 1
                                counter += 1
                                If Records(counter).Speed > 0 Then
                                    allstand = False
                                    Exit While
                                End If
                                If Records(counter).DateTime - Records(i).DateTime >= minStand Then
                                    Exit While
                                End If
                            End While
                            ' A halt that is not confirmed adds nothing, because the run's
                            ' distance is taken between its endpoints when it closes.
                            If allstand Then

                                ReDim Preserve ret(NoOfPoints)
                                ptRun.Distance = GetFMSDistance(ptStand.AVL, Records(i), Terminal)
                                ret(NoOfPoints) = ptRun
                                NoOfPoints += 1
                                ptStand.AVL = Records(i)
                                ptStand.AVL.DateTime = ResetSec(ptStand.AVL.DateTime)
                                ptStand.StandTime = New TimeSpan(1)
                            End If
                        End If
                    Case Is > 0
                        If record Then
                            If ptStand.StandTime <> New TimeSpan(0) Then

                                Dim counter = i
                                ' The window search has no speed test, so counter always advances
                                ' to the minStand boundary or to the array end.
                                While counter <> Records.Length - 1
                                    counter += 1

                                    If Records(counter).DateTime - Records(i).DateTime >= minStand Then
                                        Exit While
                                    End If
                                End While
                                ' If record i is the last record, counter stays equal to i, and
                                ' the distance is taken from a record to itself.
                                Dim dist = GetFMSDistance(Records(i), Records(counter), Terminal)
                                If dist > minDistance Then
                                    ReDim Preserve ret(NoOfPoints)
                                    ptStand.StandTime = ResetSec(Records(i).DateTime) - ptStand.AVL.DateTime
                                    ret(NoOfPoints) = ptStand
                                    NoOfPoints += 1
                                    ptStand.StandTime = New TimeSpan(0)
                                    ptRun.AVL = Records(i)
                                    ptRun.AVL.DateTime = ResetSec(ptRun.AVL.DateTime)
                                End If
                            End If
                        End If
                End Select
            Next
            If ptStand.StandTime <> New TimeSpan(0) Then
                ReDim Preserve ret(NoOfPoints)
                ptStand.StandTime = Records(Records.Length - 1).DateTime - ptStand.AVL.DateTime
                ret(NoOfPoints) = ptStand
            Else

                ReDim Preserve ret(NoOfPoints)
                ' The closing run is measured from ptStand.AVL, matching how runs are measured
                ' inside the loop.
                ptRun.Distance = GetFMSDistance(ptStand.AVL, Records(Records.Length - 1), Terminal)
                ret(NoOfPoints) = ptRun
                NoOfPoints += 1
                ReDim Preserve ret(NoOfPoints)
                ret(NoOfPoints).AVL = Records(Records.Length - 1)
            End If

            ret1 = ret
        Catch ex As Exception
            ' Errors are reported under the same name as DataToFP1FMS.
            SendError("DataToFP1FMS", ex)
        End Try
        Return ret1
    End Function

    ''' <summary>
    ''' IO-summed distance like DataToFP1IgnoreSM, but with no midnight split, so one segment can
    ''' span several days. A zero-speed record with EngineRun false opens a stand at once, as in
    ''' DataToFP1FMS.
    ''' </summary>
    Private Function DataToFP2(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FPPoint()
        Dim ret() As FPPoint = Nothing
        Dim ret1() As FPPoint = Nothing

        Try
            Dim minDistance As UInt32 = Terminal.MinDistance
            Dim minStand As TimeSpan = New TimeSpan(0, Terminal.MinStand, 0)
            Dim NoOfPoints As UInt32 = 0
            Dim ptStand As New FPPoint
            Dim ptRun As New FPPoint

            Dim dist As UInt32
            Dim ioName As UShort
            If Terminal.Tip = TerminalsType.FM Then
                ioName = 199
            ElseIf Terminal.Tip = TerminalsType.RT Then
                ioName = 77
            End If

            If Records(0).Speed = 0 Then
                ptStand.AVL = Records(0)
                ptStand.AVL.DateTime = ResetSec(ptStand.AVL.DateTime)
                ptStand.StandTime = New TimeSpan(1)
            Else
                ptRun.AVL = Records(0)
                ptRun.AVL.DateTime = ResetSec(ptRun.AVL.DateTime)
                ptRun.Distance = 0
            End If


            ' With no lastDate handling, no end-marker points appear inside the array; only the
            ' closing block adds one.
            For i As Integer = 1 To Records.Length - 1

                Dim record = EngineRun(Terminal, Records(i))
                Select Case Records(i).Speed
                    Case 0
                        ' With EngineRun false, a zero-speed record ends the run immediately,
                        ' adding its own IO value before the correction is applied.
                        If Not record Then
                            If ptStand.StandTime = New TimeSpan(0) Then

                                ReDim Preserve ret(NoOfPoints)
                                ptRun.Distance += Records(i).GetIOValue(ioName)
                                ptRun.Distance = ptRun.Distance * ((100 + Terminal.IndCorOdo) / 100)
                                ret(NoOfPoints) = ptRun
                                NoOfPoints += 1
                                ptStand.AVL = Records(i)
                                ptStand.AVL.DateTime = ResetSec(ptStand.AVL.DateTime)
                                ptStand.StandTime = New TimeSpan(1)
                            End If
                        Else
                            If ptStand.StandTime = New TimeSpan(0) Then
                                Dim timeIfPark As TimeSpan = New TimeSpan(0)
                                Dim counter = i
                                Dim allstand = True
                                While counter <> Records.Length - 1
                                    counter += 1
                                    If Records(counter).Speed > 0 Then
                                        allstand = False
                                        Exit While
                                    End If
                                    If Records(counter).DateTime - Records(i).DateTime >= minStand Then
                                        Exit While
                                    End If
                                End While
                                ' If the halt is not confirmed, its IO value joins the run. The
                                ' run is stored only once a stand is confirmed.
                                If allstand Then

                                    ReDim Preserve ret(NoOfPoints)
                                    ptRun.Distance += Records(i).GetIOValue(ioName)
                                    ptRun.Distance = ptRun.Distance * ((100 + Terminal.IndCorOdo) / 100)
                                    ret(NoOfPoints) = ptRun
                                    NoOfPoints += 1
                                    ptStand.AVL = Records(i)
                                    ptStand.AVL.DateTime = ResetSec(ptStand.AVL.DateTime)
                                    ptStand.StandTime = New TimeSpan(1)
                                Else
                                    ptRun.Distance += Records(i).GetIOValue(ioName)
                                End If
                            End If
                        End If
                    Case Is > 0
                        If record Then
                            If ptStand.StandTime <> New TimeSpan(0) Then

                                dist = 0
                                Dim counter = i
                                While True
                                    dist += Records(counter).GetIOValue(ioName)
                                    counter += 1
                                    ' The bounds test ends the sum once the last record's value
                                    ' is added.
                                    If dist > minDistance OrElse counter > Records.Length - 1 OrElse Records(counter).DateTime - Records(i).DateTime >= minStand Then
                                        Exit While
                                    End If
                                End While
                                ' A confirmed start replaces the run distance with record i's own
                                ' value, so the new run begins from that value rather than from
                                ' leftovers.
                                If dist > minDistance Then

                                    ReDim Preserve ret(NoOfPoints)
                                    ptStand.StandTime = ResetSec(Records(i).DateTime) - ptStand.AVL.DateTime
                                    ret(NoOfPoints) = ptStand
                                    NoOfPoints += 1
                                    ptStand.StandTime = New TimeSpan(0)
                                    ptRun.AVL = Records(i)
                                    ptRun.AVL.DateTime = ResetSec(ptRun.AVL.DateTime)
                                    ptRun.Distance = Records(i).GetIOValue(ioName)
                                Else
                                    ptRun.Distance += Records(i).GetIOValue(ioName)
                                End If

                            Else
                                ptRun.Distance += Records(i).GetIOValue(ioName)
                            End If
                        End If
                End Select
            Next
            ' The final open segment closes as in the other variants: a stand runs to the last
            ' record, while a run is corrected and followed by an end marker.
            If ptStand.StandTime <> New TimeSpan(0) Then
                ReDim Preserve ret(NoOfPoints)
                ptStand.StandTime = Records(Records.Length - 1).DateTime - ptStand.AVL.DateTime
                ret(NoOfPoints) = ptStand
            Else

                ReDim Preserve ret(NoOfPoints)
                ptRun.Distance = ptRun.Distance * ((100 + Terminal.IndCorOdo) / 100)
                ret(NoOfPoints) = ptRun
                NoOfPoints += 1
                ReDim Preserve ret(NoOfPoints)
                ret(NoOfPoints).AVL = Records(Records.Length - 1)
            End If
            ret1 = ret
        Catch ex As Exception
            ' Failures are reported under this function's own name, and Nothing is returned.
            SendError("DataToFP2", ex)
        End Try
        Return ret1
    End Function

#End Region

#End Region

#End Region

End Class
