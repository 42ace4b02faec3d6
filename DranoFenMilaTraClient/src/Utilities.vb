Module Utilities
    ''' <summary>
    ''' Davon ausgehend, daß ein Long-Wert seconds ein Datum darstellt, gegeben als die UTC-Sekunden 
    ''' seit dem 01.01.1970 00:00:00 Uhr, gibt [Utilities.GetLocalTimeFromUtcSeconds] das entsprechende 
    ''' OLE-VB-Datum als Wert vom angegebene Typ Date zurück, mit der Lokale Zeitzone als 
    ''' Lokalen Zeitbezug vom Typ System.DateTimeKind.
    ''' </summary>
    ''' <param name="seconds">Long-Wert, der ein UNIX-Datum, gemessen in Sekunden ausdrückt.</param>
    Public Function GetLocalTimeFromUtcSeconds(ByVal seconds As Long) As Date
        ' Example: 86400 seconds is 1970-01-02 00:00 UTC, returned in the local time zone.
        Return TimeZone.CurrentTimeZone.ToLocalTime(#1970-01-01#.AddSeconds(seconds))
    End Function

End Module
