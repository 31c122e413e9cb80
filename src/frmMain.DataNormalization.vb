' Post-processes one terminal's AVL records for reports, treating the array as chronological by
' index. NormalizeFuelData can compute the fuel channel from an expression. It then averages the
' edges of level jumps that persist while the vehicle is slow. Finally it rebuilds each run
' between jumps or midnights as a staircase falling at that run's average drop. NormalizeData
' holds configured IO channels inside min/max ranges by carrying the last valid value forward.
' DataToFP1DN turns the records into alternating trip and stand entries cut at midnight, spanning
' the form's report date range. Each function reports exceptions through SendError and then
' returns Nothing.
Imports System.Math
Imports System.Data.OleDb
Imports BSE.Windows.Forms
Imports FunctionEvaluation
Imports GMap.NET

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two passes over the fuel channel Terminal.FuelLevel, plus an optional first step that
    ''' computes the channel. The first pass edits record values in place. The second pass builds
    ''' the smoothed series in MaximOrd and copies it back into the records. Empty input fails at
    ''' Records(0) and returns Nothing through the catch block.
    ''' </summary>
    Private Function NormalizeFuelData(ByVal Records As AVLRecord(), ByVal Terminal As TerminalInfoCL) As AVLRecord()
        Dim r As AVLRecord()
        Dim FuelSum As Long
        Dim FuelCounts As UInt16
        Dim MaximOrd As Double()
        Dim MaximOrdAparente As Double
        Dim I As UInt32
        Dim FLMax As UInt16
        Dim FuelDif As Int16
        Dim DateN As Date
        Dim FSt As Int32
        Dim FSp As Int32
        Dim NrValMedie As Byte
        Dim NrValNorm As Byte
        Dim PragIgnoraDif As UInt16
        Dim j As Int32
        Dim FuelMedie As UInt32
        Dim nr As Byte
        Dim Terminare As Boolean
        Dim F As Int32
        Dim fel As String
        Dim nrvaln As Integer
        Dim InterVals As Int32
        Dim InterSum As Int32
        Dim m As UInt32
        Dim n As Int32
        Dim FS As Int32

        Try
            r = Nothing
            NrValMedie = Terminal.NrValMedie
            NrValNorm = Terminal.NrValNorm
            PragIgnoraDif = Terminal.PragIgnoraDif
            FLMax = Terminal.FuelLevel
            ' Ids of 265 and above are computed rather than read. Each record gets a new IO
            ' element whose value comes from the terminal's expression. Without an expression the
            ' function stops and returns Nothing.
            If FLMax >= 265 Then
                fel = GetIOElemFunction(FLMax, Terminal.Id)
                If String.IsNullOrEmpty(fel) Then Return Nothing

                For FS = 0 To Records.Length - 1
                    nrvaln = If(Records(FS).IoElem Is Nothing, 0, Records(FS).IoElem.Length)
                    ' ReDim takes an upper bound, so the array grows by exactly one slot. A record
                    ' with no IO elements ends up with a one-element array.
                    ReDim Preserve Records(FS).IoElem(nrvaln)
                    Records(FS).IoElem(nrvaln).Id = FLMax
                    Records(FS).IoElem(nrvaln).Value = ApplyFunction(0, fel, Records(FS)).Result
                Next
            End If

            ' First pass: FSt carries the previous value after any adjustment, so each difference
            ' is measured against the corrected series.
            DateN = Records(0).DateTime.Date
            FSt = Records(0).GetIOValue(FLMax)
            For FS = 1 To Records.Length - 1
                FSp = Records(FS).GetIOValue(FLMax)
                ' A difference outside the Int16 range raises an overflow, which ends in the catch
                ' block.
                FuelDif = CType(FSp - FSt, Int16)
                If Records(FS).DateTime.Date > DateN Then
                    DateN = Records(FS).DateTime.Date
                    ' A rise across midnight is never kept. For example, 40 at 23:59 and 55 at
                    ' 00:01 becomes 40, 40.
                    If FSp > FSt Then
                        Records(FS).SetIOValue(FLMax, FSt)
                        FSp = FSt
                        FuelDif = 0
                    End If
                Else
                    If Math.Abs(FuelDif) >= PragIgnoraDif Then
                        ' Jumps are examined only when the previous, current or next record has
                        ' speed 1 or less. On the last record the "next" record is the record
                        ' itself.
                        If Not (Records(FS - 1).Speed > 1 And Records(FS).Speed > 1 And Records(Math.Min(FS + 1, Records.Length - 1)).Speed > 1) Then
                            Terminare = True
                            InterSum = 0
                            ' After step j the running sum equals R[FS+j+1] - R[FS-1-j], a window
                            ' that widens on both sides. With threshold 10 and values 50, 50, 80,
                            ' 52, step 0 gives 52-50=2, which is below 10. The spike is treated as
                            ' a glitch and left for the second pass. The bound keeps every index
                            ' inside the array. On the last record the loop does not run, so the
                            ' jump counts as confirmed.
                            For j = 0 To Math.Min(NrValNorm, Math.Min(FS - 1, Records.Length - FS - 2))
                                InterSum += Records(FS + j + 1).GetIOValue(FLMax) - Records(FS + j).GetIOValue(FLMax) + Records(FS - j).GetIOValue(FLMax) - Records(FS - 1 - j).GetIOValue(FLMax)
                                If Math.Abs(InterSum) < PragIgnoraDif Then
                                    Terminare = False
                                    Exit For
                                End If
                            Next
                            ' For a confirmed jump, the current value becomes the mean of up to
                            ' NrValMedie values from FS onward. The previous record becomes the
                            ' mean of up to NrValMedie values before it.
                            If Terminare Then
                                InterSum = 0
                                nr = 0
                                For m = FS To Math.Min(FS + NrValMedie - 1, Records.Length - 1)
                                    InterSum += Records(m).GetIOValue(FLMax)
                                    nr += 1
                                Next
                                FSp = CType(InterSum / nr, Int64)
                                Records(FS).SetIOValue(FLMax, FSp)

                                InterSum = 0
                                nr = 0
                                For n = Math.Max(FS - NrValMedie, 0) To FS - 1
                                    InterSum += Records(n).GetIOValue(FLMax)
                                    nr += 1
                                Next
                                Records(FS - 1).SetIOValue(FLMax, CType(InterSum / nr, Int64))
                            End If
                        End If
                    End If
                End If
                FSt = FSp
            Next FS

            ' Second pass: FuelMedie marks the index where the current run started. FuelSum and
            ' FuelCounts collect the run's nonzero step changes.
            DateN = Records(0).DateTime.Date 'reset
            FuelMedie = 0
            FSt = Records(0).GetIOValue(FLMax)
            ReDim MaximOrd(Records.Length - 1)
            MaximOrd(0) = FSt
            For FS = 1 To Records.Length - 1
                FSp = Records(FS).GetIOValue(FLMax)
                FuelDif = CType(FSp - FSt, Int16)
                MaximOrd(FS) = FSp
                If Records(FS).DateTime.Date > DateN Then
                    DateN = Records(FS).DateTime.Date
                    ' This is the run's average step. It is used only when the net change is
                    ' negative and at least one step was counted; otherwise it is 0 and the run
                    ' stays flat. IIf evaluates both branches, but the division is in Double, so a
                    ' zero count gives no exception.
                    MaximOrdAparente = IIf(FuelSum >= 0 Or FuelCounts = 0, 0, FuelSum / FuelCounts)
                    InterVals = Records(FuelMedie + 1).GetIOValue(FLMax)
                    ' Rebuilds indices FuelMedie+1 to FS-1 from MaximOrd(FuelMedie). A sample
                    ' steps down by the average only when its raw value differs from the previous
                    ' raw value. Example: raw 100, 100, 98, 98, 95 gives steps -2 and -3, an
                    ' average of -2.5, and the staircase 100, 100, 97.5, 97.5, 95.
                    For I = FuelMedie + 1 To FS - 1
                        F = Records(I).GetIOValue(FLMax)
                        If F - InterVals <> 0 Then
                            MaximOrd(I) = MaximOrd(I - 1) + MaximOrdAparente
                        Else
                            MaximOrd(I) = MaximOrd(I - 1)
                        End If
                        InterVals = F
                    Next
                    FuelMedie = FS
                    FuelSum = 0
                    FuelCounts = 0
                Else

                    ' Small changes, or any change while all three records exceed speed 1, count
                    ' as ordinary consumption. Zero steps are not counted, so idle periods do not
                    ' dilute the average.
                    If Not Math.Abs(FuelDif) >= PragIgnoraDif OrElse (Records(FS - 1).Speed > 1 And Records(FS).Speed > 1 And Records(Math.Min(FS + 1, Records.Length - 1)).Speed > 1) Then
                        If FuelDif <> 0 Then
                            FuelSum += FuelDif
                            FuelCounts += 1
                        End If
                    Else
                        Terminare = True
                        InterSum = 0
                        For j = 0 To Math.Min(NrValNorm, Math.Min(FS - 1, Records.Length - FS - 2))
                            InterSum += Records(FS + j + 1).GetIOValue(FLMax) - Records(FS + j).GetIOValue(FLMax) + Records(FS - j).GetIOValue(FLMax) - Records(FS - 1 - j).GetIOValue(FLMax)
                            If Math.Abs(InterSum) < PragIgnoraDif Then
                                Terminare = False
                                ' A large change that the widening window cancels is still added
                                ' to the run's sum.
                                FuelSum += FuelDif
                                FuelCounts += 1
                                Exit For
                            End If
                        Next
                        ' A confirmed jump closes the run at FS. MaximOrd(FS) keeps its raw value
                        ' and becomes the base of the next run.
                        If Terminare Then
                            MaximOrdAparente = IIf(FuelSum >= 0 Or FuelCounts = 0, 0, FuelSum / FuelCounts)
                            InterVals = Records(FuelMedie + 1).GetIOValue(FLMax)
                            For I = FuelMedie + 1 To FS - 1
                                F = Records(I).GetIOValue(FLMax)
                                If F - InterVals <> 0 Then
                                    MaximOrd(I) = MaximOrd(I - 1) + MaximOrdAparente
                                Else
                                    MaximOrd(I) = MaximOrd(I - 1)
                                End If
                                InterVals = F
                            Next
                            FuelSum = 0
                            FuelCounts = 0
                            FuelMedie = FS
                        End If
                    End If
                End If
                FSt = FSp
            Next FS

            ' After the loop, FS equals Records.Length, so this closes the final run up to the
            ' last record. The guard prevents reading past the array when the last boundary fell
            ' on the last record.
            MaximOrdAparente = IIf(FuelSum >= 0 Or FuelCounts = 0, 0, FuelSum / FuelCounts)
            If FuelMedie + 1 < FS Then
                InterVals = Records(FuelMedie + 1).GetIOValue(FLMax)
                For I = FuelMedie + 1 To FS - 1
                    F = Records(I).GetIOValue(FLMax)
                    If F - InterVals <> 0 Then
                        MaximOrd(I) = MaximOrd(I - 1) + MaximOrdAparente
                    Else
                        MaximOrd(I) = MaximOrd(I - 1)
                    End If
                    InterVals = F
                Next
            End If

            ReDim r(Records.Length - 1)
            For FS = 0 To Records.Length - 1
                r(FS) = Records(FS)
                ' Each Double is converted to Int64 with VB rounding, so half-values go to the
                ' nearest even number.
                r(FS).SetIOValue(FLMax, CType(MaximOrd(FS), Int64))
            Next
            MaximOrd = Nothing
            NormFuelLevelFlag = True
            Return r

        Catch ex As Exception
            SendError("NormalizeFuelData", ex)
        End Try

    End Function

    ''' <summary>
    ''' For each IO id in Terminal.ExtraSave, uses the first matching terminal-specific range from
    ''' NormDataCustArray. If there is none, it uses the first matching entry in NormDataComArray
    ''' for that terminal type. The records are changed in place and the same array is returned.
    ''' </summary>
    Private Function NormalizeData(ByVal Records As AVLRecord(), ByVal Terminal As TerminalInfoCL) As AVLRecord()
        Dim Found As Boolean
        Dim MinVal As Int32
        Dim MaxVal As Int32
        Dim ValBef As Int32
        Dim I As Int32
        Dim ValPoz As Int32
        Dim J As Int32
        Dim BitPos As Byte


        Try

            ' The bit position from the terminal's model is handed to ComIOModel together with an
            ' entry's ForModels to decide whether a common entry applies.
            BitPos = TermModel.GetBitPos(Terminal.IdModel)
            For Each Id As UInt16 In Terminal.ExtraSave
                Found = False

                If Not NormDataCustArray Is Nothing Then
                    For I = 0 To NormDataCustArray.Length - 1
                        If Terminal.Id = NormDataCustArray(I).IdTerm Then
                            If Id = NormDataCustArray(I).Id Then
                                MinVal = NormDataCustArray(I).MinValue
                                MaxVal = NormDataCustArray(I).MaxValue
                                ValBef = MinVal
                                ' Record 0 receives the first in-range value so the
                                ' carried-forward value starts from real data. If no value is in
                                ' range, record 0 and every later record become MinVal.
                                For J = 0 To Records.Length - 1
                                    ValPoz = Records(J).GetIOValue(NormDataCustArray(I).Id)
                                    If ValPoz >= MinVal And ValPoz <= MaxVal Then
                                        Records(0).SetIOValue(NormDataCustArray(I).Id, ValPoz)
                                        Exit For
                                    End If
                                Next
                                ' Out-of-range values are replaced by the last kept value. With
                                ' range 0..100, values 150, 40, 200, 60 become 40, 40, 40, 60.
                                For J = 0 To Records.Length - 1
                                    ValPoz = Records(J).GetIOValue(NormDataCustArray(I).Id)
                                    If Not (ValPoz >= MinVal And ValPoz <= MaxVal) Then ValPoz = ValBef
                                    Records(J).SetIOValue(NormDataCustArray(I).Id, ValPoz)
                                    ValBef = ValPoz
                                Next
                                Found = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                If Not Found Then
                    For I = 0 To NormDataComArray.Length - 1
                        With NormDataComArray(I)
                            If Id = .Id AndAlso Terminal.Tip = .Tip Then
                                If ComIOModel(.ForModels, BitPos) Then
                                    MinVal = .MinValue
                                    MaxVal = .MaxValue
                                    ValBef = MinVal
                                    For J = 0 To Records.Length - 1
                                        ValPoz = Records(J).GetIOValue(.Id)
                                        If ValPoz >= MinVal And ValPoz <= MaxVal Then
                                            Records(0).SetIOValue(.Id, ValPoz)
                                            Exit For
                                        End If
                                    Next
                                    For J = 0 To Records.Length - 1
                                        ValPoz = Records(J).GetIOValue(.Id)
                                        If Not (ValPoz >= MinVal And ValPoz <= MaxVal) Then ValPoz = ValBef
                                        Records(J).SetIOValue(.Id, ValPoz)
                                        ValBef = ValPoz
                                    Next
                                    Exit For
                                End If
                            End If
                        End With
                    Next
                End If
            Next
            NormDataFlag = True
            Return Records
        Catch ex As Exception
            SendError("NormalizeData", ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a sequence in which each stand entry O carries a StandTime and each trip entry PT
    ''' carries a distance summed from the odometer channel. The sequence runs from dtpRDateFrom to
    ''' dtpRDateTo. O.StandTime acts as the state: any nonzero value (often one tick) means a stand
    ''' is open, and zero means a trip is open.
    ''' </summary>
    Private Function DataToFP1DN(ByVal Records() As AVLRecord, ByVal Terminal As TerminalInfoCL) As FPPoint()
        Dim r() As FPPoint
        Dim rp() As FPPoint
        Dim MinDist As UInt32
        Dim MinStand As TimeSpan
        Dim J As UInt32
        Dim J1 As UInt32
        Dim DatePrec As Date
        Dim O As FPPoint
        Dim PT As FPPoint
        Dim StTPrec As TimeSpan
        Dim nr As Int32
        Dim POINamePrec As String
        Dim IDIM1 As UInt32
        Dim Initializare As Boolean
        Dim Stationar As Boolean
        Dim Alimentare As Boolean
        Dim Deplasare As Boolean
        Dim Oprit As Boolean
        Dim FLId As UInt16
        Dim I As Int32
        Dim L As UInt32

        Try
            rp = Nothing
            r = Nothing
            MinDist = Terminal.MinDistance
            ' The stand threshold is Terminal.MinStand minutes plus 5 seconds. StTPrec is one day
            ' and is used to count skipped days.
            MinStand = New TimeSpan(0, Terminal.MinStand, 5)
            J1 = 0
            O = New FPPoint
            PT = New FPPoint
            StTPrec = New TimeSpan(24, 0, 0)
            nr = Records.Length - 1
            POINamePrec = String.Empty
            J = 0

            If Terminal.Tip = TerminalsType.FM Then 'io id for odometer
                FLId = 199
            ElseIf Terminal.Tip = TerminalsType.RT Then
                FLId = &H4D
            End If

            ' The report opens with a stand at the report start time. The one-tick StandTime marks
            ' it as open.
            O.AVL = Records(0)
            O.AVL.DateTime = dtpRDateFrom.Value
            O.StandTime = New TimeSpan(1)

            Dim DifStart As TimeSpan = Records(0).DateTime - dtpRDateFrom.Value
            DatePrec = dtpRDateFrom.Value.Date
            ' Only when the first record is within 1 min 10 s of the report start can the report
            ' open with a trip instead.
            If DifStart < New TimeSpan(0, 1, 10) Then
                Dim MersInit As Boolean = False
                IDIM1 = 0
                L = 0
                ' The same look-ahead is used at each decision point. From the next record on, it
                ' adds odometer increments until speed hits 0, the sum reaches MinDist, MinStand
                ' elapses or the data ends. Only reaching MinDist counts as movement.
                Do
                    If L = nr Then Exit Do
                    L = L + 1
                    If Records(L).Speed = 0 Then Exit Do
                    IDIM1 = IDIM1 + Records(L).GetIOValue(FLId)
                    If IDIM1 >= MinDist Then
                        MersInit = True
                        Exit Do
                    End If
                Loop While Records(L).DateTime - Records(0).DateTime < MinStand
                If MersInit Then
                    PT.AVL = Records(0)
                    PT.AVL.DateTime = ResetSec(dtpRDateFrom.Value)
                    PT.Distance = Records(0).GetIOValue(FLId)
                    PT.StandTime = New TimeSpan(0)
                    O.StandTime = New TimeSpan(0)
                End If
            End If

            DatePrec = dtpRDateFrom.Value.Date
            For I = 1 To nr Step 1

                Stationar = EngineRun(Terminal, Records(I))

                ' Look for a slow run at a named POI, skipping records already inside a detected
                ' run (I <= J).
                If I <= J OrElse Records(I).Speed > InPDIMinSpeed Then GoTo Bypass

                Oprit = True
                ' Every record in the next InPDIMinPoz positions must be at or below
                ' InPDIMinSpeed.
                For L = I To Min(nr, I + InPDIMinPoz - 1)
                    If Records(L).Speed > InPDIMinSpeed Then
                        Oprit = False
                        Exit For
                    End If
                Next
                If Not Oprit Then GoTo Bypass

                L = I
                POINamePrec = GetPOIFromLngLon(New PointLatLng(Records(I).Lat, Records(I).Lon))
                If String.IsNullOrEmpty(POINamePrec) Then GoTo Bypass

                Do
                    Dim nm As String = GetPOIFromLngLon(New PointLatLng(Records(L).Lat, Records(L).Lon))
                    If String.IsNullOrEmpty(nm) OrElse nm <> POINamePrec Then Exit Do
                    L = L + 1
                    If L > nr Then
                        L = nr + 1
                        Exit Do
                    End If
                Loop

                ' A run shorter than InPDIMinPoz records is discarded. Otherwise J becomes the
                ' run's last index, and Alimentare checks for that index below.
                If L < I + InPDIMinPoz Then
                    POINamePrec = String.Empty
                Else
                    J = L - 1
                End If
Bypass:
                ' On a new calendar day, whatever is open is closed at midnight before this record
                ' is handled.
                If DatePrec < Records(I).DateTime.Date Then

                    If O.StandTime > New TimeSpan(0) Then
                        ReDim Preserve rp(J1)
                        O.StandTime = O.AVL.DateTime.Date.AddDays(1) - O.AVL.DateTime
                        rp(J1) = O
                        O.StandTime = New TimeSpan(0)
                        J1 = J1 + 1
                        PT.Distance = 0
                    Else
                        'first
                        ReDim Preserve rp(J1)
                        ' IndCorOdo is a percentage correction: with 5, a distance of 1000 becomes
                        ' 1050.
                        PT.Distance = PT.Distance * ((100 + Terminal.IndCorOdo) / 100)
                        rp(J1) = PT
                        PT.Distance = 0
                        J1 = J1 + 1

                        'second
                        ReDim Preserve rp(J1)
                        O.AVL = Records(I - 1)
                        O.AVL.DateTime = ResetSec(O.AVL.DateTime)
                        O.StandTime = O.AVL.DateTime.Date.AddDays(1) - O.AVL.DateTime

                        rp(J1) = O
                        J1 = J1 + 1

                    End If

                    ' Each day skipped entirely gets a full 24-hour stand entry. A jump from
                    ' Monday to Thursday adds Tuesday and Wednesday only, because the loop stops
                    ' once 24 hours remain.
                    Dim zi As TimeSpan = Records(I).DateTime.Date - DatePrec
                    If zi > StTPrec Then
                        Dim k As Byte = 0
                        Do While zi > StTPrec
                            zi = zi - StTPrec
                            k += 1
                            Dim nt As Date = DatePrec.AddDays(k)

                            ReDim Preserve rp(J1)
                            O.AVL = Records(I - 1)
                            O.AVL.DateTime = nt
                            O.StandTime = StTPrec
                            O.Distance = 0
                            rp(J1) = O
                            O.StandTime = New TimeSpan(0)

                            J1 = J1 + 1
                            PT.Distance = 0
                        Loop
                    End If

                    DatePrec = Records(I).DateTime.Date

                    Deplasare = False
                    If Records(I).Speed > 0 Then
                        IDIM1 = 0
                        L = I
                        Do
                            If L = nr Then Exit Do
                            L = L + 1
                            If Records(L).Speed = 0 Then Exit Do
                            IDIM1 = IDIM1 + Records(L).GetIOValue(FLId)
                            If IDIM1 >= MinDist Then
                                Deplasare = True
                                Exit Do
                            End If
                        Loop While Records(L).DateTime - Records(I).DateTime < MinStand
                    End If

                    ' Movement is refused if the stand's time already exceeds MinStand.
                    If Records(I).DateTime - O.AVL.DateTime + O.StandTime > MinStand Then Deplasare = False

                    ' The new day opens at midnight as either a trip or a stand, depending on the
                    ' look-ahead.
                    If Deplasare Then
                        PT.AVL = Records(I)
                        PT.AVL.DateTime = PT.AVL.DateTime.Date
                        O.StandTime = New TimeSpan(0)
                    Else
                        O.AVL = Records(I)
                        O.AVL.DateTime = O.AVL.DateTime.Date
                        O.StandTime = New TimeSpan(1)
                    End If

                End If

                ' Set only on the last record of a POI run whose name differs from the POI where
                ' the current trip started. AndAlso binds looser than And, so the POI lookup runs
                ' only when the first three conditions hold.
                Alimentare = IIf(Stationar And (Records(I).DateTime - Records(I - 1).DateTime < MinStand) And J = I _
                                AndAlso POINamePrec <> GetPOIFromLngLon(New PointLatLng(PT.AVL.Lat, PT.AVL.Lon)), True, False)
                ' A zero speed, a gap longer than MinStand, or a POI exit is a candidate for
                ' ending the trip.
                If Records(I).Speed = 0 OrElse Records(I).DateTime - Records(I - 1).DateTime > MinStand OrElse Alimentare Then

                    If O.StandTime = New TimeSpan(0) Then
                        Dim PrizaNecunoscuta As Boolean = True
                        ' With speed 0 and EngineRun true, the trip continues if speed rises again
                        ' while EngineRun holds and within MinStand. With EngineRun false the trip
                        ' closes immediately.
                        If Records(I).Speed = 0 And Stationar Then
                            If Not Alimentare And Records(I).DateTime - Records(I - 1).DateTime <= MinStand Then
                                L = I
                                Do
                                    If L = nr Then Exit Do
                                    L = L + 1
                                    If Records(L).Speed > 0 Then PrizaNecunoscuta = False : Exit Do
                                Loop While EngineRun(Terminal, Records(L)) AndAlso Records(L).DateTime - Records(I).DateTime < MinStand
                            End If
                        End If

                        If Alimentare OrElse Records(I).DateTime - Records(I - 1).DateTime > MinStand OrElse PrizaNecunoscuta Then
                            ReDim Preserve rp(J1)
                            PT.Distance += Records(I).GetIOValue(FLId)
                            PT.Distance = PT.Distance * ((100 + Terminal.IndCorOdo) / 100)
                            rp(J1) = PT
                            PT.Distance = 0
                            J1 = J1 + 1

                            O.AVL = Records(I)
                            ' After a long gap the stand starts at the last record before the gap,
                            ' not at the first record after it.
                            If Records(I).DateTime - Records(I - 1).DateTime > MinStand Then O.AVL = Records(I - 1)
                            O.AVL.DateTime = ResetSec(O.AVL.DateTime)
                            O.StandTime = New TimeSpan(1)
                            ' Remembers that the stand was opened by a POI exit. The next trip
                            ' then starts one record earlier.
                            Initializare = Alimentare
                            Alimentare = False
                        End If
                    End If
                Else
                    'sTAnd
                    If O.StandTime <> New TimeSpan(0) Then

                        ' A moving record while a stand is open ends the stand only if the
                        ' look-ahead confirms movement of at least MinDist.
                        Dim PrizaInStat As Boolean = False
                        IDIM1 = 0
                        L = I
                        Do
                            If L = nr Then Exit Do
                            L = L + 1
                            If Records(L).Speed = 0 Then Exit Do
                            IDIM1 = IDIM1 + Records(L).GetIOValue(FLId)
                            If IDIM1 >= MinDist Then
                                PrizaInStat = True
                                Exit Do
                            End If
                        Loop While Records(L).DateTime - Records(I).DateTime < MinStand

                        If PrizaInStat Then
                            ReDim Preserve rp(J1)
                            O.StandTime = ResetSec(Records(I - CType(IIf(Initializare, 1, 0), Byte)).DateTime) - O.AVL.DateTime
                            rp(J1) = O
                            O.StandTime = New TimeSpan(0)
                            J1 = J1 + 1

                            PT.AVL = Records(I - CType(IIf(Initializare, 1, 0), Byte))
                            Alimentare = False
                            PT.AVL.DateTime = ResetSec(PT.AVL.DateTime)
                            PT.Distance += Records(I).GetIOValue(FLId)
                        End If

                    Else
                        ' While a trip is open, every record's odometer increment is added to it.
                        PT.Distance += Records(I).GetIOValue(FLId)
                    End If
                End If
            Next I

            ' A trip still open at the end is emitted. The remaining time from the last record is
            ' then treated as a stand.
            If O.StandTime = New TimeSpan(0) Then
                ReDim Preserve rp(J1)
                PT.Distance = PT.Distance * ((100 + Terminal.IndCorOdo) / 100)
                rp(J1) = PT
                J1 = J1 + 1
                'third
                O.AVL = Records(nr)
                O.AVL.DateTime = ResetSec(O.AVL.DateTime)

            End If


            ' The final stand is emitted in pieces cut at each midnight up to the report end. From
            ' 22:00 with the end at 06:00 the next day, this gives 2 h and then 6 h.
            While O.AVL.DateTime < dtpRDateTo.Value.AddMilliseconds(-1)
                Dim dzi As Date = O.AVL.DateTime.AddDays(1).Date
                O.StandTime = MinDate(dtpRDateTo.Value, dzi) - O.AVL.DateTime

                ReDim Preserve rp(J1)
                rp(J1) = O

                J1 = J1 + 1
                O.AVL.DateTime = dzi
            End While
            r = rp

            Return r

        Catch ex As Exception
            SendError("DataToFP1DN", ex)
        End Try

    End Function

End Class
