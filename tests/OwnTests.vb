Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

' The project's own types, dialogs and frmGPSAdv members, driven through the code that uses them.
Public Class OwnTests
    ''' <summary>
    ''' The program's folder under the user's application data, where its .ini files live.
    ''' </summary>
    Private Shared ReadOnly Dosar As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "GPS Fleet Monitor")

    ''' <summary>
    ''' The default instance is shared by the tests that call this, so each test puts back what it
    ''' changes.
    ''' </summary>
    Private Shared Function Principal() As frmMain
        Return GPS_Fleet_Monitor.My.MyProject.Forms.frmMain
    End Function

    ' Runs the test with the named file of the user's folder holding the given text, then puts the old file back.
    Friend Shared Sub CuFisier(nume As String, text As String, test As Action)
        Dim fisier As String = Path.Combine(Dosar, nume)
        ' Nothing marks that no file was there, so Finally deletes the file instead of writing it
        ' back.
        Dim vechi As String = If(File.Exists(fisier), File.ReadAllText(fisier), Nothing)
        ' The folder is made first, since WriteAllText fails when it is missing.
        Directory.CreateDirectory(Dosar)
        File.WriteAllText(fisier, text)
        Try
            test()
        Finally
            If vechi Is Nothing Then File.Delete(fisier) Else File.WriteAllText(fisier, vechi)
        End Try
    End Sub

    ' Answers the next modal dialog of type T once it is shown.
    Private Shared Sub Raspunde(Of T As Form)(completeaza As Action(Of T))
        ' The timer ticks on the UI thread, so it keeps running inside the modal dialog's message
        ' loop. It must be started before the click that opens the dialog, because that click
        ' returns only after the dialog closes. It stops at the first visible T, so it answers
        ' only once; if none appears it keeps ticking.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                 If f IsNot Nothing AndAlso f.Visible Then
                                     tmr.Stop()
                                     completeaza(f)
                                 End If
                             End Sub
        tmr.Start()
    End Sub

    <Fact>
    Public Sub WorkingHours_days_from_Config_ini_compare_with_DayOfWeek()
        Dim m As frmMain = Principal()
        ' With WorkHours at Nothing, the lines below make a new list, each line adding one entry
        ' in order.
        m.WorkHours = Nothing
        m.MemSetting("WorkingHours=Sambata;08:00;16:30")
        m.MemSetting("WorkingHours=Duminica;09:00;12:00")
        ' 19 December 2026 is a Saturday and the 20th a Sunday, so Zi compares directly with
        ' DayOfWeek, and its name is the Romanian day.
        Assert.True(New Date(2026, 12, 19).DayOfWeek = m.WorkHours(0).Zi)
        Assert.True(New Date(2026, 12, 20).DayOfWeek = m.WorkHours(1).Zi)
        Assert.Equal("Sambata", m.WorkHours(0).Zi.ToString)
        Assert.Equal(New TimeSpan(16, 30, 0), m.WorkHours(0).OraSfarsit)
        m.WorkHours = Nothing
    End Sub

    <Fact>
    Public Sub GPSAdv_edit_fills_IO_roles_saves_and_removes_the_dislocation_and_cancel_restores_the_view()
        Dim m As frmMain = Principal()
        ' One model, two common IOs for it, and terminal 5 of that model whose IO list holds 1 and
        ' 9.
        m.TermModel = New TerminalsModel
        m.TermModel.Add(1, "FMB920", 0)
        m.CommonIOArray = {New CommonIOData With {.Tip = TerminalsType.FM, .Id = 1, .Name = "Contact", .ForModels = 1},
                           New CommonIOData With {.Tip = TerminalsType.FM, .Id = 9, .Name = "Nivel Combustibil", .ForModels = 1}}
        m.MyTerminalsList.Add(5, 1, "B-05", TerminalsType.FM, 1, {1US, 9US}, "G", "", "", 100, 3, 1, 0, 1, 9, 1, 0, 1, 0, 120, 3, 25, 100, 0, 0, Nothing, False, "", 0, Nothing, "")
        m.ListaDislocari = Nothing
        m.CustomIOArray = Nothing
        ' Port 0 lets the system pick a free port. The connected client goes into the private
        ' sckClient, so what frmGPSAdv sends to the server is read from primit at the end.
        Dim server As New TcpListener(IPAddress.Loopback, 0)
        server.Start()
        Dim client As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        client.Connect(CType(server.LocalEndpoint, IPEndPoint))
        GetType(frmMain).GetField("sckClient", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(m, client)
        Dim primit As Socket = server.AcceptSocket()
        Try
            Using f As New frmGPSAdv
                f.cmbModel.Items.Add("FMB920")
                f.cmbDislocare.Items.Add("Baza Nord")
                f.cmbShowGroup.Items.Add("<Toate>")
                f.Show()
                f.cmbShowGroup.SelectedIndex = 0
                f.lstTerminals.SelectedItem = "B-05"
                ' The first click starts editing; the IO combos list the unused entry and then the
                ' terminal's IO names, with the saved roles selected.
                f.btnModifyTerm.PerformClick()
                Assert.Equal({"<Nu se foloseste>", "Contact", "Nivel Combustibil"}, f.cmbFuelLevelIO.Items.Cast(Of String))
                Assert.Equal("Contact", f.cmbEngineRunIO.SelectedItem)
                Assert.Equal("Nivel Combustibil", f.cmbFuelLevelIO.SelectedItem)
                Assert.Equal(0, f.cmbTotalFuelIO.SelectedIndex)
                Assert.True(f.numIndCorRefuel.Enabled AndAlso f.numNrValNorm.Enabled)
                Assert.False(f.numIndCorTotalFuel.Enabled)
                f.clbIO.SelectedIndex = 1
                ' Set before the click, as the input box is modal.
                Raspunde(Of frmInputBox)(Sub(d)
                                             d.txtInputText.Text = "Nivel Rezervor"
                                             d.btnOk.PerformClick()
                                         End Sub)
                f.btnIOModify.PerformClick()
                ' The new name shows both in the IO list and in the combo that had that IO
                ' selected.
                Assert.Equal("Nivel Rezervor", f.clbIO.Items(1))
                Assert.Equal("Nivel Rezervor", f.cmbFuelLevelIO.SelectedItem)
                f.cmbDislocare.SelectedItem = "Baza Nord"
                ' The second click saves and leaves edit mode.
                f.btnModifyTerm.PerformClick()
                Assert.Equal("&Modifica", f.btnModifyTerm.Text)
                Assert.False(f.cmbFuelLevelIO.Enabled OrElse f.numIndCorRefuel.Enabled OrElse f.txtNumeTerminal.ReadOnly = False)
                Assert.Equal("B-05", f.lstTerminals.SelectedItem)
                Assert.Equal("Baza Nord", f.cmbDislocare.SelectedItem)

                f.btnModifyTerm.PerformClick()
                f.cmbFuelLevelIO.SelectedIndex = 0
                Assert.False(f.numIndCorRefuel.Enabled)
                f.cmbDislocare.SelectedIndex = -1
                f.btnModifyTerm.PerformClick()
                ' Saving with no dislocation empties ListaDislocari, and the unused entry sets
                ' FuelLevel to 0.
                Assert.Equal(0, m.ListaDislocari.Count)
                Assert.Equal(0US, m.MyTerminalsList("B-05").FuelLevel)

                f.btnModifyTerm.PerformClick()
                ' Delete while editing cancels the edit: the button reads Sterge again, and the
                ' list and the model text box are back.
                f.btnDelTerm.PerformClick()
                Assert.Equal("Sterge", f.btnDelTerm.Text)
                Assert.True(f.lstTerminals.Enabled AndAlso f.txtModel.Visible AndAlso Not f.cmbModel.Visible)
            End Using
            ' Messages end in `~. Reading goes on until the DDL line for terminal 5 has arrived,
            ' and the 5 s timeout turns a missing line into an error instead of a hang.
            Dim buf(65535) As Byte, sosit As String = ""
            primit.ReceiveTimeout = 5000
            While Not sosit.Contains("DDL|5`~")
                sosit &= System.Text.Encoding.ASCII.GetString(buf, 0, primit.Receive(buf))
            End While
            Assert.Contains("ACN|5|9|Nivel Rezervor`~", sosit)
            Assert.Contains("ADL|5|Baza Nord`~", sosit)
            ' Two MTA lines for terminal 5, one per save.
            Assert.Equal(2, System.Text.RegularExpressions.Regex.Matches(sosit, "MTA\|5\|").Count)
        Finally
            ' Closes the sockets and removes terminal 5 and the IO tables from the shared form.
            client.Close()
            primit.Close()
            server.Stop()
            m.MyTerminalsList.Remove(5UI)
            m.CustomIOArray = Nothing
            m.CommonIOArray = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Setari_Avansate_opened_again_after_Iesire_lists_the_models_of_the_login_once()
        Dim m As frmMain = Principal()
        m.TermModel = Nothing
        ' The model list is built from a TMD line as the login gives it.
        GetType(frmMain).GetMethod("MakeTerminalsModelList", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m, {"TMD|1|FMB920|0"})
        ' Opening twice, with btnExit in between, must not list the model twice.
        For Each deschidere In {1, 2}
            GetType(frmMain).GetMethod("btnAGAdvSet_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m, {Nothing, EventArgs.Empty})
            Assert.Equal({"FMB920"}, GPS_Fleet_Monitor.My.MyProject.Forms.frmGPSAdv.cmbModel.Items.Cast(Of String))
            GPS_Fleet_Monitor.My.MyProject.Forms.frmGPSAdv.btnExit.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub HeaderDN_editor_writes_the_line_GetDNAntetInfo_reads_and_keeps_the_others()
        ' HeaderDN.ini starts with one line for group D Sud-CJ, which the edit must keep.
        CuFisier("HeaderDN.ini", "D Sud-CJ;Sectia 2;Ion;Firma B;Ana" & vbCrLf,
            Sub()
                Dim m As frmMain = Principal()
                Using f As New frmEditHeaderDN
                    f.Show()
                    f.cmbGrup.Text = "D Nord-AB"
                    f.txtTipSectie.Text = "SDN Alba"
                    f.txtSefBaza.Text = "Pop"
                    f.txtFirma.Text = "Drumuri SA"
                    f.txtSefFirma.Text = "Ionescu"
                    f.btnOk.PerformClick()
                End Using
                Dim a As InfoAntetDN = m.GetDNAntetInfo(New TerminalInfoCL With {.Group = "D Nord-AB"})
                ' The group name D Nord-AB is split into its three parts; the other fields come
                ' from the dialog.
                Assert.Equal({"D", "Nord", "AB", "SDN Alba", "Pop", "Drumuri SA", "Ionescu"}, {a.TipBaza, a.NumeBaza, a.Judet, a.TipSectie, a.SefBaza, a.Firma, a.SefFirma})
                Assert.Equal("Firma B", m.GetDNAntetInfo(New TerminalInfoCL With {.Group = "D Sud-CJ"}).Firma)
                ' A terminal in group D Nord-AB, so that selecting the group in a new dialog loads
                ' the line saved above.
                m.MyTerminalsList.Add(6, 2, "AB-06", TerminalsType.FM, 1, Nothing, "D Nord-AB", "", "", 0, 0, 0, 0, 1, 0, 1, 0, 1, 0, 0, 1, 1, 0, 0, 0, Nothing, False, "", 0, Nothing, "")
                Try
                    Using f As New frmEditHeaderDN
                        f.Show()
                        f.cmbGrup.SelectedItem = "D Nord-AB"
                        Assert.Equal("Drumuri SA", f.txtFirma.Text)
                    End Using
                Finally
                    m.MyTerminalsList.Remove(6UI)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub MacheteCT_dialog_shows_the_points_of_the_chosen_template()
        ' Two templates; the second holds a # line that is shown as it is.
        CuFisier("MacheteCT.ini", "[Traseu A]" & vbLf & "44.1;26.1;0" & vbLf & "[Traseu B]" & vbLf & "#pauza" & vbLf & "45.5;27.2;5" & vbLf,
            Sub()
                Using f As New frmMacheteCT
                    f.cmbTitluMacheta.Items.AddRange({"[Traseu A]", "[Traseu B]"})
                    f.cmbTitluMacheta.SelectedIndex = 1
                    ' Only the lines under the chosen heading appear, up to the end of the file.
                    Assert.Equal({"#pauza", "45.5;27.2;5"}, f.txtMachetePuncte.Lines)
                End Using
            End Sub)
    End Sub
End Class
