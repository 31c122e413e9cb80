Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports BSE.Windows.Forms
Imports TaskbarClock
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports DGVPrinterHelper
Imports SimpleTimeline
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

End Class
