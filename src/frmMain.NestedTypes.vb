Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Structure ProgLucru
        Dim Zi As ZileleSaptamanii
        Dim OraStart As TimeSpan
        Dim OraSfarsit As TimeSpan
    End Structure

    ''' <summary>
    ''' The numbers are those of System.DayOfWeek, which WorkHours is compared with, and the names
    ''' are the ones Config.ini stores in its WorkingHours lines.
    ''' </summary>
    Public Enum ZileleSaptamanii
        Duminica = 0
        Luni = 1
        Marti = 2
        Miercuri = 3
        Joi = 4
        Vineri = 5
        Sambata = 6
    End Enum

    Private Delegate Sub delProcessStr(ByVal message As String)
    Private Delegate Sub delUpdateUI(ByVal Connected As Boolean)
    Private Delegate Sub delFinPoly(ByVal IdPolygon As UInt32, ByVal Name As String, ByVal Category As String, ByVal Lock As Boolean)
End Class
