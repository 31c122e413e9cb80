Public Class frmMutareCopiereCursa
    Private NumeTerminal As String

    ''' <summary>
    ''' The trip is shown from DataStart to DataEnd. Interval starts the offset picker, which only
    ''' counts hours and minutes (Now.Date gives 00:00).
    ''' </summary>
    Public Sub New(ByVal Terminal As String, ByVal Interval As Date, ByVal DataStart As Date, ByVal DataEnd As Date)
        InitializeComponent()
        NumeTerminal = Terminal
        lblCursa.Text = "Cursa " & Terminal & ": " & DataStart.ToString("dd.MM.yyyy HH:mm") & " - " & DataEnd.ToString("dd.MM.yyyy HH:mm")
        dtpInterval.Value = Interval
        dtpDataStartC.Value = DataStart
        dtpDataEndC.Value = DataEnd
        cmbPozNeg.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The caller fills the terminal list after New, so the trip's own terminal is selected here.
    ''' </summary>
    Private Sub frmMutareCopiereCursa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbTerminals.SelectedItem = NumeTerminal
    End Sub
End Class
