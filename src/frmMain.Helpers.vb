Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The central error reporter: one line in DebugLog.txt. ScrieDebugLog swallows its own
    ''' errors, so this never calls itself again (Savelog's Catch calls SendError).
    ''' </summary>
    Public Sub SendError(ByVal Where As String, ByVal ex As Exception)
        ScrieDebugLog(Now.ToString("dd.MM.yy HH:mm:ss") & " " & Where & ": " & ex.Message)
    End Sub

    ''' <summary>Returns d with seconds and milliseconds set to zero.</summary>
    Friend Function ResetSec(ByVal d As Date) As Date
        Return d.AddTicks(-(d.Ticks Mod TimeSpan.TicksPerMinute))
    End Function

    ''' <summary>Rounds to whole seconds, half a second up.</summary>
    Friend Function RoundTSSec(ByVal ts As TimeSpan) As TimeSpan
        Return TimeSpan.FromSeconds(Math.Round(ts.TotalSeconds, MidpointRounding.AwayFromZero))
    End Function

    ''' <summary>True when the text holds a character the wire protocol reserves (`,~,',|).</summary>
    Public Function ForbidChar(ByVal text As String) As Boolean
        Return text.IndexOfAny("`~'|".ToCharArray) >= 0
    End Function

    ''' <summary>The Romanian day (L..D); Sunday, 0 in DayOfWeek, is D.</summary>
    Public Function GetRomDayOfWeek(ByVal d As DayOfWeek) As ZileSaptamanii
        Return If(d = DayOfWeek.Sunday, ZileSaptamanii.D, CType(d, ZileSaptamanii))
    End Function

    Friend Function MinDate(ByVal d1 As Date, ByVal d2 As Date) As Date
        Return If(d2 < d1, d2, d1)
    End Function

    ''' <summary>Route and timeline colour; the index cycles over the 20 route colours.</summary>
    Private Function GetColor(ByVal index As UInteger) As Color
        Return RouteColor.GetRouteColor(CByte(index Mod 20))
    End Function

End Class
