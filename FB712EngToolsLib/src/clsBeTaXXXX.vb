''' <summary>
''' Grid transformation between DHDN and ETRS89 that the library's caller hands in (for example a
''' state's BeTA grid). The conversions of modUmrechnung call Transform; direction True means DHDN
''' to ETRS89, False the reverse. Angles are in degrees.
''' </summary>
Public MustInherit Class clsBeTaXXXX
    Public MustOverride Sub Transform(ByVal geoBreite As Double, ByVal geoLaenge As Double, ByRef geoBreite2 As Double, ByRef geoLaenge2 As Double, ByVal direction As Boolean)
End Class
