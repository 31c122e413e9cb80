' Saves and restores per-user state kept in the GPS Fleet Monitor folder under the roaming
' application data path, and expands report-header codes into full Romanian names. SaveSettings
' reads the form's fields and controls and writes them as Key=Value lines to Config.ini.
' SavePinPos and LoadPinPos round-trip the markers of PinPosOverlay through PinPos.ini, so the
' pipe-separated field order must stay the same on both sides. Three writers append text to
' Errorlog.ini, CreareTraseu.txt and DebugLog.txt. GetDNAntetInfo and GetDNDislocInfo read
' semicolon-separated lines from HeaderDN.ini, and the Replace functions expand the first matching
' code in a fixed order.
Imports System.Data.Odbc
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Threading
Imports GMap.NET.MapProviders
Imports System.Text.RegularExpressions
Imports GMap.NET.ObjectModel
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.IO
Imports BSE.Windows.Forms


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Public Sub Savelog(msg As String)
        Try
            ' Appends msg and a line break to Errorlog.ini. AppendAllText creates the file when it
            ' is missing, but not the folder. Any failure is passed to SendError under the name
            ' "Savelog" instead of being thrown.
            File.AppendAllText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\Errorlog.ini", msg + vbNewLine)
        Catch ex As Exception
            SendError("Savelog", ex)
        End Try
    End Sub

    'Marker

    'Route

    'Poligon


    'Istoric

    'Rapoarte


    'Alarme




    'internal use






    Public Sub SaveSettings()
        ' Rewrites Config.ini from scratch as one Key=Value line per setting, taking current
        ' values from form fields and controls. Boolean values concatenate as True or False, and
        ' colours are stored by Color.Name. Any exception goes to SendError. Once the old file has
        ' been deleted, an exception leaves the file missing or only partly written.
        Try


            Dim filesettings As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\Config.ini"
            ' If the port text is not a whole number from 0 to 65535, CUShort throws. The catch is
            ' then reached before the old file is deleted, so the saved settings stay as they were.
            Port = CUShort(txtOPort.Text)
            ' The folder is only created when the file is missing. CreateDirectory does nothing if
            ' the folder already exists. An existing file is deleted, so the writer below always
            ' starts from an empty file.
            If Not File.Exists(filesettings) Then
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor")
            Else
                File.Delete(filesettings)
            End If

            Dim writersettings As New System.IO.StreamWriter(filesettings)
            ' Server is taken from the combo box text, so a value the user typed is saved even if
            ' it is not one of the list items.
            Server = cmbOLoginServer.Text

            RemeberPass = chkORemeberPass.Checked
            Autologin = chkOAutoLogin.Checked

            ' Autologin is only kept when the password is remembered. For example, RemeberPass
            ' False with the auto-login box ticked writes Autologin=False.
            If RemeberPass = False Then Autologin = False
            writersettings.WriteLine("Autologin=" & Autologin)

            writersettings.WriteLine("User=" & User)
            ' When the password is not remembered, the Pass line is left out entirely, so the file
            ' then has no Pass key at all.
            If RemeberPass Then writersettings.WriteLine("Pass=" & Pass)
            writersettings.WriteLine("MyGroup=" & MyGroup)
            writersettings.WriteLine("Server=" & Server)
            writersettings.WriteLine("Port=" & Port)
            writersettings.WriteLine("RemeberPass=" & RemeberPass)
            writersettings.WriteLine("AutoUpdate=" & AutoUpdate)
            ' Zoom and centre come from the live map, so the file records the view at save time.
            ' Longitude is written before latitude, and the provider is saved by its Name.
            writersettings.WriteLine("Zoom=" & MainMap.Zoom)
            writersettings.WriteLine("MinZoom=" & MinZoom)
            writersettings.WriteLine("MapLon=" & MainMap.Position.Lng)
            writersettings.WriteLine("MapLat=" & MainMap.Position.Lat)
            writersettings.WriteLine("LastSelectedMap=" & MainMap.MapProvider.Name)
            writersettings.WriteLine("ShowPOIonMap=" & chkOShowPOIonMap.Checked)
            writersettings.WriteLine("FillPOI=" & chkOFillPOI.Checked)

            writersettings.WriteLine("CenterMap=" & chkTHCenterMap.Checked)
            writersettings.WriteLine("ZoomToShowAll=" & chkTHShowAll.Checked)
            writersettings.WriteLine("AlarmCenterMap=" & AlarmCenterMap)
            writersettings.WriteLine("AlarmPlaySound=" & AlarmPlaySound)

            ' With a terminal selected in the combo, the stored LastSelectedTermId is kept,
            ' converted to UInteger. With no selection (SelectedIndex -1), it is saved as 0.
            If (cmbTHTerminals.SelectedIndex > -1) Then
                LastSelectedTermId = CUInt(LastSelectedTermId)
            Else
                LastSelectedTermId = 0
            End If

            writersettings.WriteLine("LastSelectedTermId=" & LastSelectedTermId)
            ' The two alert thresholds are read straight from the numeric controls' Value, not
            ' from fields.
            writersettings.WriteLine("DistMsg=" & numAEAlertKMBefore.Value)
            writersettings.WriteLine("DaysMsg=" & numAEDaysBefore.Value)

            writersettings.WriteLine("RouteWidth=" & RouteWidth)
            writersettings.WriteLine("CreateRouteWidth=" & CreateRouteWidth)
            writersettings.WriteLine("CreateRouteColour=" & CreateRouteColour.Name)
            writersettings.WriteLine("CalcDistRouteWidth=" & CalcDistRouteWidth)
            writersettings.WriteLine("CalcDistRouteColour=" & CalcDistRouteColour.Name)

            writersettings.WriteLine("TipVehiculCalculTraseu=" & TipVehiculCalculTraseu.ToString())


            writersettings.WriteLine("POITransparency=" & POITransparency)
            writersettings.WriteLine("POILineWidth=" & POILineWidth)
            writersettings.WriteLine("POIColor=" & POIColor.Name)

            writersettings.WriteLine("POIToEditLineWidth=" & POIToEditLineWidth)
            writersettings.WriteLine("POILineWidth=" & POILineWidth)

            writersettings.WriteLine("POIToEditLineColor=" & POIToEditLineColor.Name)
            writersettings.WriteLine("POICalcArea=" & POICalcArea)
            writersettings.WriteLine("POIAreaUM=" & POIAreaUM)
            writersettings.WriteLine("MinSpeedToIgnore=" & MinSpeedToIgnore)
            writersettings.WriteLine("MaxReportInterval=" & MaxReportInterval)
            writersettings.WriteLine("DefReportInterval=" & DefReportInterval)
            writersettings.WriteLine("MaxRouteInterval=" & MaxRouteInterval)
            writersettings.WriteLine("DefHistoryInterval=" & DefHistoryInterval)

            writersettings.WriteLine("RDAvgSpeed=" & RDAvgSpeed)
            writersettings.WriteLine("PrintReportTitle=" & PrintReportTitle)
            writersettings.WriteLine("HeaderDN=" & HeaderDN)
            writersettings.WriteLine("TextConfirm=" & TextConfirm)

            writersettings.WriteLine("Print1Day1Page=" & Print1Day1Page)

            writersettings.WriteLine("CalcPayTF=" & CalcPayTF)
            writersettings.WriteLine("DefaultHourPay=" & DefaultHourPay)
            writersettings.WriteLine("AssumeLastPosition=" & AssumeLastPosition)

            writersettings.WriteLine("ShowPostCode=" & ShowPostCode)
            writersettings.WriteLine("PCTextAlfa=" & PCTextAlfa)
            writersettings.WriteLine("PCTextColor=" & PCTextColor.Name)
            writersettings.WriteLine("GeneralPCTextSize=" & GeneralPCTextSize)
            writersettings.WriteLine("ShowPozKm=" & ShowPozKm)
            writersettings.WriteLine("PozKmMinZom=" & PozKmMinZom)
            writersettings.WriteLine("PozKmTextAlfa=" & PozKmTextAlfa)
            writersettings.WriteLine("PozKmTextColor=" & PozKmTextColor.Name)
            writersettings.WriteLine("PozKmTextSize=" & PozKmTextSize)
            writersettings.WriteLine("PKDigitM=" & PKDigitM)

            writersettings.WriteLine("ShowBlueMarkers=" & ShowBlueMarkers)
            writersettings.WriteLine("ShowBlueMarkersLimit=" & ShowBlueMarkersLimit)
            writersettings.WriteLine("ShowBlueList=" & ShowBlueList)
            writersettings.WriteLine("SavPinPos=" & SavPinPos)
            writersettings.WriteLine("ShowDifOdoRFP=" & ShowDifOdoRFP)
            writersettings.WriteLine("ShowOdoIndexFP=" & ShowOdoIndexFP)
            writersettings.WriteLine("ShowOdoIndexFAZ=" & ShowOdoIndexFAZ)
            writersettings.WriteLine("ShowAlerts=" & ShowAlerts)
            writersettings.WriteLine("SSA=" & SSA)
            writersettings.WriteLine("ACT=" & ACT)
            writersettings.WriteLine("PozKmEditor=" & PozKmEditor)

            writersettings.WriteLine("InPDIMinSpeed=" & InPDIMinSpeed)
            writersettings.WriteLine("InPDIMinPoz=" & InPDIMinPoz)
            writersettings.WriteLine("AlgorithmVer=" & AlgorithmVer)
            writersettings.WriteLine("TimeLimitAlgorithm=" & TimeLimitAlgorithm)

            writersettings.WriteLine("MidButtonGLink=" & MidButtonGLink)

            writersettings.WriteLine("Version=" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)
            writersettings.WriteLine("ShowWhatIsNew=" & ShowWhatIsNew)
            writersettings.WriteLine("DebugLog=" & DebugLog)

            writersettings.WriteLine("CalcNightProg=" & CalcNightProg)
            ' Night-programme times go through TSShort, the same formatting used for the
            ' working-hour lines below.
            writersettings.WriteLine("OraStartNightProg=" & TSShort(OraStartNightProg))
            writersettings.WriteLine("OraEndNightProg=" & TSShort(OraEndNightProg))
            writersettings.WriteLine("AutoIncrementDay=" & AutoIncDay)

            writersettings.WriteLine("LastGrupat=" & LastGrupat)

            writersettings.WriteLine("ShowDistWorkHour=" & ShowDistWorkHour)

            writersettings.WriteLine("RepTFInclSpeed=" & RepTFInclSpeed)
            writersettings.WriteLine("RepTFOreLucrateCalc=" & RepTFOreLucrateCalc)
            writersettings.WriteLine("AutoCombineTrips=" & AutoCombineTrips)
            writersettings.WriteLine("CombineTripsinDB=" & CombineTripsinDB)
            writersettings.WriteLine("ShowSQLCmd=" & ShowSQLCmd)
            writersettings.WriteLine("TimpDecimalDefault=" & TimpDecimalDefault)
            writersettings.WriteLine("ComboAddSectiiDN=" & ComboAddSectiiDN)

            ' Each ProgLucru in WorkHours becomes its own WorkingHours line, so this key repeats.
            ' For example, three entries give three lines of the form Zi;start;end. When WorkHours
            ' is Nothing, no such line is written.
            If WorkHours IsNot Nothing Then
                For Each PL As ProgLucru In WorkHours
                    writersettings.WriteLine("WorkingHours=" & PL.Zi.ToString & ";" & TSShort(PL.OraStart) & ";" & TSShort(PL.OraSfarsit))
                Next

            End If

            ' Close flushes the buffered lines to disk. Until it runs, the written settings may
            ' exist only in memory.
            writersettings.Close()

        Catch ex As Exception
            SendError("SaveSettings", ex)
        End Try
    End Sub


    Public Sub LoadPinPos()
        Try
            ' Adds one GMarkerGoogle to PinPosOverlay per line of PinPos.ini. The overlay is not
            ' cleared first, so markers already present stay, and calling this twice shows each
            ' pin twice. A missing file means no pins and no error.
            Dim fSetari As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\PinPos.ini"

            If Not System.IO.File.Exists(fSetari) Then
                Exit Sub
            End If

            Dim reader As New System.IO.StreamReader(fSetari)
            Dim Line As String

            Do
                Line = reader.ReadLine

                If Line Is Nothing Then
                    Exit Do
                Else
                    ' Fields are tooltip|lng|lat|type. PointLatLng takes latitude first, hence
                    ' Items(2) before Items(1). A line with fewer than four fields, or a type that
                    ' does not fit CByte, throws and stops the load at that line. Pins added
                    ' before it stay, and the error goes to SendError.
                    Dim Items() = Line.Split("|")

                    Dim pos As New GMarkerGoogle(New PointLatLng(Items(2), Items(1)), CType(CByte(Items(3)), GMarkerGoogleType))

                    ' Tooltips are shown permanently rather than only on hover, in 12-pixel bold
                    ' Arial with 5-pixel padding.
                    pos.ToolTipMode = MarkerTooltipMode.Always
                    pos.ToolTipText = Items(0)
                    pos.ToolTip.TextPadding = New Size(5, 5)
                    pos.ToolTip.Font = New Drawing.Font("Arial", 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)
                    PinPosOverlay.Markers.Add(pos)
                End If
            Loop Until Line Is Nothing
            reader.Close()

        Catch ex As Exception
            SendError("LoadPinPos", ex)

        End Try
    End Sub

    ''' <summary>
    ''' Writes PinPos.ini from PinPosOverlay, one "tooltip|lng|lat|markerType" line per marker,
    ''' the format LoadPinPos reads.
    ''' </summary>
    Public Sub SavePinPos()
        Try
            ' Every line is built in memory first and then written in one WriteAllLines call,
            ' which replaces the whole file. With no markers, the file is left empty.
            Dim Lines As New List(Of String)
            For Each pos As GMarkerGoogle In PinPosOverlay.Markers
                ' Line breaks in the tooltip become spaces so each marker stays on one line, which
                ' LoadPinPos needs because it reads line by line. The marker type is saved as its
                ' integer value, which LoadPinPos converts back through CByte.
                Lines.Add(pos.ToolTipText.Replace(vbCrLf, " ").Replace(vbLf, " ") & "|" & pos.Position.Lng & "|" & pos.Position.Lat & "|" & CInt(pos.Type))
            Next
            File.WriteAllLines(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\PinPos.ini", Lines)
        Catch ex As Exception
            SendError("SavePinPos", ex)
        End Try
    End Sub

    Friend Sub ScrieMySQLCMD(command As String)
        Try
            Dim LockScriere As New Object
            ' Appends the command as one line per call to CreareTraseu.txt, creating the file
            ' first when it is missing. The writer is flushed and closed on each call, so the line
            ' is on disk when the method returns. Errors go to SendError.
            Dim fileComenziMySQL As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\CreareTraseu.txt"

            SyncLock LockScriere
                If Not File.Exists(fileComenziMySQL) Then
                    ' CreateText returns an open writer, so it is closed at once; only the empty
                    ' file is wanted here.
                    File.CreateText(fileComenziMySQL).Close()
                End If


                Dim LogWriter As System.IO.StreamWriter = System.IO.File.AppendText(fileComenziMySQL)
                LogWriter.WriteLine(command)
                LogWriter.Flush()
                LogWriter.Close()
            End SyncLock
        Catch ex As Exception
            SendError("ScrieMySQLCMD", ex)
        End Try
    End Sub
    Private Sub ScrieDebugLog(Text As String)
        Try
            Dim LockScriere As New Object
            ' Uses the same append pattern as ScrieMySQLCMD, but writes to DebugLog.txt. The empty
            ' Catch drops every error, so debug logging never raises or reports a failure.
            Dim DebugFile As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\DebugLog.txt"

            SyncLock LockScriere
                If Not File.Exists(DebugFile) Then
                    File.CreateText(DebugFile).Close()
                End If


                Dim LogWriter As System.IO.StreamWriter = System.IO.File.AppendText(DebugFile)
                LogWriter.WriteLine(Text)
                LogWriter.Flush()
                LogWriter.Close()
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub


    Public Function GetDNAntetInfo(Terminal As TerminalInfoCL) As InfoAntetDN
        ' All fields start as String.Empty. A missing HeaderDN.ini, no matching line, or an
        ' exception caught below therefore returns empty strings for every field not yet filled.
        GetDNAntetInfo.Judet = String.Empty
        GetDNAntetInfo.TipSectie = String.Empty
        GetDNAntetInfo.TipBaza = String.Empty
        GetDNAntetInfo.NumeBaza = String.Empty
        GetDNAntetInfo.SefBaza = String.Empty
        GetDNAntetInfo.Firma = String.Empty
        GetDNAntetInfo.SefFirma = String.Empty

        Try
            ' HeaderDN.ini is read as semicolon-separated lines. The first line starting with the
            ' terminal's Group is used, and its fields 1 to 4 fill TipSectie, SefBaza, Firma and
            ' SefFirma.
            Dim HeaderDN As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\HeaderDN.ini"

            If Not File.Exists(HeaderDN) Then
                Exit Function
            End If

            Dim reader As New System.IO.StreamReader(HeaderDN)
            Dim Line As String

            Do
                Line = reader.ReadLine

                If Line Is Nothing Then
                    Exit Do
                Else
                    If Not Line.StartsWith("#") = True Or Not Line.StartsWith("[") = True Then
                        If Line.StartsWith(Terminal.Group) = True Then
                            Dim HDN() = Line.Split(";")
                            ' Base and county come from the group name itself. The part before the
                            ' first '-' is split at its first space into type and name, and the
                            ' part after the '-' is the county. For example, Group "B Nord-CJ"
                            ' gives TipBaza "B", NumeBaza "Nord" and Judet "CJ". A group with no
                            ' space or no '-' throws here, and the empty Catch returns only the
                            ' fields assigned before the failure.
                            Dim GrDim() = Terminal.Group.Split("-")

                            Dim Baza() = GrDim(0).Split(New Char() {" "c}, 2)
                            GetDNAntetInfo.TipBaza = Baza(0)
                            GetDNAntetInfo.NumeBaza = Baza(1)
                            GetDNAntetInfo.Judet = GrDim(1)

                            ' A matched line with fewer than five ';'-separated fields throws on
                            ' these indexes, and the later header fields keep their empty values.
                            GetDNAntetInfo.TipSectie = HDN(1)

                            GetDNAntetInfo.SefBaza = HDN(2)
                            GetDNAntetInfo.Firma = HDN(3)
                            GetDNAntetInfo.SefFirma = HDN(4)
                            ' The loop stops at the first match, so later lines for the same group
                            ' are ignored.
                            Exit Do
                        End If
                    End If
                End If
            Loop Until Line Is Nothing
            reader.Close()

        Catch ex As Exception
        End Try
    End Function

    Public Function GetDNDislocInfo(BazaDislocarii As String) As InfoDislocDN
        ' Unlike GetDNAntetInfo, unmatched results here are Nothing rather than String.Empty. A
        ' missing file, no match or a caught exception all return Nothing in both fields.
        GetDNDislocInfo.Firma = Nothing
        GetDNDislocInfo.SefFirma = Nothing

        Try
            Dim HeaderDN As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\GPS Fleet Monitor\HeaderDN.ini"

            If Not File.Exists(HeaderDN) Then
                Exit Function
            End If

            Dim reader As New System.IO.StreamReader(HeaderDN)
            Dim Line As String

            Do
                Line = reader.ReadLine

                If Line Is Nothing Then
                    Exit Do
                Else
                    If Not Line.StartsWith("#") = True Or Not Line.StartsWith("[") = True Then
                        ' A line matches when it contains BazaDislocarii anywhere, not only as a
                        ' prefix, so the first line mentioning it in any field wins. Fields 3 and
                        ' 4 are read as in GetDNAntetInfo. A Nothing argument makes Contains
                        ' throw, and the empty Catch then returns both fields as Nothing.
                        If Line.Contains(BazaDislocarii) = True Then
                            Dim HDN() = Line.Split(";")


                            GetDNDislocInfo.Firma = HDN(3)
                            GetDNDislocInfo.SefFirma = HDN(4)
                            Exit Do
                        End If
                    End If
                End If
            Loop Until Line Is Nothing
            reader.Close()

        Catch ex As Exception
        End Try
    End Function

    Friend Function VerificaDislocare(IdTerminal As UInt32) As String
        ' Searches ListaDislocari in order for the first entry whose Id_terminal equals IdTerminal
        ' and returns its BazadeDislocare. It returns Nothing when the list is Nothing or no entry
        ' matches.
        VerificaDislocare = Nothing


        If ListaDislocari IsNot Nothing Then
            For Each Dislocare In ListaDislocari
                If Dislocare.Id_terminal = IdTerminal Then
                    VerificaDislocare = Dislocare.BazadeDislocare
                    Exit For
                End If
            Next
        End If
    End Function

    Public Function ReplaceAntetBaza(Text As String) As String
        ' Expands only the first code found in the order tested, replacing every occurrence of
        ' that one code; text with no match comes back unchanged. Checks are case-sensitive
        ' substrings, so order matters. "SDN" is tested before "D", giving "Sectia Drumuri
        ' Nationale" rather than "SDistrictN". Because "B" is tested second, any text with an
        ' uppercase B stops there; for example, "CIC B" becomes "CIC Baza" and the CIC check is
        ' never reached.
        Dim returnString As String = Text
        If Text.Contains("PS") = True Then
            returnString = Text.Replace("PS", "Punct Sprijin")
        ElseIf Text.Contains("B") = True Then
            returnString = Text.Replace("B", "Baza")
        ElseIf Text.Contains("CIC") = True Then
            returnString = Text.Replace("CIC", "Centrul de Intretinere si Coordonare")
        ElseIf Text.Contains("CIM") = True Then
            returnString = Text.Replace("CIM", "Centrul de Intretinere si Monitorizare")

        ElseIf Text.Contains("SIA") = True Then
            returnString = Text.Replace("SIA", "Sectia Intretinere Autostrazi")

        ElseIf Text.Contains("SA") = True Then
            returnString = Text.Replace("SA", "Sectia Autostrazi")
        ElseIf Text.Contains("SP") = True Then
            returnString = Text.Replace("SP", "Sectia Productie")
        ElseIf Text.Contains("SDN") = True Then
            returnString = Text.Replace("SDN", "Sectia Drumuri Nationale")
        ElseIf Text.Contains("CJ") = True Then
            returnString = Text.Replace("CJ", "Consilul Judetean")
        ElseIf Text.Contains("DJ") = True Then
            returnString = Text.Replace("DJ", "Drumuri Judetene")
        ElseIf Text.Contains("D") = True Then
            returnString = Text.Replace("D", "District")
        ElseIf Text.Contains("P") = True Then
            returnString = Text.Replace("P", "Productie")
        End If
        Return returnString
    End Function
    Public Function ReplaceAntetSectie(Text As String) As String
        ' Follows the same first-match rule over section codes only. The result starts as Text, so
        ' no match returns it unchanged. For example, "SA Nord" becomes "Sectia Autostrazi Nord".
        ReplaceAntetSectie = Text

        If Text.Contains("SIA") = True Then
            ReplaceAntetSectie = Text.Replace("SIA", "Sectia Intretinere Autostrazi")
        ElseIf Text.Contains("SA") = True Then
            ReplaceAntetSectie = Text.Replace("SA", "Sectia Autostrazi")
        ElseIf Text.Contains("SP") = True Then
            ReplaceAntetSectie = Text.Replace("SP", "Sectia Productie")
        ElseIf Text.Contains("SDN") = True Then
            ReplaceAntetSectie = Text.Replace("SDN", "Sectia Drumuri Nationale")
        ElseIf Text.Contains("CJ") = True Then
            ReplaceAntetSectie = Text.Replace("CJ", "Consilul Judetean")
        ElseIf Text.Contains("DJ") = True Then
            ReplaceAntetSectie = Text.Replace("DJ", "Drumuri Judetene")
        End If
    End Function
    Public Function ReplaceAntetResJud(Text As String) As String
        ' Maps a county code to a city name by the same first-match, case-sensitive substring
        ' rule, returning Text unchanged when nothing matches. The test order decides which code
        ' wins when one text holds two: "SJ CJ" becomes "Zalau CJ" because SJ is tested first.
        ' "Buc" is the only mixed-case code and needs that exact casing.
        ReplaceAntetResJud = Text

        If Text.Contains("SJ") = True Then
            ReplaceAntetResJud = Text.Replace("SJ", "Zalau")
        ElseIf Text.Contains("CJ") = True Then
            ReplaceAntetResJud = Text.Replace("CJ", "Cluj-Napoca")
        ElseIf Text.Contains("BN") = True Then
            ReplaceAntetResJud = Text.Replace("BN", "Bistrita")
        ElseIf Text.Contains("SM") = True Then
            ReplaceAntetResJud = Text.Replace("SM", "Satu Mare")
        ElseIf Text.Contains("BH") = True Then
            ReplaceAntetResJud = Text.Replace("BH", "Oradea")
        ElseIf Text.Contains("AB") = True Then
            ReplaceAntetResJud = Text.Replace("AB", "Alba Iulia")
        ElseIf Text.Contains("MS") = True Then
            ReplaceAntetResJud = Text.Replace("MS", "Targu Mures")
        ElseIf Text.Contains("TM") = True Then
            ReplaceAntetResJud = Text.Replace("TM", "Timisoara")
        ElseIf Text.Contains("CS") = True Then
            ReplaceAntetResJud = Text.Replace("CS", "Caransebes")
        ElseIf Text.Contains("MM") = True Then
            ReplaceAntetResJud = Text.Replace("MM", "Baia Mare")
        ElseIf Text.Contains("SB") = True Then
            ReplaceAntetResJud = Text.Replace("SB", "Sibiu")
        ElseIf Text.Contains("HD") = True Then
            ReplaceAntetResJud = Text.Replace("HD", "Deva")
        ElseIf Text.Contains("BZ") = True Then
            ReplaceAntetResJud = Text.Replace("BZ", "Buzau")
        ElseIf Text.Contains("BV") = True Then
            ReplaceAntetResJud = Text.Replace("BV", "Brasov")
        ElseIf Text.Contains("AR") = True Then
            ReplaceAntetResJud = Text.Replace("AR", "Arad")
        ElseIf Text.Contains("PH") = True Then
            ReplaceAntetResJud = Text.Replace("PH", "Ploiesti")
        ElseIf Text.Contains("AG") = True Then
            ReplaceAntetResJud = Text.Replace("AG", "Pitesti")
        ElseIf Text.Contains("BC") = True Then
            ReplaceAntetResJud = Text.Replace("BC", "Bacau")
        ElseIf Text.Contains("BT") = True Then
            ReplaceAntetResJud = Text.Replace("BT", "Botosani")
        ElseIf Text.Contains("BR") = True Then
            ReplaceAntetResJud = Text.Replace("BR", "Braila")
        ElseIf Text.Contains("CL") = True Then
            ReplaceAntetResJud = Text.Replace("CL", "Calarasi")
        ElseIf Text.Contains("CT") = True Then
            ReplaceAntetResJud = Text.Replace("CT", "Constanta")
        ElseIf Text.Contains("CV") = True Then
            ReplaceAntetResJud = Text.Replace("CV", "Sfantu Gheorghe")
        ElseIf Text.Contains("DB") = True Then
            ReplaceAntetResJud = Text.Replace("DB", "Targoviste")
        ElseIf Text.Contains("DJ") = True Then
            ReplaceAntetResJud = Text.Replace("DJ", "Craiova")
        ElseIf Text.Contains("GL") = True Then
            ReplaceAntetResJud = Text.Replace("GL", "Galati")
        ElseIf Text.Contains("GR") = True Then
            ReplaceAntetResJud = Text.Replace("GR", "Giurgiu")
        ElseIf Text.Contains("GJ") = True Then
            ReplaceAntetResJud = Text.Replace("GJ", "Targu Jiu")
        ElseIf Text.Contains("HR") = True Then
            ReplaceAntetResJud = Text.Replace("HR", "Miercurea Ciuc")
        ElseIf Text.Contains("IL") = True Then
            ReplaceAntetResJud = Text.Replace("IL", "Slobozia")
        ElseIf Text.Contains("IS") = True Then
            ReplaceAntetResJud = Text.Replace("IS", "Iasi")
        ElseIf Text.Contains("MH") = True Then
            ReplaceAntetResJud = Text.Replace("MH", "Drobeta Turnu Severin")
        ElseIf Text.Contains("NT") = True Then
            ReplaceAntetResJud = Text.Replace("NT", "Piatra Neamt")
        ElseIf Text.Contains("OT") = True Then
            ReplaceAntetResJud = Text.Replace("OT", "Slatina")
        ElseIf Text.Contains("SV") = True Then
            ReplaceAntetResJud = Text.Replace("SV", "Suceava")
        ElseIf Text.Contains("TR") = True Then
            ReplaceAntetResJud = Text.Replace("TR", "Alexandria")
        ElseIf Text.Contains("TL") = True Then
            ReplaceAntetResJud = Text.Replace("TL", "Tulcea")
        ElseIf Text.Contains("VS") = True Then
            ReplaceAntetResJud = Text.Replace("VS", "Vaslui")
        ElseIf Text.Contains("VL") = True Then
            ReplaceAntetResJud = Text.Replace("VL", "Ramnicu Valcea")
        ElseIf Text.Contains("VN") = True Then
            ReplaceAntetResJud = Text.Replace("VN", "Focsani")
        ElseIf Text.Contains("Buc") = True Then
            ReplaceAntetResJud = Text.Replace("Buc", "Bucuresti")
        ElseIf Text.Contains("OR") = True Then
            ReplaceAntetResJud = Text.Replace("OR", "Orsova")
        End If
    End Function

End Class
