' Handlers for three map context-menu items, each switching the form into one route-creation mode.
' Each handler sets its own flag (bolCTPuncte, bolCTClicks or bolCTTimpF), relabels
' tsmiCreareTraseu, hides the other map menu items and refreshes the status bar through
' UpdateStatusBar. The point and click modes share CTLastDate: the click mode sets it from the
' entered start time, and the point mode reads it to build its default time window.
Imports BSE.Windows.Forms
Imports GMap.NET
Imports GMap.NET.ObjectModel
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports System.Text
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Linq

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Road distance"


    ''' <summary>
    ''' The whole body sits under Not bolCTPuncte, so clicking again while the mode is active does
    ''' nothing.
    ''' </summary>
    Private Sub tsmiCTPuncte_Click(sender As System.Object, e As System.EventArgs) Handles tsmiCTPuncte.Click
        Try
            If Not bolCTPuncte Then

                'reset route points
                MapCalcOverlay.Markers.Clear()
                MapCalcOverlay.Routes.Clear()
                ' The overlay and the point, pause and index counters are cleared so a new route
                ' starts with no points and a zero pause total.
                CalcDistPoints = Nothing
                CalcDistRoute = Nothing
                tmpStart = Nothing
                PauseIndex = Nothing
                ArrPIndex = 0
                TTotalPauza = 0
                PointsIndex = 0

                'calculate data start and stop
                CTDataStart = ResetSec(CTLastDate)
                ' The default window runs 30 minutes from CTLastDate, with both ends passed
                ' through ResetSec. For example, CTLastDate 10:03 gives a window starting at 10:03
                ' and ending at 10:33.
                CTDataStop = ResetSec(CTLastDate.AddMinutes(30))


                If pnlRoute.Expand And lstTPoints.SelectedIndex >= 0 Then

                    ' Only the first 14 characters of the selected entry are parsed as the date.
                    ' An entry shorter than 14 characters makes Remove throw, and that exception
                    ' ends up in SendError.
                    Dim tmpDate As Date = Date.Parse(lstTPoints.SelectedItem.ToString.Remove(14, lstTPoints.SelectedItem.ToString.Length - 14))

                    ' The first two list entries (index 0 or 1) end the window one minute before
                    ' their time. Any later entry starts the window at its time and keeps the
                    ' 30-minute stop.
                    If lstTPoints.SelectedIndex <= 1 Then

                        CTDataStop = tmpDate.AddMinutes(-1)
                    ElseIf lstTPoints.SelectedIndex > 1 Then

                        CTDataStart = tmpDate
                    End If
                End If

                bolCTPuncte = True
                tsmiCreareTraseu.Text = "Iesire Creare Traseu"
                tsmiPOICircular.Visible = False
                tsmiPOIPoligonal.Visible = False
                tsmiEditPOIName.Visible = False
                tsmiDeletePOI.Visible = False
                tsmiCalculateDistance.Visible = False
                tsmiCTPuncte.Visible = False
                tsmiCTClicks.Visible = False
                tsmiCTTimpF.Visible = False
                tsmiPozKm.Visible = False
                tsmiLocatie.Visible = False
                chkTHCenterMap.Checked = False

                UpdateStatusBar()
            End If
        Catch ex As Exception

            SendError("tsmiCTPuncte_Click", ex)
        End Try
    End Sub

    Private Sub tsmiCTClicks_Click(sender As System.Object, e As System.EventArgs) Handles tsmiCTClicks.Click

        ' The flag is declared outside the loop. If the input is empty, TryParse is skipped and
        ' the flag keeps its False value, so the error is shown and the prompt repeats.
        Dim tmpDateParsed As Boolean

        Try
            If Not bolCTClicks Then
                Dim tmpInput As String
                Dim tmpdate As Date = CTLastDate

                If pnlRoute.Expand Then

                    ' The terminal comes from the combo box of the expanded panel, checked in this
                    ' order: route panel, then reports panel, otherwise cmbTHTerminals. If nothing
                    ' is selected, SelectedItem throws and the exception goes to SendError.
                    CTTerm = MyTerminalsList.Item(cmbTTerminals.SelectedItem.ToString())

                    If lstTPoints.SelectedIndex >= 0 Then

                        tmpdate = Date.Parse(lstTPoints.SelectedItem.ToString.Remove(14, lstTPoints.SelectedItem.ToString.Length - 14))
                        ' A selected list entry prefills the prompt with its time plus one minute.
                        tmpdate = tmpdate.AddMinutes(1)
                    End If

                ElseIf pnlReports.Expand Then

                    CTTerm = MyTerminalsList.Item(cmbRTerminals.SelectedItem.ToString())
                Else

                    CTTerm = MyTerminalsList.Item(cmbTHTerminals.SelectedItem.ToString())
                End If

                Do
                    Using DateBox As New frmInputBox("Introduceti data si ora inceperii traseului pentru " & CTTerm.Name, "Data si ora", tmpdate.ToString("dd.MM.yyyy HH:mm"))

                    If DateBox.ShowDialog(Me) = DialogResult.OK Then
                        tmpInput = DateBox.txtInputText.Text

                    Else

                        ' Cancelling disposes the dialog through Using and leaves before any mode
                        ' state is set.
                        Exit Sub
                    End If
                    End Using

                    If Not String.IsNullOrEmpty(tmpInput) Then
                        ' TryParse fills CTData directly using the current culture, so CTData
                        ' holds the route start once the loop ends.
                        tmpDateParsed = Date.TryParse(tmpInput, CTData)
                    End If


                    If Not tmpDateParsed Then

                        System.Windows.Forms.MessageBox.Show("Data introdusa este invalida", "Eroare", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    End If

                Loop Until tmpDateParsed

                ' The entered start plus three minutes becomes CTLastDate, which later prefills
                ' this prompt and sets the start of the point mode's window.
                CTLastDate = CTData.AddMinutes(3)
                lblMapDist = New Label
                lblMapDist.Parent = pnlMainMap
                lblMapDist.BringToFront()
                lblMapDist.BackColor = Color.Transparent
                lblMapDist.AutoSize = True
                lblMapDist.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

                ' The terminal is resolved again with the same panel order after the dialog
                ' closes.
                If pnlRoute.Expand Then

                    CTTerm = MyTerminalsList.Item(cmbTTerminals.SelectedItem.ToString())
                ElseIf pnlReports.Expand Then

                    CTTerm = MyTerminalsList.Item(cmbRTerminals.SelectedItem.ToString())
                Else
                    CTTerm = MyTerminalsList.Item(cmbTHTerminals.SelectedItem.ToString())
                End If

                sbCreareTraseu = New StringBuilder()
                sbCreareTraseu.AppendLine("#Traseu " & CTTerm.Name)
                ' The script's DELETE targets the terminal's data table. Its lower bound is CTData
                ' converted to UTC and formatted as yyyy-MM-dd HH:mm:ss.
                sbCreareTraseu.AppendLine("DELETE FROM terminal_" & CTTerm.Id & "_data WHERE `date` >= '" & CTData.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND `date` <='aici';")

                bolCTClicks = True
                tsmiCreareTraseu.Text = "Iesire Creare Traseu"
                tsmiPOICircular.Visible = False
                tsmiPOIPoligonal.Visible = False
                tsmiEditPOIName.Visible = False
                tsmiDeletePOI.Visible = False
                tsmiCalculateDistance.Visible = False
                tsmiCTPuncte.Visible = False
                tsmiCTClicks.Visible = False
                tsmiCTTimpF.Visible = False
                tsmiPozKm.Visible = False
                tsmiLocatie.Visible = False
                chkTHCenterMap.Checked = False

                UpdateStatusBar()
            End If
        Catch ex As Exception

            SendError("tsmiCTPuncte_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' This handler has no guard flag. Every click clears the overlay again, but PauseIndex,
    ''' ArrPIndex, TTotalPauza and PointsIndex are left unchanged, and chkTHCenterMap is not
    ''' unchecked.
    ''' </summary>
    Private Sub tsmiCTTimpF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiCTTimpF.Click
        Try
            'reset route points
            bolCTTimpF = True
            tsmiCreareTraseu.Text = "Iesire Creare Traseu"
            MapCalcOverlay.Markers.Clear()
            MapCalcOverlay.Routes.Clear()
            CalcDistPoints = Nothing
            CalcDistRoute = Nothing
            tmpStart = Nothing
            tsmiPOICircular.Visible = False
            tsmiPOIPoligonal.Visible = False
            tsmiEditPOIName.Visible = False
            tsmiDeletePOI.Visible = False
            tsmiCalculateDistance.Visible = False
            tsmiCTPuncte.Visible = False
            tsmiCTClicks.Visible = False
            tsmiCTTimpF.Visible = False
            tsmiPozKm.Visible = False
            tsmiLocatie.Visible = False
            UpdateStatusBar()
        Catch ex As Exception
            SendError("tsmiCTTimpF_Click", ex)
        End Try
    End Sub
#End Region

#Region "Filtrare traseu"

#End Region

End Class
