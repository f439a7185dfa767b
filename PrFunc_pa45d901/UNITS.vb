' Defines named integer codes for length, percent and volume-flow units, grouped as two enums and
' one constant.
Imports Microsoft.VisualBasic
Imports System
Imports DtmLib
Imports PrivateFunctions


Module UNITS
    'Lengte
    Friend Enum Length
        inch = 1019
        mm = 1013
    End Enum

    'Procent 
    Friend Const Percent As Integer = 1342

    'VolumeFlow    
    Friend Enum VolumeFlow
        m3_sec = 1347
        m3_hour = 1349
        liter_sec = 1351
    End Enum

End Module
