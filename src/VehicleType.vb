Imports GMap.NET

Public Enum VehicleType
    Automobil = 1
    Camion = 2
End Enum
