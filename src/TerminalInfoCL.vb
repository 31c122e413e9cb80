''' <summary>
''' Carries one terminal's settings: Id, Imei, Name, TerminalsType, model byte, driver contact,
''' several UInt16 IO ids, Single coefficients and tank data. ExtraSave, IOStilC and CoduriUIT are
''' arrays that stay Nothing until assigned, so callers must check them before indexing.
''' </summary>
Public Structure TerminalInfoCL
    Dim Id As UInt32
    Dim Imei As ULong
    Dim Name As String
    Dim Tip As TerminalsType
    Dim IdModel As Byte
    Dim ExtraSave() As UInt16
    Dim Group As String
    Dim DriverName As String, DriverTel As String
    Dim MinDistance As UInt16
    Dim MinStand As Byte
    Dim EngineRun As UInt16
    Dim Odometru As UInt16
    Dim IndCorOdo As Single
    Dim FuelLevel As UInt16
    Dim IndCorRefuel As Single
    Dim TotalFuel As UInt16
    Dim IndCorTotalFuel As Single
    Dim TotalHours As UInt16
    Dim PragIgnoraDif As UInt16
    Dim NrValMedie, NrValNorm As Byte
    Dim CapTank As UInt16
    Dim ConsumMediuNorm As Single
    Dim TipNorma As Byte
    Dim IOStilC() As UInt16
    Dim RedirectData As Boolean
    Dim NrVagon As String
    Dim TipVehicul As Byte
    Dim CoduriUIT() As String
    Dim CUI As String
End Structure
