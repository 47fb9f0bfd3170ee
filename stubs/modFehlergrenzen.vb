' Stand-in for the outside error-limit library of the German states (states known to it, their
' info text and rules date, permitted misclosure of forward and back run per state and order).

''' <summary>
''' States 1..16: 1 Schleswig-Holstein, 2 Hamburg, 3 Niedersachsen, 4 Bremen, 5 Nordrhein-Westfalen,
''' 6 Hessen, 7 Rheinland-Pfalz, 8 Baden-Württemberg, 9 Bayern, 10 Saarland, 11 Berlin,
''' 12 Brandenburg, 13 Mecklenburg-Vorpommern, 14 Sachsen, 15 Sachsen-Anhalt, 16 Thüringen.
''' Permitted misclosure = a + b * Sqrt(L) mm, L in km.
''' </summary>
Public Module modFehlergrenzen
    Private mKuerzel() As String = {"SH", "HH", "NI", "HB", "NW", "HE", "RP", "BW", "BY", "SL", "BE", "BB", "MV", "SN", "ST", "TH"}
    Private mNamen() As String = {"Schleswig-Holstein", "Hamburg", "Niedersachsen", "Bremen", "Nordrhein-Westfalen", "Hessen", "Rheinland-Pfalz", "Baden-Württemberg", "Bayern", "Saarland", "Berlin", "Brandenburg", "Mecklenburg-Vorpommern", "Sachsen", "Sachsen-Anhalt", "Thüringen"}
    ' a and b per order 1..4; row 0 serves all states not listed in mZeile.
    Private mA(,) As Double = {{0, 0, 1, 0}, {0, 0, 2, 0}, {0, 0, 0, 0}}
    Private mB(,) As Double = {{2, 3, 6, 10}, {2, 3, 6, 12}, {1.5, 3, 5, 8}}

    ''' <summary>Parameter row and rules date (yyyymmdd) of a state.</summary>
    Private Sub Zeile(ByVal kennLand As Integer, ByRef zeile As Integer, ByRef datum As Integer)
        Select Case kennLand
            Case 8, 9
                zeile = 1
                datum = 20080101
            Case 5
                zeile = 2
                datum = 20150401
            Case Else
                zeile = 0
                datum = 20050101
        End Select
    End Sub

    Public Sub GetAnzahlLaender(ByRef anzahl As Integer)
        anzahl = mNamen.Length
    End Sub

    ''' <summary>Writes all state ids into the caller's array that starts with erste.</summary>
    Public Sub GetLaenderkennungen(ByRef erste As Integer)
        For i As Integer = 0 To mNamen.Length - 1
            System.Runtime.CompilerServices.Unsafe.Add(erste, i) = i + 1
        Next
    End Sub

    ''' <summary>
    ''' info gets "abbreviation,name" of the state, datum the date of its
    ''' rules as yyyymmdd. An unknown state leaves both unchanged.
    ''' </summary>
    Public Sub GetInfoLand(ByVal kennLand As Integer, ByRef info As String, ByRef datum As Integer)
        If kennLand < 1 OrElse kennLand > mNamen.Length Then Return
        Dim z As Integer
        Zeile(kennLand, z, datum)
        info = mKuerzel(kennLand - 1) & "," & mNamen(kennLand - 1)
    End Sub

    ''' <summary>
    ''' Lower (negative) and upper (positive) permitted misclosure in mm of forward plus back run
    ''' for state, order 1..4 and run length in km. Returns 0; 1 unknown state, 2 unknown order
    ''' (zsu and zso then unchanged).
    ''' </summary>
    Public Function GetZulWiderspruch(ByVal kennLand As Integer, ByVal ordnung As Integer, ByVal laengeKm As Double, ByRef zsu As Double, ByRef zso As Double) As Integer
        If kennLand < 1 OrElse kennLand > mNamen.Length Then Return 1
        If ordnung < 1 OrElse ordnung > 4 Then Return 2
        Dim z, datum As Integer
        Zeile(kennLand, z, datum)
        Dim w As Double = mA(z, ordnung - 1) + mB(z, ordnung - 1) * Math.Sqrt(laengeKm)
        zsu = -w
        zso = w
        Return 0
    End Function
End Module
