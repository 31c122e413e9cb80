' Turns telemetry IO element ids into display names and formatted values for a terminal, and turns
' a sequence of AVL records into route, stop and moving-segment points. Name and value lookups
' check the terminal's own CustomIOArray entries first and fall back to the shared CommonIOArray
' entries, filtered by terminal type and model. Custom entries can carry a formula, which
' ApplyFunction evaluates after replacing any [IOn] tokens with values from the same record.
' ApplyAlarm tests a value against a list of comparison rules. DataToTripRouteFM and DataToFP1
' walk the records in array order, treating it as time order: they keep an open stop and, in
' DataToFP1, an open moving segment, and append each to a growing result array when it closes.
' Exceptions caught in these methods go to SendError, except in GetCustomValueOrDesc, which
' returns "Eroare"; the caller then gets a default result.
Imports GPS_Fleet_Monitor.BackEndData
Imports GMap.NET.WindowsForms
Imports GMap.NET
Imports BSE.Windows.Forms
Imports GPS_Fleet_Monitor.FrontEndData
Imports System.Windows.Forms.DataVisualization.Charting
Imports MySql.Data.MySqlClient
Imports GPS_Fleet_Monitor.IOAVLData
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports DGVPrinterHelper
Imports GPS_Fleet_Monitor.WakeUpUtilities
Imports GPS_Fleet_Monitor.ContactInfo
Imports GPS_Fleet_Monitor.GeneralReportModel.Row
Imports System.Data.OleDb
Imports GPS_Fleet_Monitor.RegTermRestrRules


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "io functions"

    ''' <summary>
    ''' Scans the shared entries for one that matches the terminal's type, the element id and the
    ''' terminal's model, checked through ComIOModel with the bit position from TermModel.GetBitPos,
    ''' and returns the first match's Name. With no match it returns "Parametru " followed by the
    ''' id, a form that GetComIOElemId parses back to the id. On a caught exception the result stays
    ''' String.Empty.
    ''' </summary>
    Private Function GetComIOElemName(IdIOElem As UShort, Terminal As TerminalInfoCL) As String
        GetComIOElemName = String.Empty
        Dim IdModel As Byte = TermModel.GetBitPos(Terminal.IdModel)
        Try
            For Each IOitem As CommonIOData In CommonIOArray
                If IOitem.Tip = Terminal.Tip Then
                    If IOitem.Id = IdIOElem Then
                        If ComIOModel(IOitem.ForModels, IdModel) Then
                            GetComIOElemName = IOitem.Name
                            Exit Function
                        End If
                    End If
                End If
            Next

            ' Reached only when the loop found no entry, e.g. id 66 with no entry gives "Parametru
            ' 66".
            GetComIOElemName = "Parametru " & CStr(IdIOElem)
        Catch ex As Exception
            SendError("GetComIOElemName", ex)
        End Try
    End Function

    ''' <summary>
    ''' Custom names defined for this terminal's Id take precedence. A 0 from GetCustIOElemId means
    ''' no custom entry matched, and only then are the shared entries searched.
    ''' </summary>
    Public Function GetIOElemId(IOElemName As String, Terminal As TerminalInfoCL) As UShort
        GetIOElemId = GetCustIOElemId(IOElemName, Terminal.Id)
        If GetIOElemId = 0 Then
            GetIOElemId = GetComIOElemId(IOElemName, Terminal)
        End If
    End Function

    ''' <summary>
    ''' Works as the reverse of GetComIOElemName, using the same type, name and model filter. It
    ''' returns the first matching entry's Id, or 0 when nothing matches or an exception is caught.
    ''' </summary>
    Public Function GetComIOElemId(IOElemName As String, Terminal As TerminalInfoCL) As UShort
        GetComIOElemId = 0
        Try
            Dim IdModel As Byte = TermModel.GetBitPos(Terminal.IdModel)
            For Each IOitem As CommonIOData In CommonIOArray
                If IOitem.Tip = Terminal.Tip Then
                    If IOitem.Name = IOElemName Then
                        If ComIOModel(IOitem.ForModels, IdModel) Then
                            GetComIOElemId = IOitem.Id
                            Exit Function
                        End If
                    End If
                End If
            Next
            ' Recovers the id from a fallback name, e.g. "Parametru 66" gives 66. If the rest of
            ' the name is not a number, CUShort throws and the catch leaves the result 0. Contains
            ' is case-sensitive and matches anywhere in the name.
            If IOElemName.Contains("Parametru") Then
                GetComIOElemId = CUShort(IOElemName.Replace("Parametru ", ""))
            End If
        Catch ex As Exception
            SendError("GetComIOElemId", ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the Id of the first custom entry whose terminal and name both match. A missing array
    ''' or no match gives 0, which GetIOElemId treats as not found.
    ''' </summary>
    Public Function GetCustIOElemId(IOElemName As String, IdTerm As UInteger) As UShort
        GetCustIOElemId = 0
        Try
            If CustomIOArray Is Nothing Then
                GetCustIOElemId = 0
                Exit Function
            End If
            For Each IOitem As CustomIOData In CustomIOArray
                If IOitem.IdTerm = IdTerm Then
                    If IOitem.Name = IOElemName Then
                        GetCustIOElemId = IOitem.Id
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            SendError("GetCustIOElemId", ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the "name: value" label for one element. Element 264 is formatted on its own: its
    ''' value is itself an element id, whose name is shown after "Ev. Decl.:", or " Nici unul" when
    ''' the value is zero. For other elements, a custom name for this terminal selects the custom
    ''' name and custom value; otherwise the shared name and shared value are used. On a caught
    ''' exception the result stays String.Empty.
    ''' </summary>
    Public Function IOElemToIONameValue(IOElem As IOElement, Terminal As TerminalInfoCL, Record As AVLRecord) As String
        IOElemToIONameValue = String.Empty
        Try
            If IOElem.Id = 264 Then
                Dim activita As String = " Nici unul"
                ' A non-zero value converts to True here; zero keeps the " Nici unul" default.
                If IOElem.Value Then
                    activita = GetIOElemName(IOElem.Value, Terminal)
                End If

                Return "Ev. Decl.:" & activita
            End If
            Dim IOElemName As String = GetCustIOElemName(IOElem.Id, Terminal.Id)
            If Not String.IsNullOrEmpty(IOElemName) Then
                ' For the element set as the terminal's fuel level, the tank capacity is appended,
                ' e.g. a value of 45 with CapTank 60 ends in "45/60".
                If IOElem.Id = Terminal.FuelLevel Then
                    IOElemToIONameValue = IOElemName & ": " & GetCustomValueOrDesc(IOElem, Terminal, Record) & "/" & Terminal.CapTank
                Else
                    IOElemToIONameValue = IOElemName & ": " & GetCustomValueOrDesc(IOElem, Terminal, Record)
                End If
            Else
                IOElemName = GetComIOElemName(IOElem.Id, Terminal)
                IOElemToIONameValue = IOElemName & ": " & GetCommonValueOrDesc(IOElem, Terminal)
            End If
        Catch ex As Exception
            SendError("IOElemToIONameValue", ex)
        End Try
    End Function

    ''' <summary>
    ''' Custom formatting wins. Only an empty custom result, which GetCustomValueOrDesc gives when
    ''' no custom entry matches this terminal and element, falls back to the shared value names. A
    ''' caught exception there returns "Eroare", which is not empty, so no fallback happens.
    ''' </summary>
    Public Function GetValueOrDesc(IOElem As IOElement, Terminal As TerminalInfoCL, Record As AVLRecord) As String
        GetValueOrDesc = GetCustomValueOrDesc(IOElem, Terminal, Record)
        If String.IsNullOrEmpty(GetValueOrDesc) Then
            GetValueOrDesc = GetCommonValueOrDesc(IOElem, Terminal)
        End If
    End Function

    ''' <summary>
    ''' Starts from the raw value as text. It replaces that text with the value name from the first
    ''' matching shared entry (same type, id and model) whose Values list gives a non-empty name for
    ''' this value. Entries with no Values, or with no name for the value, are skipped and the scan
    ''' goes on.
    ''' </summary>
    Public Function GetCommonValueOrDesc(IOElem As IOElement, Terminal As TerminalInfoCL) As String
        GetCommonValueOrDesc = String.Empty
        Try
            GetCommonValueOrDesc = CStr(IOElem.Value)
            Dim IdModel As Byte = TermModel.GetBitPos(Terminal.IdModel)
            For Each IOitem As CommonIOData In CommonIOArray
                If Terminal.Tip = IOitem.Tip Then
                    If IOElem.Id = IOitem.Id Then
                        If ComIOModel(IOitem.ForModels, IdModel) Then
                            If IOitem.Values IsNot Nothing Then
                                Dim temp As String = IOitem.GetComIOValueName(IOElem.Value)
                                If Not String.IsNullOrEmpty(temp) Then
                                    GetCommonValueOrDesc = temp
                                    Exit Function
                                End If
                            End If

                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            SendError("GetCommonValueOrDesc", ex)
        End Try
    End Function


    ''' <summary>
    ''' Formats a value using the terminal's custom entries for this element id. When an entry
    ''' matches, the raw value is the default, and the entry's FunctionText chooses the treatment.
    ''' Text containing "IO" (case-sensitive) is evaluated with [IOn] values taken from Record. Text
    ''' containing "sofer" in any case shows a driver name. The exact text "viteza" in any case
    ''' shows Record.Speed. Any other text is evaluated as a plain formula of x. No matching entry
    ''' leaves String.Empty, and any exception returns "Eroare".
    ''' </summary>
    Public Function GetCustomValueOrDesc(IOElem As IOElement, Terminal As TerminalInfoCL, Record As AVLRecord) As String
        Try
            GetCustomValueOrDesc = String.Empty
            ' Holds the number used for the value-name lookup: the raw value, unless a formula
            ' evaluates without error.
            Dim NewIOValue As Double = IOElem.Value
            If Not CustomIOArray Is Nothing Then
                ' The loop keeps going after a match unless an early return happens, so a later
                ' entry with the same terminal and id replaces the result.
                For Each IOitem As CustomIOData In CustomIOArray
                    If IOitem.IdTerm = Terminal.Id Then
                        If IOElem.Id = IOitem.Id Then
                            GetCustomValueOrDesc = IOElem.Value
                            If Not String.IsNullOrEmpty(IOitem.FunctionText) Then
                                If IOitem.FunctionText.Contains("IO") Then
                                    Dim val As FunctionResult = ApplyFunction(IOElem.Value, IOitem.FunctionText, Record)
                                    If Not val.Error Then
                                        NewIOValue = val.Result
                                        GetCustomValueOrDesc = val.Result
                                    End If
                                    If Not IOitem.Values Is Nothing Then
                                        ' The result goes through CSng and then CInt, so it is
                                        ' rounded to a whole number before the lookup, e.g. 2.6
                                        ' looks up value 3.
                                        Dim tempStr As String = IOitem.GetCustIOValueName(CInt(CSng(NewIOValue)))
                                        If Not String.IsNullOrEmpty(tempStr) Then
                                            GetCustomValueOrDesc = tempStr
                                            Exit Function
                                        End If
                                    End If
                                ElseIf IOitem.FunctionText.ToLower.Contains("sofer") Then
                                    ' Falls back to the raw value as text when no driver name
                                    ' comes back for it.
                                    Dim DriveName As String = GetDriveName(IOElem.Value)
                                    If String.IsNullOrEmpty(DriveName) Then
                                        GetCustomValueOrDesc = CStr(IOElem.Value)
                                    Else
                                        GetCustomValueOrDesc = DriveName
                                    End If
                                    Exit Function
                                Else
                                    Dim val As FunctionResult
                                    ' The match is exact after lowercasing. The element's own
                                    ' value is ignored, the record's speed is shown instead, and
                                    ' no value-name lookup is done.
                                    If IOitem.FunctionText.ToLower = "viteza" Then
                                        val.Result = Record.Speed
                                        GetCustomValueOrDesc = CStr(val.Result)
                                    Else
                                        val = ApplyFunction(IOElem.Value, IOitem.FunctionText)
                                        If Not val.Error Then
                                            NewIOValue = val.Result
                                            GetCustomValueOrDesc = CStr(val.Result)
                                            ' DiscardDecimals drops the fraction toward zero, e.g.
                                            ' 12.78 shows as 12 and -3.4 as -3.
                                            If DiscardDecimals Then GetCustomValueOrDesc = Math.Truncate(val.Result)
                                        End If

                                        If Not IOitem.Values Is Nothing Then
                                            Dim tempStr As String = IOitem.GetCustIOValueName(CInt(CSng(NewIOValue)))
                                            If Not String.IsNullOrEmpty(tempStr) Then
                                                GetCustomValueOrDesc = tempStr
                                                Exit Function
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            GetCustomValueOrDesc = "Eroare"
        End Try
    End Function


    ''' <summary>
    ''' Returns the FunctionText of the first custom entry for this terminal and element. An entry
    ''' with empty text gives Nothing, while no entry, no array or a caught exception gives
    ''' String.Empty.
    ''' </summary>
    Public Function GetIOElemFunction(IdIOElem As UShort, IdTerminal As UInteger) As String
        GetIOElemFunction = String.Empty
        Try
            If CustomIOArray Is Nothing Then Exit Function
            For Each IOitem As CustomIOData In CustomIOArray
                If IOitem.IdTerm = IdTerminal Then
                    If IdIOElem = IOitem.Id Then
                        If Not String.IsNullOrEmpty(IOitem.FunctionText) Then
                            GetIOElemFunction = IOitem.FunctionText
                        Else
                            GetIOElemFunction = Nothing
                        End If
                        Exit Function
                    End If
                End If
            Next
        Catch ex As Exception
            SendError("GetIOElemFunction", ex)
        End Try
    End Function

#End Region

#Region " function evaluation"

    ' transform the general info text in a real function to use
    Public Function ApplyFunction(Value As Double, FunctionText As String) As FunctionResult
        ApplyFunction = New FunctionResult
        ' A Nothing formula is reported as an error, with Result left at its default and the
        ' culture unchanged.
        If FunctionText Is Nothing Then
            ApplyFunction.Error = True
            Exit Function
        End If
        ' i use culture info to replace an inexact conversion with an exact conversion
        Dim ci As String = My.Application.Culture.Name
        ' ChangeCulture("") switches to the invariant culture, so CStr below writes the value with
        ' a "." decimal separator. The Finally block restores the saved culture name even when
        ' evaluation throws.
        My.Application.ChangeCulture("")
        Try
            ' Every lowercase x in the text is replaced, e.g. "x*0.1" with value 235 becomes
            ' "235*0.1", which evaluates to 23.5.
            FunctionText = FunctionText.Replace("x", CStr(Value))
            Dim Function_x As FunctionEvaluation.FunctionEvaluation.Function = New FunctionEvaluation.FunctionEvaluation.Function()
            Function_x.Parse(FunctionText)
            ' The text is parsed, converted to postfix and then evaluated, in that order. Error
            ' and ErrorDescription are copied from the evaluator along with the result.
            Function_x.Infix2Postfix()
            Function_x.EvaluatePostfix()
            ' Results are rounded to three decimals, e.g. 1.23456 gives 1.235.
            ApplyFunction.Result = Math.Round(Function_x.Result, 3)
            ApplyFunction.Error = Function_x.Error
            ApplyFunction.ErrorDescription = Function_x.ErrorDescription
        Catch ex As Exception
            ApplyFunction.Result = 0
            ApplyFunction.Error = True
            ApplyFunction.ErrorDescription = "Error"
            SendError("ApplyFunction", ex)
        Finally
            My.Application.ChangeCulture(ci)
        End Try
    End Function

    ' Replaces each "[IOn]" token with the value of element n in AvlRec, then evaluates the text
    ' through the two-argument overload. For example, "x+[IO9]" with element 9 equal to 120
    ' becomes "x+120". A malformed token, such as a missing closing bracket or a non-numeric id,
    ' throws, and the result becomes an error with Result 0.
    Public Function ApplyFunction(Value As Double, FunctionText As String, ByRef AvlRec As AVLRecord) As FunctionResult
        ApplyFunction = New FunctionResult
        Try
            Dim ioPos As Integer = FunctionText.IndexOf("[")
            While ioPos >= 0
                ' The first "]" in the text closes the token, so tokens are handled left to right.
                ' Replace then swaps every copy of that token at once before the next "[" is
                ' searched.
                Dim LastPos As Integer = FunctionText.IndexOf("]")
                Dim IOIValue As UShort = CUShort(FunctionText.Substring(ioPos + 1, LastPos - ioPos - 1).Replace("IO", ""))
                FunctionText = FunctionText.Replace("[IO" & IOIValue & "]", AvlRec.GetIOValue(IOIValue))
                ioPos = FunctionText.IndexOf("[")
            End While
            ApplyFunction = ApplyFunction(Value, FunctionText)
        Catch ex As Exception
            ApplyFunction.Result = 0
            ApplyFunction.Error = True
            ApplyFunction.ErrorDescription = "Error"
            SendError("ApplyFunction", ex)
        End Try
    End Function

    ''' <summary>
    ''' Tests Value against semicolon-separated rules, each an operator (=, &lt;, &lt;=, &lt;&gt;,
    ''' &gt; or &gt;=) followed by a number, and returns True for the first rule that holds. A rule
    ''' whose number does not parse ends the check with False, even if a later rule would hold. A
    ''' rule starting with any other character is skipped. For example, "&lt;10;&gt;=90" gives True
    ''' for 95 and False for 50.
    ''' </summary>
    Public Function ApplyAlarm(Value As Double, AlarmText As String) As Boolean
        ApplyAlarm = False
        Try
            If String.IsNullOrEmpty(AlarmText) Then Exit Function

            Dim tempValue As Double
            ' An empty segment, such as the one after a trailing ";", or a lone "<" or ">", makes
            ' Substring throw. The catch reports it and the result stays False.
            For Each tempStr As String In AlarmText.Split(";")
                Dim alarmType As String = tempStr.Substring(0, 1)
                If alarmType = "=" Then
                    ' Double.TryParse uses the current culture here, so the decimal separator in a
                    ' rule must match it.
                    If Not Double.TryParse(tempStr.Replace("=", ""), tempValue) Then
                        ApplyAlarm = False
                        Exit Function
                    End If
                    If Value = tempValue Then
                        ApplyAlarm = True
                        Exit Function
                    End If
                ElseIf alarmType = "<" Then
                    ' The second character decides between <=, <> and a plain <. Checking it
                    ' before stripping matters, because removing only "<" from "<=5" would leave
                    ' "=5", which fails to parse.
                    If tempStr.Substring(1, 1) = "=" Then
                        If Not Double.TryParse(tempStr.Replace("<=", ""), tempValue) Then
                            ApplyAlarm = False
                            Exit Function
                        End If
                        If Value <= tempValue Then
                            ApplyAlarm = True
                            Exit Function
                        End If
                    ElseIf tempStr.Substring(1, 1) = ">" Then
                        If Not Double.TryParse(tempStr.Replace("<>", ""), tempValue) Then
                            ApplyAlarm = False
                            Exit Function
                        End If
                        If Value <> tempValue Then
                            ApplyAlarm = True
                            Exit Function
                        End If
                    Else
                        If Not Double.TryParse(tempStr.Replace("<", ""), tempValue) Then
                            ApplyAlarm = False
                            Exit Function
                        End If
                        If Value < tempValue Then
                            ApplyAlarm = True
                            Exit Function
                        End If
                    End If
                ElseIf alarmType = ">" Then
                    If tempStr.Substring(1, 1) = "=" Then
                        If Not Double.TryParse(tempStr.Replace(">=", ""), tempValue) Then
                            ApplyAlarm = False
                            Exit Function
                        End If
                        If Value >= tempValue Then
                            ApplyAlarm = True
                            Exit Function
                        End If
                    Else
                        If Not Double.TryParse(tempStr.Replace(">", ""), tempValue) Then
                            ApplyAlarm = False
                            Exit Function
                        End If
                        If Value > tempValue Then
                            ApplyAlarm = True
                            Exit Function
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            SendError("ApplyAlarm", ex)
        End Try
    End Function

#End Region

#Region "Functional pointing conversion"

    ''' <summary>
    ''' Splits the records into route points and stop points. TempRes holds the stop being built: a
    ''' StandTime other than zero marks it open, and one tick is the marker set when a stop starts.
    ''' Once the vehicle, with engine on, covers more than Terminal.MinDistance within MinStand
    ''' minutes, the stop closes, and both the stop and the record that ended it are appended.
    ''' Moving records with the engine off are ignored. Empty or Nothing Records throws at
    ''' Records(0), and the catch returns Nothing.
    ''' </summary>
    Private Function DataToTripRouteFM(Records() As AVLRecord, Terminal As TerminalInfoCL) As HistPoint()
        DataToTripRouteFM = Nothing
        Try
            Dim MinTripDist As UInteger
            Dim MinStand As TimeSpan
            Dim DistanceId As UShort
            MinTripDist = Terminal.MinDistance
            MinStand = New TimeSpan(0, Terminal.MinStand, 0)
            ' The distance element id depends on the terminal type; for any other type it stays 0.
            If Terminal.Tip = TerminalsType.FM Then
                DistanceId = 199
            ElseIf Terminal.Tip = TerminalsType.RT Then
                DistanceId = 77
            End If
            Dim Result() As HistPoint = Nothing
            Dim ResultCount As UInteger = 0
            Dim TempRes As HistPoint = New HistPoint
            ' A first record at rest opens a stop; a moving first record becomes the first route
            ' point.
            If Records(0).Speed = 0 Then
                TempRes.AVL = Records(0)
                TempRes.StandTime = New TimeSpan(1)
            Else
                ReDim Preserve Result(ResultCount)
                Result(ResultCount).AVL = Records(0)
                ResultCount += 1UI
            End If

            Dim IsOn As Boolean
            Dim LastIndex As UInteger = CUInt(Records.Length) - 1
            For idx As UInteger = 1 To LastIndex
                IsOn = EngineRun(Terminal, Records(idx))
                Select Case Records(idx).Speed
                    Case 0
                        If Not IsOn Then
                            ' Stationary with engine off: an open stop grows by the gap since the
                            ' previous record; otherwise a new stop starts at this record.
                            If TempRes.StandTime <> New TimeSpan Then
                                TempRes.StandTime += Records(idx).DateTime - Records(idx - 1).DateTime
                            Else
                                TempRes.AVL = Records(idx)
                                TempRes.StandTime += New TimeSpan(1)
                            End If
                        Else
                            If TempRes.StandTime <> New TimeSpan Then
                                TempRes.StandTime += Records(idx).DateTime - Records(idx - 1).DateTime
                            Else
                                ' Stationary with engine on and no open stop: scan forward until a
                                ' moving record appears, the records end, or a record at least
                                ' MinStand after this one has been checked. Only if nothing moved
                                ' does a stop open here, starting with the gap to the previous
                                ' record. E.g. with MinStand 5 minutes and records at 0, 2, 4 and
                                ' 6 minutes all at speed 0, the scan stops after the 6-minute
                                ' record and the stop opens.
                                Dim iddx As UInteger = idx
                                Dim Stopped As Boolean = True
                                Do
                                    If iddx = LastIndex Then Exit Do
                                    iddx += 1UI
                                    If Records(iddx).Speed > 0 Then
                                        Stopped = False
                                        Exit Do
                                    End If
                                Loop While Records(iddx).DateTime - Records(idx).DateTime < MinStand

                                If Stopped Then
                                    TempRes.AVL = Records(idx)
                                    TempRes.StandTime = Records(idx).DateTime - Records(idx - 1).DateTime
                                End If
                            End If
                        End If
                    Case Is > 0
                        If IsOn Then
                            If TempRes.StandTime <> New TimeSpan Then
                                ' Moving with engine on while a stop is open: add up the distance
                                ' element from this record onward until the total exceeds
                                ' MinDistance, the records run out, or MinStand has passed. E.g.
                                ' with MinDistance 200, values 80, 90 and 50 reach 220, so the
                                ' stop closes. If only 80 and 90 fall within MinStand, the stop
                                ' stays open and this gap is added to it.
                                Dim TripDist As UInteger = 0
                                Dim lidx As UInteger = idx
                                Do
                                    TripDist += Records(lidx).GetIOValue(DistanceId)

                                    lidx += 1UI
                                Loop While TripDist <= MinTripDist AndAlso lidx <= LastIndex AndAlso Records(lidx).DateTime - Records(idx).DateTime < MinStand

                                If TripDist > MinTripDist Then
                                    ReDim Preserve Result(ResultCount)
                                    ' The stop is appended before its StandTime is reset, and this
                                    ' record follows it as the next route point.
                                    Result(ResultCount) = TempRes
                                    ResultCount += 1UI
                                    TempRes.StandTime = New TimeSpan
                                    ReDim Preserve Result(ResultCount)
                                    Result(ResultCount).AVL = Records(idx)
                                    ResultCount += 1UI
                                Else
                                    TempRes.StandTime += Records(idx).DateTime - Records(idx - 1).DateTime
                                End If
                            Else
                                ReDim Preserve Result(ResultCount)
                                Result(ResultCount).AVL = Records(idx)
                                ResultCount += 1UI
                            End If
                        End If

                End Select
            Next
            ' A stop still open after the last record is appended as the final entry.
            If TempRes.StandTime <> New TimeSpan Then
                ReDim Preserve Result(ResultCount)
                Result(ResultCount) = TempRes
            End If
            Return Result
        Catch ex As Exception
            SendError("DataToTripRouteFM", ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like DataToTripRouteFM, but produces moving segments and stops and splits them at
    ''' midnight. LastValidPoint holds the moving segment being built: its AVL is where the segment
    ''' started, and Distance adds up the distance element of its records. TempRes holds the open
    ''' stop, whose StandTime is worked out from timestamps when it closes. Each segment's distance
    ''' is scaled by (100 + IndCorOdo) / 100 when appended, e.g. 1000 with IndCorOdo 5 becomes 1050.
    ''' Caught errors return Nothing.
    ''' </summary>
    Friend Function DataToFP1(Records() As AVLRecord, Terminal As TerminalInfoCL) As FPPoint()

        DataToFP1 = Nothing
        Dim Result() As FPPoint = Nothing
        Try
            ' cache frequently used attributes 
            Dim MinTripDist As UInteger = Terminal.MinDistance
            Dim MinStand As TimeSpan = New TimeSpan(0, Terminal.MinStand, 0)
            Dim ResultCount As UInteger = 0
            Dim TempRes As FPPoint = New FPPoint
            Dim LastValidPoint As FPPoint = New FPPoint
            ' DayBegining tracks the date of the segment being built, so a record on a later date
            ' closes that segment at midnight.
            Dim DayBegining As DateTime = Records(0).DateTime.Date
            Dim DistanceId As UShort
            ' Uses the same distance element choice as DataToTripRouteFM; for any other type it
            ' stays 0.
            If Terminal.Tip = TerminalsType.FM Then
                DistanceId = 199
            ElseIf Terminal.Tip = TerminalsType.RT Then
                DistanceId = 77
            End If
            ' The first record starts either a stop or a moving segment with zero distance.
            If Records(0).Speed = 0 Then
                TempRes.AVL = Records(0)
                TempRes.AVL.DateTime = ResetSec(TempRes.AVL.DateTime)
                TempRes.StandTime = New TimeSpan(1)
            Else
                LastValidPoint.AVL = Records(0)
                LastValidPoint.AVL.DateTime = ResetSec(LastValidPoint.AVL.DateTime)
                LastValidPoint.Distance = 0
            End If

            Dim IsOn As Boolean
            Dim Last As UInteger = CUInt(Records.Length) - 1
            For idx As Integer = 1 To Last
                ' Day boundary: an open stop ends at midnight of the new day. An open moving
                ' segment is appended with its corrected distance, followed by the previous day's
                ' last record as its end point. The new day's segment then starts at midnight, as
                ' a stop or a moving segment depending on this record's speed.
                If DayBegining < Records(idx).DateTime.Date Then
                    DayBegining = Records(idx).DateTime.Date
                    If TempRes.StandTime > New TimeSpan Then
                        ReDim Preserve Result(ResultCount)
                        TempRes.StandTime = Records(idx).DateTime.Date - TempRes.AVL.DateTime
                        Result(ResultCount) = TempRes
                        TempRes.StandTime = New TimeSpan()
                        ResultCount += 1UI
                    Else
                        ReDim Preserve Result(ResultCount)
                        ' The first record of the new day adds its distance to the previous day's
                        ' segment, unless it is moving with the engine on and the new segment counts it.
                        If Records(idx).Speed = 0 OrElse Not EngineRun(Terminal, Records(idx)) Then LastValidPoint.Distance += Records(idx).GetIOValue(DistanceId)
                        ' CUInt rounds the scaled distance to the nearest whole number.
                        LastValidPoint.Distance = CUInt(CSng(LastValidPoint.Distance) * ((100 + Terminal.IndCorOdo) / 100))
                        Result(ResultCount) = LastValidPoint
                        LastValidPoint.Distance = 0
                        ResultCount += 1UI

                        ReDim Preserve Result(ResultCount)
                        Result(ResultCount).AVL = Records(idx - 1)
                        ResultCount += 1UI
                    End If

                    ' The Select below still runs for this same record. A stop started here
                    ' already has its tick marker set, so a stationary record with the engine off
                    ' does not open it again.
                    If Records(idx).Speed = 0 Then
                        TempRes.AVL = Records(idx)
                        TempRes.AVL.DateTime = TempRes.AVL.DateTime.Date
                        TempRes.StandTime = New TimeSpan(1)
                    Else
                        LastValidPoint.AVL = Records(idx)
                        LastValidPoint.AVL.DateTime = LastValidPoint.AVL.DateTime.Date
                        LastValidPoint.Distance = 0
                    End If
                End If
                IsOn = EngineRun(Terminal, Records(idx))
                Select Case Records(idx).Speed
                    Case 0
                        If Not IsOn Then
                            ' Stationary with engine off and no open stop: the moving segment
                            ' closes with this record's distance included, and a stop opens here.
                            ' An open stop needs no update, because its length comes from
                            ' timestamps when it closes.
                            If TempRes.StandTime = New TimeSpan Then
                                ReDim Preserve Result(ResultCount)
                                LastValidPoint.Distance += Records(idx).GetIOValue(DistanceId)
                                LastValidPoint.Distance = CUInt(CSng(LastValidPoint.Distance) * ((100 + Terminal.IndCorOdo) / 100))
                                Result(ResultCount) = LastValidPoint
                                LastValidPoint.Distance = 0
                                ResultCount += 1UI
                                TempRes.AVL = Records(idx)
                                TempRes.AVL.DateTime = ResetSec(TempRes.AVL.DateTime)
                                TempRes.StandTime = New TimeSpan(1)
                            End If
                        Else
                            If TempRes.StandTime = New TimeSpan Then
                                ' Stationary with engine on and no open stop uses the same
                                ' MinStand look-ahead as DataToTripRouteFM. If nothing moves in
                                ' time, the moving segment closes and a stop opens here; otherwise
                                ' this record's distance stays in the moving segment.
                                Dim iddx As UInteger = CUInt(idx)
                                Dim Stopped As Boolean = True
                                Do
                                    If iddx = Last Then Exit Do
                                    iddx += 1UI
                                    If Records(iddx).Speed > 0 Then
                                        Stopped = False
                                        Exit Do
                                    End If
                                Loop While Records(iddx).DateTime - Records(idx).DateTime < MinStand

                                If Stopped Then
                                    ReDim Preserve Result(ResultCount)
                                    LastValidPoint.Distance += Records(idx).GetIOValue(DistanceId)
                                    LastValidPoint.Distance = CUInt(CSng(LastValidPoint.Distance) * ((100 + Terminal.IndCorOdo) / 100))
                                    Result(ResultCount) = LastValidPoint
                                    LastValidPoint.Distance = 0
                                    ResultCount += 1UI
                                    TempRes.AVL = Records(idx)
                                    TempRes.AVL.DateTime = ResetSec(TempRes.AVL.DateTime)
                                    TempRes.StandTime = New TimeSpan(1)
                                Else

                                    LastValidPoint.Distance += Records(idx).GetIOValue(DistanceId)
                                End If
                            End If
                        End If
                    Case Is > 0
                        If IsOn Then
                            ' Moving with engine on during a stop: if the distance look-ahead
                            ' exceeds MinDistance, the stop closes at this record's time and a new
                            ' moving segment starts here. Otherwise the distance is still added to
                            ' LastValidPoint, so it counts toward the segment that follows the
                            ' stop.
                            If TempRes.StandTime <> New TimeSpan Then
                                Dim TripDist As UInteger = 0UI
                                Dim lidx As UInteger = CUInt(idx)
                                ' This look-ahead may include the last record.
                                Do
                                    TripDist += Records(lidx).GetIOValue(DistanceId)
                                    lidx += 1UI
                                Loop While TripDist <= MinTripDist AndAlso lidx <= Last AndAlso Records(lidx).DateTime - Records(idx).DateTime < MinStand
                                If TripDist > MinTripDist Then
                                    ReDim Preserve Result(ResultCount)
                                    TempRes.StandTime = ResetSec(Records(idx).DateTime) - TempRes.AVL.DateTime
                                    Result(ResultCount) = TempRes
                                    TempRes.StandTime = New TimeSpan
                                    ResultCount += 1UI
                                    LastValidPoint.AVL = Records(idx)
                                    LastValidPoint.AVL.DateTime = ResetSec(LastValidPoint.AVL.DateTime)
                                    LastValidPoint.Distance += Records(idx).GetIOValue(DistanceId)
                                Else
                                    LastValidPoint.Distance += Records(idx).GetIOValue(DistanceId)
                                End If
                            Else
                                LastValidPoint.Distance += Records(idx).GetIOValue(DistanceId)
                            End If
                        End If

                End Select
            Next
            ' At the end, an open stop runs to the last record's time. Otherwise the open moving
            ' segment is appended with its corrected distance, followed by the last record as its
            ' end point.
            If TempRes.StandTime <> New TimeSpan Then
                ReDim Preserve Result(ResultCount)
                TempRes.StandTime = Records(Last).DateTime - TempRes.AVL.DateTime
                Result(ResultCount) = TempRes
            Else
                ReDim Preserve Result(ResultCount)
                LastValidPoint.Distance = CUInt(CSng(LastValidPoint.Distance) * ((100 + Terminal.IndCorOdo) / 100))
                Result(ResultCount) = LastValidPoint
                ResultCount += 1UI
                ReDim Preserve Result(ResultCount)
                Result(ResultCount).AVL = Records(Last)
            End If
            Return Result
        Catch ex As Exception
            SendError("DataToFP1", ex)
        End Try
    End Function

#End Region

End Class
