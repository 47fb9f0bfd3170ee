''' <summary>
''' A correction state of the height differences for LINIV8: its letter and description.
''' </summary>
Public Class clsNivKorrStand
    Public Property Kenn As String
    Public Property text As String

    ''' <summary>
    ''' The correction states in the order of the protocol's abbreviation page, R (no correction)
    ''' at index 1; index 0 stands for no choice.
    ''' </summary>
    Public Shared Function GetKorrStaende() As List(Of clsNivKorrStand)
        Dim liste As New List(Of clsNivKorrStand)
        For Each s As String In {"-|nicht festgelegt",
                                 "R|ohne Korrektion (Rohdaten)",
                                 "G|Temperaturkorrektion mit pauschalem therm. Ausdehnungskoeffizienten",
                                 "H|Temperaturkorrektion mit individuellem therm. Ausdehnungskoeffizienten",
                                 "D|durchschnittliche Lattenmeterkorrektion",
                                 "E|durchschnittliche Lattenmeter- und Temperaturkorrektion mit pauschalem therm. Ausdehnungskoeffizienten",
                                 "F|durchschnittliche Lattenmeter- und Temperaturkorrektion mit individuellem therm. Ausdehnungskoeffizienten",
                                 "M|mittlere Lattenmeterkorrektion",
                                 "N|mittlere Lattenmeter- und Temperaturkorrektion mit pauschalem therm. Ausdehnungskoeffizienten",
                                 "O|mittlere Lattenmeter- und Temperaturkorrektion mit individuellem therm. Ausdehnungskoeffizienten",
                                 "S|Teilstrichkorrektion",
                                 "T|Teilstrich- und Temperaturkorrektion mit pauschalem therm. Ausdehnungskoeffizienten",
                                 "U|Teilstrich- und Temperaturkorrektion mit individuellem therm. Ausdehnungskoeffizienten"}
            liste.Add(New clsNivKorrStand With {.Kenn = s.Split("|"c)(0), .text = s.Split("|"c)(1)})
        Next
        Return liste
    End Function
End Class
