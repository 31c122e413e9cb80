Imports BSE.Windows.Forms
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports DGVPrinterHelper
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
#Region "$Variabile"

#End Region

#Region "$Functii"
    ''' <summary>
    ''' Replaces a county code found anywhere in Text with the county's full name. The checks run in
    ''' the listed order and stop at the first code found, so only that one code is replaced, at
    ''' every place it occurs. For example "Sediu CJ" becomes "Sediu Cluj". Matching is
    ''' case-sensitive, text with no listed code comes back unchanged, and a Nothing Text throws at
    ''' the first Contains call.
    ''' </summary>
    Public Function ReplaceAntetJud(ByVal Text As String) As String
        Dim judet As String = Text
        If Text.Contains("SJ") Then
            judet = Text.Replace("SJ", "Salaj")
            Return judet
        End If

        If Text.Contains("CJ") Then
            judet = Text.Replace("CJ", "Cluj")
            Return judet
        End If

        If Text.Contains("BN") Then
            judet = Text.Replace("BN", "Bistrita-Nasaud")
            Return judet
        End If

        If Text.Contains("SM") Then
            judet = Text.Replace("SM", "Satu Mare")
            Return judet
        End If

        If Text.Contains("BH") Then
            judet = Text.Replace("BH", "Bihor")
            Return judet
        End If

        If Text.Contains("AB") Then
            judet = Text.Replace("AB", "Alba")
            Return judet
        End If

        If Text.Contains("MS") Then
            judet = Text.Replace("MS", "Mures")
            Return judet
        End If

        If Text.Contains("TM") Then
            judet = Text.Replace("TM", "Timis")
            Return judet
        End If

        If Text.Contains("CS") Then
            judet = Text.Replace("CS", "Carans Severin")
            Return judet
        End If

        If Text.Contains("MM") Then
            judet = Text.Replace("MM", "Maramures")
            Return judet
        End If

        If Text.Contains("SB") Then
            judet = Text.Replace("SB", "Sibiu")
            Return judet
        End If

        If Text.Contains("HD") Then
            judet = Text.Replace("HD", "Hunedoara")
            Return judet
        End If

        If Text.Contains("BZ") Then
            judet = Text.Replace("BZ", "Buzau")
            Return judet
        End If

        If Text.Contains("BV") Then
            judet = Text.Replace("BV", "Brasov")
            Return judet
        End If

        If Text.Contains("AR") Then
            judet = Text.Replace("AR", "Arad")
            Return judet
        End If

        If Text.Contains("PH") Then
            judet = Text.Replace("PH", "Prahova")
            Return judet
        End If

        If Text.Contains("AG") Then
            judet = Text.Replace("AG", "Arges")
            Return judet
        End If

        If Text.Contains("BC") Then
            judet = Text.Replace("BC", "Bacau")
            Return judet
        End If

        If Text.Contains("BT") Then
            judet = Text.Replace("BT", "Botosani")
            Return judet
        End If

        If Text.Contains("BR") Then
            judet = Text.Replace("BR", "Braila")
            Return judet
        End If

        If Text.Contains("CL") Then
            judet = Text.Replace("CL", "Calarasi")
            Return judet
        End If

        If Text.Contains("CT") Then
            judet = Text.Replace("CT", "Constanta")
            Return judet
        End If

        If Text.Contains("CV") Then
            judet = Text.Replace("CV", "Covasna")
            Return judet
        End If

        If Text.Contains("DB") Then
            judet = Text.Replace("DB", "Dambovita")
            Return judet
        End If

        If Text.Contains("DJ") Then
            judet = Text.Replace("DJ", "Dolj")
            Return judet
        End If

        If Text.Contains("GL") Then
            judet = Text.Replace("GL", "Galati")
            Return judet
        End If

        If Text.Contains("GR") Then
            judet = Text.Replace("GR", "Giurgiu")
            Return judet
        End If

        If Text.Contains("GJ") Then
            judet = Text.Replace("GJ", "Gorj")
            Return judet
        End If

        If Text.Contains("HR") Then
            judet = Text.Replace("HR", "Harghita")
            Return judet
        End If

        If Text.Contains("IL") Then
            judet = Text.Replace("IL", "Ialomita")
            Return judet
        End If

        If Text.Contains("IS") Then
            judet = Text.Replace("IS", "Iasi")
            Return judet
        End If

        If Text.Contains("MH") Then
            judet = Text.Replace("MH", "Mehedinti")
            Return judet
        End If

        If Text.Contains("NT") Then
            judet = Text.Replace("NT", "Neamt")
            Return judet
        End If

        If Text.Contains("OT") Then
            judet = Text.Replace("OT", "Olt")
            Return judet
        End If

        If Text.Contains("SV") Then
            judet = Text.Replace("SV", "Suceava")
            Return judet
        End If

        If Text.Contains("TR") Then
            judet = Text.Replace("TR", "Teleorman")
            Return judet
        End If

        If Text.Contains("TL") Then
            judet = Text.Replace("TL", "Tulcea")
            Return judet
        End If

        If Text.Contains("VS") Then
            judet = Text.Replace("VS", "Vaslui")
            Return judet
        End If

        If Text.Contains("VL") Then
            judet = Text.Replace("VL", "Valcea")
            Return judet
        End If

        If Text.Contains("VN") Then
            judet = Text.Replace("VN", "Vrancea")
            Return judet
        End If

        If Text.Contains("Buc") Then
            judet = Text.Replace("Buc", "Bucuresti")
            Return judet
        End If

        Return judet
    End Function

    ''' <summary>
    ''' Maps text containing a county name to its code by testing the names in order and keeping the
    ''' first one that matches. For example "Jud. Sibiu" gives "SB". Both the spaced and the
    ''' hyphenated Bistrita spellings give "BN". Text with no listed name gives an empty string, and
    ''' a Nothing Text throws.
    ''' </summary>
    Public Function GetCodJudet(ByVal Text As String) As String
        Dim codjudet As String = ""

        If Text.Contains("Salaj") Then
            codjudet = "SJ"
        ElseIf Text.Contains("Cluj") Then
            codjudet = "CJ"
        ElseIf Text.Contains("Bistrita Nasaud") Then
            codjudet = "BN"
        ElseIf Text.Contains("Bistrita-Nasaud") Then
            codjudet = "BN"
        ElseIf Text.Contains("Satu Mare") Then
            codjudet = "SM"
        ElseIf Text.Contains("Bihor") Then
            codjudet = "BH"
        ElseIf Text.Contains("Alba") Then
            codjudet = "AB"
        ElseIf Text.Contains("Mures") Then
            codjudet = "MS"
        ElseIf Text.Contains("Timis") Then
            codjudet = "TM"
        ElseIf Text.Contains("Carans Severin") Then
            codjudet = "CS"
        ElseIf Text.Contains("Maramures") Then
            codjudet = "MM"
        ElseIf Text.Contains("Sibiu") Then
            codjudet = "SB"
        ElseIf Text.Contains("Hunedoara") Then
            codjudet = "HD"
        ElseIf Text.Contains("Buzau") Then
            codjudet = "BZ"
        ElseIf Text.Contains("Brasov") Then
            codjudet = "BV"
        ElseIf Text.Contains("Arad") Then
            codjudet = "AR"
        ElseIf Text.Contains("Prahova") Then
            codjudet = "PH"
        ElseIf Text.Contains("Arges") Then
            codjudet = "AG"
        ElseIf Text.Contains("Bacau") Then
            codjudet = "BC"
        ElseIf Text.Contains("Botosani") Then
            codjudet = "BT"
        ElseIf Text.Contains("Braila") Then
            codjudet = "BR"
        ElseIf Text.Contains("Calarasi") Then
            codjudet = "CL"
        ElseIf Text.Contains("Constanta") Then
            codjudet = "CT"
        ElseIf Text.Contains("Covasna") Then
            codjudet = "CV"
        ElseIf Text.Contains("Dambovita") Then
            codjudet = "DB"
        ElseIf Text.Contains("Dolj") Then
            codjudet = "DJ"
        ElseIf Text.Contains("Galati") Then
            codjudet = "GL"
        ElseIf Text.Contains("Giurgiu") Then
            codjudet = "GR"
        ElseIf Text.Contains("Gorj") Then
            codjudet = "GJ"
        ElseIf Text.Contains("Harghita") Then
            codjudet = "HR"
        ElseIf Text.Contains("Ialomita") Then
            codjudet = "IL"
        ElseIf Text.Contains("Iasi") Then
            codjudet = "IS"
        ElseIf Text.Contains("Mehedinti") Then
            codjudet = "MH"
        ElseIf Text.Contains("Neamt") Then
            codjudet = "NT"
        ElseIf Text.Contains("Olt") Then
            codjudet = "OT"
        ElseIf Text.Contains("Suceava") Then
            codjudet = "SV"
        ElseIf Text.Contains("Teleorman") Then
            codjudet = "TR"
        ElseIf Text.Contains("Tulcea") Then
            codjudet = "TL"
        ElseIf Text.Contains("Vaslui") Then
            codjudet = "VS"
        ElseIf Text.Contains("Valcea") Then
            codjudet = "VL"
        ElseIf Text.Contains("Vrancea") Then
            codjudet = "VN"
        ElseIf Text.Contains("Bucuresti") Then
            codjudet = "Buc"
        ElseIf Text.Contains("Ilfov") Then
            codjudet = "IF"
        End If

        Return codjudet
    End Function

    ''' <summary>
    ''' Turns a coordinate into a nine-digit integer. The value is multiplied by 10^7, and each of
    ''' its lowest nine decimal digits is shifted by 7 modulo 10. For example 46.7712345 becomes
    ''' 467712345, whose digits from the right are 5,4,3,2,1,7,7,6,4. These turn into
    ''' 2,1,0,9,8,4,4,3,1, giving 134489012.
    ''' </summary>
    Private Function Enc(ByVal number As Double) As Integer
        Dim newnr As Integer = 0
        ' Keeps seven decimal places as whole digits. Only nine digits are read, so an input of
        ' 100 or more loses its leading digits.
        number *= 10000000

        For i As Integer = 0 To 8
            Dim digit As Byte = number Mod 10
            number = Int(number / 10)
            ' Digit i goes back to position i. Because the shift is applied digit by digit, no
            ' carry passes to the next position.
            newnr += ((digit + 7) Mod 10) * (10 ^ i)
        Next

        Return newnr
    End Function

    ''' <summary>
    ''' Reverses Enc. Adding 3 modulo 10 undoes Enc's +7, since the two shifts sum to 10. For
    ''' example 134489012 gives back the digits of 467712345, which is 46.7712345 after scaling.
    ''' </summary>
    Private Function Dec(ByVal number As Integer) As Double
        Dim newnr As Double

        For i As Integer = 0 To 8
            Dim digit As Byte = number Mod 10
            number = Int(number / 10)
            ' Each restored digit goes back to its original position, so the nine digits are
            ' rebuilt exactly as Enc read them.
            newnr += ((digit + 3) Mod 10) * (10 ^ i)
        Next

        ' Moves the decimal point back by seven places, matching the multiplication by 10^7 in
        ' Enc.
        newnr *= 10 ^ -7
        Return newnr
    End Function

    ''' <summary>
    ''' Handles a reply of the form "tag|status|line". A status of "0" shows the failing command's
    ''' line number. A reply with too few fields throws at the index and is passed to SendError.
    ''' </summary>
    Private Sub SQLReply(ByVal message As String)
        Try
            Dim words As String() = message.Split("|")

            If words(1) = "0" Then
                MessageBox.Show("Eroare la executia comenzii din linia " & words(2) & ".",
                               "Comanda SQL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            SendError("SQLReply", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Computes the great-circle distance in meters between two map points with the haversine
    ''' formula. The Double result is rounded to Integer on return. For example two points one
    ''' degree of latitude apart on the same meridian give about 111195.
    ''' </summary>
    Public Function Distance(LatLong1 As PointLatLng, LatLong2 As PointLatLng) As Integer
        Const earthRadius = 6371000 'Radius of the earth in meters

        Dim lat1 = ToRadians(LatLong1.Lat)
        Dim lat2 = ToRadians(LatLong2.Lat)
        Dim lon = ToRadians(LatLong2.Lng - LatLong1.Lng)
        Dim dLat = ToRadians(LatLong2.Lat - LatLong1.Lat)

        ' a is the square of half the chord length between the points on a unit sphere. c is the
        ' central angle in radians.
        Dim a = Math.Sin(dLat / 2) * Math.Sin(dLat / 2) +
                Math.Cos(lat1) * Math.Cos(lat2) *
                Math.Sin(lon / 2) * Math.Sin(lon / 2)
        Dim c = 2 * Math.Atan2(Math.Sqrt(a), Math.Sqrt(1 - a))
        Dim d = earthRadius * c

        Return d
    End Function

    ''' <summary>
    ''' Returns the initial compass bearing from the first point to the second, in whole degrees
    ''' clockwise from north. For example, from a point on the equator to a point further east on
    ''' the equator, the result is 90.
    ''' </summary>
    Public Function Bearing(LatLong1 As PointLatLng, LatLong2 As PointLatLng) As Integer
        Dim lat1 = ToRadians(LatLong1.Lat)
        Dim lat2 = ToRadians(LatLong2.Lat)
        Dim dlon = ToRadians(LatLong2.Lng - LatLong1.Lng)

        Dim v_y = Math.Sin(dlon) * Math.Cos(lat2)
        Dim v_x = Math.Cos(lat1) * Math.Sin(lat2) - Math.Sin(lat1) * Math.Cos(lat2) * Math.Cos(dlon)
        ' Atan2 returns -180..180 degrees. Adding 360 and taking Mod 360 moves this into 0..360,
        ' so -90 becomes 270. The value is then rounded to Integer on return.
        Return (ToDegrees(Math.Atan2(v_y, v_x)) + 360) Mod 360
    End Function

    Private Function ToRadians(degrees As Double) As Double
        Return degrees * (Math.PI / 180)
    End Function

    Private Function ToDegrees(radians As Double) As Double
        Return radians / Math.PI * 180
    End Function

    ''' <summary>
    ''' Asks the update server for the newest version and offers to install it when it is newer than
    ''' the running assembly. The manual flag only decides whether the "error" and "no updates"
    ''' boxes are shown; an available update is always offered.
    ''' </summary>
    Friend Sub CheckUpdate(Optional manual As Boolean = False)
        Dim appName As String = "general"
        Dim forTest As String = ""

        Dim admin As Boolean = False

        Dim identity = System.Security.Principal.WindowsIdentity.GetCurrent()
        Dim principal = New System.Security.Principal.WindowsPrincipal(identity)
        ' Administrator status only changes the path taken: a non-administrator is warned first
        ' and still continues unless they answer No.
        admin = principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)

        ' GFM_UPDATE_URL points the update check at another server, e.g. a local one.
        Dim UpdateURL As String = If(Environment.GetEnvironmentVariable("GFM_UPDATE_URL"), "http://www.updates.example/update/" & appName & "/" & forTest)
        ' A reply that does not parse as a version fails TryParse and falls into the Else branch
        ' below. There the literal "0.00" is reported as a server error, and any other reply is
        ' reported as up to date.
        Dim LastVerNr As String = UpdateApp.LastUpdateVer(UpdateURL)

        Dim lastVer As System.Version = Nothing
        ' Compares System.Version values rather than strings, so "1.10" ranks above "1.9".
        If System.Version.TryParse(LastVerNr, lastVer) AndAlso lastVer > My.Application.Info.Version Then
            'versiune noua
            If MsgBox("Exista actualizari ale aplicatiei GPS Fleet Monitor." &
                      vbNewLine & "Versiunea cea mai noua este " & LastVerNr &
                      vbNewLine & "Doriti sa aplicati actualizarile?",
                      MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.SystemModal,
                      "Actualizare Aplicatie") = MsgBoxResult.Yes Then
                ' The update runs when the warning box returns anything other than No.
                If Not admin Then
                    If MsgBox("Aplicatia nu ruleaza ca Adminstrator." & vbNewLine &
                              "Atentie! Pt. Windows10 si Windows11 trebuie sa rulati programul ca administrator pt. a se actualiza." &
                              vbNewLine & "Inchideti aplicatia apoi repornti prin apasarea click dreapta pe iconita GPS Fleet Monitor" &
                              " si alegeti Ruleaza ca Administrator." & vbNewLine & "Doriti sa continuati acum?",
                              MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.SystemModal,
                              "Actualizare Aplicatie") <> MsgBoxResult.No Then
                        If UpdateApp.Update(UpdateURL) Then
                            ' After a successful download the helper executable is started and End
                            ' stops this process at once, without further form events.
                            Process.Start(My.Application.Info.DirectoryPath & "\RenFiles.exe")
                            End
                        End If
                    End If
                Else
                    If UpdateApp.Update(UpdateURL) Then
                        Process.Start(My.Application.Info.DirectoryPath & "\RenFiles.exe")
                        End
                    End If
                End If
            End If

        Else
            If LastVerNr = "0.00" Then 'Eroare la comunicare cu serverul de actualizari
                If manual Then
                    MessageBox.Show("A aparut o eroare la verificarea actualizarilor.",
                                    "Actualizare Aplicatie",
                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else 'este cea mai noua versiune
                If manual Then
                    MessageBox.Show("Nu exista actualizari.",
                                    "Actualizare Aplicatie",
                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parses "tag|terminal|docId|name|seconds|alert" into a Doc and appends it to Docs, creating
    ''' the list on first use. A field that fails conversion, such as a document id above 255 for
    ''' CByte, throws; the error is sent to SendError and nothing is added.
    ''' </summary>
    Private Sub MakeDocList(ByVal msg As String)
        Try
            If Docs Is Nothing Then
                Docs = New List(Of Doc)
            End If

            Dim clr As String() = msg.Split("|")
            Dim Doc As New Doc
            Doc.idTerm = CUInt(clr(1))
            Doc.idDoc = CByte(clr(2))
            Doc.DocName = clr(3)
            ' The expiry date is stored on the wire as seconds since 2010-01-01 00:00. For example
            ' 86400 gives 2010-01-02.
            Doc.DataExp = New Date(2010, 1, 1, 0, 0, 0, 0)
            Dim Sec As UInteger = CUInt(clr(4))
            Doc.DataExp = Doc.DataExp.AddSeconds(Sec)
            Doc.AlertMsg = CBool(clr(5))
            Docs.Add(Doc)
        Catch ex As Exception
            SendError("MakeDocList", ex)
        End Try
    End Sub

#End Region

#Region "$Interfata grafica"
    ''' <summary>
    ''' Clears the document and event panels, then refills them for the terminal now selected. When
    ''' the selection is empty, every control stays cleared and disabled.
    ''' </summary>
    Private Sub lstAETerminals_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAETerminals.SelectedIndexChanged
        Try
            clbAEDocs.Items.Clear()
            dtpAEDataExp.Enabled = False
            btnAEAddDoc.Enabled = False
            btnAEDelDoc.Enabled = False

            clbAEEvScadente.Items.Clear()
            txtAEKmScadent.Text = String.Empty
            cmbAEKmInterval.SelectedIndex = -1
            btnAEAddEv.Enabled = False
            btnAEDelEv.Enabled = False
            btnAEDoneEv.Enabled = False


            If lstAETerminals.SelectedIndex <> -1 Then
                ' MyTerminalsList is looked up by the list entry's display text, so the text in
                ' lstAETerminals must match the dictionary key.
                Dim mydevice As TerminalInfoCL = MyTerminalsList.Item(lstAETerminals.SelectedItem.ToString)

                ' New documents can only be added while IsConnected, because adding one sends a
                ' message to the server.
                btnAEAddDoc.Enabled = IsConnected

                If Not Docs Is Nothing Then
                    For Each Doc In Docs
                        If Doc.idTerm = mydevice.Id Then
                            clbAEDocs.Items.Add(Doc.DocName, Doc.AlertMsg)
                        End If
                    Next
                End If

                ' Scheduled events are listed and editable only for FMS or GPSCounter odometer
                ' types. All other terminals get the event panel disabled through EvScadUI(False).
                If GetOdometerType(mydevice) = TipOdometru.FMS OrElse GetOdometerType(mydevice) = TipOdometru.GPSCounter Then
                    If Not EvScad Is Nothing Then
                        For Each Scad In EvScad
                            If Scad.idTerm = mydevice.Id Then
                                clbAEEvScadente.Items.Add(Scad.Eveniment, Scad.AlertMsg)
                            End If
                        Next
                    End If

                    EvScadUI(True)
                    btnAEAddEv.Enabled = IsConnected
                Else
                    EvScadUI(False)
                End If


            End If
        Catch ex As Exception
            SendError("lstAETerminals_SelectedIndexChanged", ex)
        End Try
    End Sub

#Region "Documente Conducator"
    ''' <summary>
    ''' Loads the selected document's expiry date into the picker. The picker is not focused during
    ''' this assignment, so its ValueChanged handler does not call DocModify.
    ''' </summary>
    Private Sub clbAEDocs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clbAEDocs.SelectedIndexChanged
        Try
            If clbAEDocs.SelectedIndex <> -1 Then
                dtpAEDataExp.Enabled = True
                btnAEDelDoc.Enabled = True
                ' Documents are matched by terminal id and by name. If two documents share a name,
                ' the first one in Docs is used.
                Dim Id As UInt32 = MyTerminalsList.Item(lstAETerminals.SelectedItem).Id
                For Each Doc In Docs
                    If Doc.idTerm = Id Then
                        If Doc.DocName = clbAEDocs.SelectedItem Then
                            'cautarea s-a terminat cu succes
                            dtpAEDataExp.Value = Doc.DataExp
                            Exit For
                        End If
                    End If
                Next
            Else
                btnAEDelDoc.Enabled = False
                dtpAEDataExp.Enabled = False
            End If
        Catch ex As Exception
            SendError("clbAEDocs_SelectedIndexChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the new alert flag to the server and stores it in Docs.
    ''' </summary>
    Private Sub clbAEDocs_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clbAEDocs.ItemCheck
        ' The Focused test limits this to user clicks. Items added with a check state while the
        ' list is being refilled do not send messages.
        If clbAEDocs.Focused Then
            Try
                Dim Id As UInt32 = MyTerminalsList.Item(lstAETerminals.SelectedItem).Id
                Dim SelDoc As Doc = GetDocSel(Id)
                ' ItemCheck fires before the item's state changes, so the new state is read from
                ' e.NewValue. CBool maps Unchecked to False and both Checked and Indeterminate to
                ' True.
                Dim AlertMsg As Boolean = CBool(e.NewValue)
                ' The picker may still show the previous document's date here; an edited date is
                ' already stored by DocModify, so the document's own date is sent.
                Dim DataExp As Date = SelDoc.DataExp
                ' The message sends the expiry as seconds since 2010-01-01 and ends with "`~".
                ' These are the same epoch and terminator that MakeDocList and the other document
                ' messages use.
                SendMessage("MDC|" & Id & "|" & SelDoc.idDoc & "|" & DataExp.Subtract(New Date(2010, 1, 1, 0, 0, 0, 0)).TotalSeconds.ToString &
                            "|" & AlertMsg & "`~")
                ' The local copy is updated only after the message is sent. If SendMessage throws,
                ' Docs keeps the old flag.
                SelDoc.AlertMsg = AlertMsg
                ReplaceDocInfo(SelDoc)
            Catch ex As Exception
                SendError("clbAEDocs_ItemCheck", ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks for a document name and repeats the prompt until the name is valid, or quits if the
    ''' dialog is cancelled. It then gives the document a free id for this terminal, stores it,
    ''' lists it checked and sends an "NDC" message.
    ''' </summary>
    Private Sub btnAEAddDoc_Click(sender As Object, e As EventArgs) Handles btnAEAddDoc.Click
        Dim verif As Boolean
        Dim errorMsg As String = String.Empty
        Dim newdocname As String = String.Empty

        Try
            ' The picker is reset to today before the prompt, so the new document's expiry
            ' defaults to the current date unless the user changes it first.
            dtpAEDataExp.Value = Now
            Do
                verif = True
                ' The dialog is disposed on each pass of the loop, and the name is copied out
                ' before disposal.
                Using inputBox As New frmInputBox("Introduceti numele documentului (max. 45 car.)." & vbNewLine & "Dupa care setati data expirarii.", "Nume Document", "Nume Document")
                    If inputBox.ShowDialog(Me) = DialogResult.OK Then
                        newdocname = inputBox.txtInputText.Text
                    Else
                        ' Cancelling leaves Docs, the list and the server untouched.
                        Exit Sub
                    End If
                End Using
                If String.IsNullOrEmpty(newdocname) Then
                    errorMsg = "Numele este invalid."
                    verif = False
                ElseIf newdocname.Length > 45 Then
                    errorMsg = "Numele este prea lung."
                    verif = False
                ElseIf ForbidChar(newdocname) Then
                    errorMsg = "Numele contine caracter interzis (`,~,',|)."
                    verif = False
                End If
                If Not verif Then
                    MessageBox.Show(errorMsg, "Eroare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Loop While verif = False

            ' The document id comes from GetUnusedDocId for this terminal. This keeps the terminal
            ' and document id pair unique, and ReplaceDocInfo and the delete message depend on
            ' that pair.
            Dim Id As UInt32 = MyTerminalsList.Item(lstAETerminals.SelectedItem).Id
            Dim idDoc As Byte = GetUnusedDocId(Id)
            Dim Doc As New Doc
            Doc.idDoc = idDoc
            Doc.idTerm = Id
            Doc.DocName = newdocname
            Doc.DataExp = dtpAEDataExp.Value.Date
            Doc.AlertMsg = True

            If Docs Is Nothing Then
                Docs = New List(Of Doc)
            End If
            Docs.Add(Doc)

            ' Selecting the new item fires clbAEDocs_SelectedIndexChanged. That handler enables
            ' the date picker and the delete button for it.
            clbAEDocs.Items.Add(newdocname, True)
            clbAEDocs.SelectedItem = newdocname

            Dim msg As String = String.Empty
            SendMessage("NDC|" & Id & "|" & idDoc & "|" & newdocname & "|" & dtpAEDataExp.Value.Subtract(New Date(2010, 1, 1, 0, 0, 0, 0)).TotalSeconds.ToString &
                               "|1" & "`~")
        Catch ex As Exception
            SendError("btnAEAddDoc_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then sends "DDC" with the terminal and document ids and removes the
    ''' document from Docs and from the list.
    ''' </summary>
    Private Sub btnAEDelDoc_Click(sender As Object, e As EventArgs) Handles btnAEDelDoc.Click
        Try

            If clbAEDocs.SelectedIndex = -1 Then Exit Sub

            ' No is the default button, so pressing Enter does not delete.
            If MessageBox.Show("Doriti sa stergeti documentul?", "Steregere Document", MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim Id As UInt32 = MyTerminalsList.Item(lstAETerminals.SelectedItem).Id
                Dim SelDoc As Doc = GetDocSel(Id)
                SendMessage("DDC|" & Id & "|" & SelDoc.idDoc & "`~")
                ' The list item is removed by name. With duplicate names, the first matching entry
                ' in the list goes.
                Docs.Remove(SelDoc)
                clbAEDocs.Items.Remove(SelDoc.DocName)
            End If

        Catch ex As Exception
            SendError("btnAEDelDoc_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the date shown when the user enters the picker. ValueChanged can then tell a real
    ''' date edit from navigation that leaves the date the same.
    ''' </summary>
    Private Sub dtpAEDataExp_GotFocus(sender As Object, e As EventArgs) Handles dtpAEDataExp.GotFocus
        tmpDateDoc = dtpAEDataExp.Value.Date
    End Sub

    ''' <summary>
    ''' Only edits made while the picker has focus are sent. Values set in code, as in the selection
    ''' handler, are ignored here.
    ''' </summary>
    Private Sub dtpAEDataExp_ValueChanged(sender As Object, e As EventArgs) Handles dtpAEDataExp.ValueChanged
        If dtpAEDataExp.Focused Then
            ' Time-of-day changes are ignored, because only the date part is compared and stored.
            If dtpAEDataExp.Value.Date <> tmpDateDoc Then
                DocModify()
                tmpDateDoc = dtpAEDataExp.Value.Date
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the Doc in Docs whose terminal id and name match the checked-list selection.
    ''' </summary>
    Private Function GetDocSel(ByVal IdTerm As UInt32) As Doc
        Dim Doc As New Doc

        Try
            Dim name As String = CStr(clbAEDocs.SelectedItem)

            For Each itemDoc In Docs
                If itemDoc.idTerm = IdTerm And itemDoc.DocName = name Then
                    'cautarea s-a terminat cu succes
                    Return itemDoc
                End If
            Next
        Catch ex As Exception
            SendError("GetDocSel", ex)
        End Try

        ' If nothing matches, or the lookup throws, a new default Doc is returned instead of
        ' Nothing.
        Return Doc
    End Function

    ''' <summary>
    ''' Sends the selected document's picker date and check state as an "MDC" message, then writes
    ''' both into Docs. A missing selection makes GetItemChecked throw, and the error goes to
    ''' SendError.
    ''' </summary>
    Private Sub DocModify()
        Dim DataExp As Date
        Dim checked As Boolean
        Dim AlertMsg As Boolean
        Try
            Dim Id As UInt32 = MyTerminalsList.Item(lstAETerminals.SelectedItem).Id
            Dim SelDoc As Doc = GetDocSel(Id)
            ' The document's stored alert flag is taken from the list's current check state, not
            ' from the Doc.
            checked = clbAEDocs.GetItemChecked(clbAEDocs.SelectedIndex)
            DataExp = dtpAEDataExp.Value.Date
            AlertMsg = checked
            SendMessage("MDC|" & Id & "|" & SelDoc.idDoc & "|" & DataExp.Subtract(New Date(2010, 1, 1, 0, 0, 0, 0)).TotalSeconds.ToString &
                        "|" & AlertMsg & "`~")
            SelDoc.DataExp = DataExp
            SelDoc.AlertMsg = AlertMsg

            ReplaceDocInfo(SelDoc)
        Catch ex As Exception
            SendError("DocModify", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the entry in Docs with the same terminal and document ids and replaces it with SelDoc.
    ''' </summary>
    Private Sub ReplaceDocInfo(ByVal SelDoc As Doc)
        Dim index As UInt32
        Try
            For Each doc In Docs
                If doc.idTerm = SelDoc.idTerm Then
                    If doc.idDoc = SelDoc.idDoc Then
                        index = Docs.IndexOf(doc)
                        Exit For
                    End If
                End If
            Next
            ' The replaced entry is removed and SelDoc is appended, so the edited document moves
            ' to the end of Docs. The checked list keeps its own order.
            Docs.RemoveAt(index)
            Docs.Add(SelDoc)
        Catch ex As Exception
            SendError("ReplaceDocInfo", ex)
        End Try

    End Sub

#End Region


#End Region

End Class
