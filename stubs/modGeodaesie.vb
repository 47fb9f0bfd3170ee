' Stand-in for the outside geodetic Windows library (placeholder, filled in issue 2).
Public Module modGeodaesie
End Module
