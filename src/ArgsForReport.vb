Imports GMap.NET
Imports System.Runtime.InteropServices
''' <summary>
''' Bundles the options for one report request: report type, terminal, date range, selected IO
''' element, legend choice and several Boolean flags.
''' </summary>
Public Structure ArgsForReport
    Dim RepType As ReportType
    Dim Terminal As TerminalInfoCL
    Dim DataFrom, DataTo As Date
    Dim IoElemId As UInt16
    Dim SelItemLegend As Byte
    Dim UseFMSLLS, IgnoreSM, AplicaFunctii, Normalizare, RAgrOrderByDate As Boolean
    'POI Category
    Dim POICat As String
    'Grupare in functie de valoare
    Dim Grupat As Boolean
    Dim GraficBrut As Boolean
End Structure
