Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports System.Math
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.Security.Cryptography

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

#Region "Variables"
    Friend User As String = String.Empty      'Utilizatorul curent
    Friend Pass As String = String.Empty      'Password pentru utilizatorul curent
    Public MyGroup As String = String.Empty   'Grupul de utilizatori curent
    Friend Server As String = "server1.tracking.example" 'Server pentru aplicatie
    ''' <summary>
    ''' UInt16 caps the port at 65535.
    ''' </summary>
    Friend Port As UInt16 = 1501              'Port comunicatie cu terminalele mobile 
    Friend ShowBlueMarkers As Boolean = True  'Daca se figureaza pe harta markerele pentru terminalele Albastre(cu contact non GPS)
    ''' <summary>
    ''' Byte caps this limit at 255 hours.
    ''' </summary>
    Friend ShowBlueMarkersLimit As Byte = 24  'Daca se va figura pe harta markerul pentru terminalele plasate in topul celor cu acest numar de ore de comunicare
    Friend ShowBlueList As Boolean = False    'Daca se figureaza pe harta lista pentru terminalele Albastre(cu contact non GPS)
    Friend Zoom As Byte = 7                   'Nivelul ZOOM la care se afiseaza zona default
    Friend MinZoom As Byte = 5                'Nivelul ZOOM Minim la care se afiseaza zona (GT,OT)
    ''' <summary>
    ''' Single keeps about 7 significant digits. Near 45 degrees the smallest step is about 4e-6
    ''' degrees, roughly 0.4 m.
    ''' </summary>
    Friend MapLon As Single = 25.009293F      'Longitudine geografica a zonei default
    Friend MapLat As Single = 45.918396F      'Latitudine geografica a zonei default
    Friend LastSelectedMap As String = "GoogleMap" 'Ultima harta selectata
    Friend LastSelectedAccesMode As Byte = 1      'Ultimul Acces Mode selectat la comunicarea cu terminalul mobil
    Friend ShowPOIonMap As Boolean = True     'Daca se deseneaza sau nu POI-urile
    Friend FillPOI As Boolean = True          'Umple sau nu interiorul POI-urilor cu culoare
    Friend CenterMap As Boolean = False       'Se centreaza automat harta la ultimele pozitii valide ale terminalelor mobile
    Friend ZoomToShowAll As Boolean = False 'Se afiseaza automat toate terminalele la ultimele lor pozitii valide
    Friend AlarmCenterMap As Boolean = True   'Se centreaza automat poziti in cazul unei alarme
    Friend AlarmPlaySound As Boolean = True   'Se playeaza sunetul in cazul unei alarme
    Friend LastSelectedTermId As UInt32 = 0   'Ultimul terminal mobil selectat
    Friend Language As MyLanguageType = MyLanguageType.Romana 'Limba de operare
    ''' <summary>
    ''' VB date literals are read as month/day/year whatever the system locale.
    ''' </summary>
    Public MinDateForReport As Date = #1/1/2012# 'Data limita minima pentru generarea de rapoarte
    Friend DistMsg As UInt32 = 500             'Numar de metri dupa care se preiau datele de la terminalul mobil
    Friend DaysMsg As Byte = 7                'Numar maxim de zile care se pun in request catre terminal
    Friend AutoUpdate As Boolean = True       'Automat de unde se conecteaza aplicatia la ultimile date venite de la terminalele mobile
    Friend MyTerminalsList As New TerminalCollection 'Istoricul terminalelor mobile
    Private PartialRec As String = String.Empty 'Variabila in care se inregistreaza secventele primite
    Private LastTermSearch As String = String.Empty 'Ultimul nume de vehicul cautat
    Private LastPDIKmSearch As String = String.Empty 'Ultima valoare cautata la kilometraj PDI
    ''' <summary>
    ''' Signed so that a negative value can mark reverse playback.
    ''' </summary>
    Private PlayDir As SByte = 1        'Directia de playback(Normal/Revers)
    Private ChosePOIRadius As Boolean = False 'Daca se alege sau nu raza pentru POI-uri
    Private bolEditPOIPolyMode As Boolean = False 'POI poly mode
    Public ShowButtonCells As Boolean = True   'Daca se arata sau nu butoanele din celula
    Friend LastDocType As Byte = 1      'Ultimul tip de documnet generat D:=1,P=2,E=3
    Friend LastGrupat As Boolean = True 'Daca se utilizeaza ultimul grupaj ales
    Friend ShowOdoIndexFP As Boolean = False 'Afiseaza indexul odo din fisa de pontaj
    Friend ShowDifOdoRFP As Boolean = False 'Afiseaza diferenta odo din fisa de pontaj
    Friend ShowOdoIndexFAZ As Boolean = True 'Afiseaza indexul odo in fisa de activitate zilnica
    Private ComboEventsFlag As Boolean = False 'Se foloseste pentru a seta valoarea initiala din comboboxul de alarme
    Private ComboTermFlag As Boolean = True 'Se foloseste pentru a seta valoarea initiala din comboboxul de selectie a terminalului mobil
    Private CommIOElemFlag As Boolean = True
    Private CustIOElemFlag As Boolean = True
    Private NormalizeComDataSendFlag As Boolean = True
    Private NormalizeCustDataSendFlag As Boolean = True
    Private UsersListFlag As Boolean = True
    Private TermModelFlag As Boolean = True
    Private TermDislocariFlag As Boolean = True
    Friend ShowAlerts As Boolean = True 'Afiseaza notificarile in form painiting 
    Private tmpStart As PointLatLng = PointLatLng.Empty 'Punct de inceput pentru calcul traseu
    Friend TipVehiculCalculTraseu As VehicleType = VehicleType.Automobil 'Tipul de vehicul folosit la calculul rutei
    Private TimeToAdd As Single = 1 'Factor ajustare timp
    ''' <summary>
    ''' Set once, when the form is created, to midnight of that day. It does not advance on its own.
    ''' </summary>
    Private CTLastDate As Date = Now.Date 'Ultima data se se verifica intervalele de pauza
    Private TTotalPauza As Single = 0 'Timp pauza total
    Private ArrPIndex As Integer = 0 'Index in vectorul pauzelor
    Private PointsIndex As Integer = 0 'Index pentru determinarea traseului de incidenta a unei pauze in raport cu faza de miscare
    Friend lstVagon As List(Of String) = New List(Of String) 'Ultimele vagoane selectate
    Friend RouteWidth As Byte = 3 'Latimea rutei in cazul obtinerii a mai mult de un punct pentru argumentul GPC. Default=3
    Friend CreateRouteWidth As Byte = 3 'Latimea rutei in cazul actiunii de creare a rutelor GO TO. Default=3
    ''' <summary>
    ''' Color.FromName returns a colour with all channels zero for an unknown name instead of
    ''' raising an error, so a misspelt name draws as fully transparent.
    ''' </summary>
    Friend CreateRouteColour As Color = Color.FromName("Red") 'Definirea coloarei rutei in actiunea de creare de rute GO TO
    Friend CalcDistRouteWidth As Byte = 3 'Latimea rutei in cazul actiunii de calcul a distantei. Default=3
    Friend CalcDistRouteColour As Color = Color.FromName("Red") 'Definirea coloarei rutei in actiunea de calcul a distantei
    Friend POITransparency As Byte = 60 'Transparenta POI default
    Friend POILineWidth As Byte = 2 'Latimea liniei POI default
    Friend POIColor As Color = Color.FromName("Orange") 'Culoarea POI default
    Friend POIToEditLineWidth As Byte = 4 'Latimea liniei pentru POI-ul curent editat
    Friend POIToEditLineColor As Color = Color.FromName("Red") 'Culoarea liniei pentru POI-ul curent editat
    Friend POICalcArea As Boolean = False 'Daca POI-ul curent va sau nu calculeaza aria.
    Friend POIAreaUM As String = "ha" 'UM pentru calcul arie POI
    ''' <summary>
    ''' Format is a unit letter followed by a count. The default for reports equals this maximum.
    ''' </summary>
    Friend MaxReportInterval As String = "M1" 'Intervalul maxim permis pentru rapoarte Default=1 luna M1
    Friend DefReportInterval As String = "M1" 'Intervalul default permis pentru rapoarte Default=1 luna M1
    Friend MaxRouteInterval As String = "D7"    'Intervalul maxim permis pentru rute Default=7 zile D7
    Friend DefHistoryInterval As String = "D1"  'Intervalul default pentru istoric Default=1 zi D1
    Friend MinSpeedToIgnore As Byte = 0 'Viteza afisata mai mica sau egala cu n km/h va fi TOT 0
    Friend ShowPostCode As Boolean = False 'Daca e True se va arata codul postal la fiecare 2km dureaza foarte mult
    ''' <summary>
    ''' Out of 255, a value of 60 is about 24 percent opacity.
    ''' </summary>
    Friend PCTextAlfa As Byte = 60 'Alfa Channel pentru textul din label-ul codul postal
    Friend PCTextColor As Color = Color.FromName("Blue") 'Culoare text pentru label-ul codul postal
    Friend GeneralPCTextSize As SByte = 0 'Marimea textului pentru codul postal, variabila comuna pentru harti Google sau OSM, poate fi si negativa
    Friend PozKmMinZom As Byte = 14 'Zoom-ul minim la care se poate adauga un label PK
    Friend PozKmTextAlfa As Byte = 255 'Alfa Channel pentru textul din label-ul PK
    Friend PozKmTextColor As Color = Color.FromName("Red") 'Culoare text pentru label-ul PK legendat la harta 
    Friend PozKmTextSize As SByte = 10 'Marimea textului pentru label-ul PK legendat la harta 
    Friend LastKmDirection As Integer = 1  ' Directie de incrementare PK pentru a adauga label text in GMAP POI
    Private PKDigitM As Byte = 2 'Numar de zecimale pentru kilometrajul calculat catre PK

    Friend SavPinPos As Boolean = True  'Salvare pozitie Pin in DB pentru editare POIHisZone
    Friend ShowWhatIsNew As Boolean = True 'Afiseaza ce este nou odata cu pornirea aplicatiei

    Friend PrintReportTitle As Boolean = True 'Print la titlul Raportului cu antetul general
    Friend DefaultHourPay As UInt16 = 7 'Numarul mediu de ore/zi lucratoare 
    Friend AssumeLastPosition As Boolean = False 'Aeza pozitia terminalului consider ca ultima pozitie postare pana acum
    Friend AlgorithmVer As Byte = 2 'Versiunea algoritmului de prelucrare
    Friend TimeLimitAlgorithm As Byte = 15 'Timpul minim de stationare pentru efectuarea urmatoarei actiuni
    Friend InPDIMinSpeed As Byte = 25 'Viteza maxima folosita la definirea codului automat, calculata intre doua pozitii consecutive
    Friend InPDIMinPoz As Byte = 3 'Numarul de pozitii minime inainte de o pozitie cu viteza peste InPDIMinSpeed
    Friend RepTFInclSpeed As Boolean = False 'Numarul de ore conduse pentru fisa de activitate zilnica in perioada de condus, variabila ptr decizia de a include sau nu si perioadele cu viteza ~ 0
    ''' <summary>
    ''' Holds a boxed Boolean, so readers need a cast or late binding.
    ''' </summary>
    Friend RepTFOreLucrateCalc As Object = True 'Forma de calcul a orelor lucrate
    Friend CalcNightProg As Boolean = False 'Calcul sectii noapte
    ''' <summary>
    ''' The night shift crosses midnight. Its start of 22:00 is later than its end of 06:00, so a
    ''' time-of-day test for it cannot be a plain start &lt;= t &lt;= end.
    ''' </summary>
    Friend OraStartNightProg As TimeSpan = New TimeSpan(22, 00, 00) 'Ora inceput sectie noapte
    Friend OraEndNightProg As TimeSpan = New TimeSpan(06, 00, 00) 'Ora sfarsit sectie noapte
    ''' <summary>
    ''' Equals the span from start to end across midnight: 24h - 22h + 6h = 8h.
    ''' </summary>
    Friend DurataNightProg As TimeSpan = New TimeSpan(08, 00, 00) 'Durata sectie noapte
    Friend ComboAddSectiiDN As Boolean = True 'Adaug sectii noapte la combo 
    ''' <summary>
    ''' An upper bound of 3 gives four keys, indices 0 to 3, in both key arrays.
    ''' </summary>
    Private GoogleApiKey(3) As String  'Vector Chei API Google
    Private HereApiKey(3) As String   'Vector Chei API Here

    Private AutoCompleteTerminals As New AutoCompleteStringCollection() 'Pentru Text Autocomplete PDI 
    Private AutoCompletePDI As New AutoCompleteStringCollection() 'Pentru Text Autocomplete PDI 

    Public DiscardDecimals As Boolean = True 'Completare decimale cu 0 pentru valori sub unitate
    Public AutoCombineTrips As Boolean = False 'Automat pentru combinare ture noapte
    Public CombineTripsinDB As Boolean = False 'Automat combinare ture noapte in DB
    Public ShowSQLCmd As Boolean = False 'Show single sql cmd result
    Public TimpDecimalDefault As Boolean = False 'Numarul zecimal pentru zecimile de ora in rapoarte

#End Region

    ''' <summary>
    ''' The field initializers above run before this body, so handlers raised during
    ''' InitializeComponent already see the default settings.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' MyBase.Dispose sits in Finally so the base form still releases its window handle even
        ' when disposing the components throws.
        Try
            ' disposing is False when called from the finalizer, and then managed components are
            ' left alone. components stays Nothing when the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
