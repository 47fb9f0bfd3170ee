''' <summary>
''' Converts coordinates between the DHDN and ETRS89 datums, either as geographic latitude and
''' longitude or as grid coordinates. The grid functions first register grid systems with DEFSYSTEM,
''' turn the input grid pair into latitude and longitude with GKOGEG or GKGGEG, shift the datum
''' through DHDNToETRS or ETRSToDHDN, and project back with GEGGKO. The datum shift uses the
''' supplied clsBeTaXXXX object when one is given and otherwise falls back to an approximate
''' built-in formula. Each grid function returns the error code of the last step that ran.
''' </summary>
Public Module modUmrechnung
    ' Parameter sind in Grad
    Public Sub DHDNToETRS(ByVal geoBreiteDHDN As Double, ByVal geoLaengeDHDN As Double, ByRef geoBreite89 As Double, ByRef geoLaenge89 As Double, ByVal BeTa As clsBeTaXXXX)
        ' A non-null BeTa does the shift, and True selects the DHDN-to-ETRS89 direction.
        If BeTa IsNot Nothing Then
            BeTa.Transform(geoBreiteDHDN, geoLaengeDHDN, geoBreite89, geoLaenge89, True)
        Else
            DHDN_ETRS_GEO(geoBreiteDHDN, geoLaengeDHDN, geoBreite89, geoLaenge89) ' Näherung!
        End If
    End Sub

    ' Parameter sind in Grad
    Public Sub ETRSToDHDN(ByVal geoBreite89 As Double, ByVal geoLaenge89 As Double, ByRef geoBreiteDHDN As Double, ByRef geoLaengeDHDN As Double, ByVal BeTa As clsBeTaXXXX)
        ' This is the same call as in DHDNToETRS with the flag set to False, so one BeTa object
        ' serves both directions.
        If BeTa IsNot Nothing Then
            BeTa.Transform(geoBreite89, geoLaenge89, geoBreiteDHDN, geoLaengeDHDN, False)
        Else
            ETRS_DHDN_GEO(geoBreite89, geoLaenge89, geoBreiteDHDN, geoLaengeDHDN) ' Näherung!
        End If
    End Sub

    Public Function ETRSUTM_DHDNGK(ByVal y1 As Double, ByVal x1 As Double, ByRef y2 As Double, ByRef x2 As Double, ByVal merid As Integer, ByVal BetaXXXX As clsBeTaXXXX) As Integer
        Dim geoBreite89 As Double, geoLaenge89 As Double, geoBreiteDHDN As Double, geoLaengeDHDN As Double
        Dim fehlercode As Integer
        ' System 3 is the one GKOGEG reads the input grid in, and system 2 the one GEGGKO writes
        ' the output in, so both must be defined before those calls.
        DEFSYSTEM(3, 4, 2, fehlercode)
        DEFSYSTEM(2, 1, 1, fehlercode) ' Default: Normal
        GKOGEG(3, y1, x1, geoBreite89, geoLaenge89, fehlercode)
        ' A nonzero code skips the datum shift and leaves y2 and x2 as the caller passed them.
        If fehlercode = 0 Then
            ETRSToDHDN(geoBreite89, geoLaenge89, geoBreiteDHDN, geoLaengeDHDN, BetaXXXX)
            GEGGKO(2, geoBreiteDHDN, geoLaengeDHDN, merid, y2, x2, 3, fehlercode)
            If fehlercode <> 0 Then
                Return fehlercode
            End If
        End If
        ' This returns either the nonzero GKOGEG code or, after a full run, the code from GEGGKO.
        Return fehlercode
    End Function

    Public Function ETRSUTM_DHDNGK2(ByVal y1 As Double, ByVal x1 As Double, ByRef y2 As Double, ByRef x2 As Double, ByVal merid As Integer, ByVal BetaXXXX As clsBeTaXXXX) As Integer
        Dim geoBreite89 As Double, geoLaenge89 As Double, geoBreiteDHDN As Double, geoLaengeDHDN As Double
        Dim fehlercode As Integer
        DEFSYSTEM(3, 4, 2, fehlercode)
        DEFSYSTEM(2, 1, 1, fehlercode) ' Default: Normal
        Dim bestimmeZone As Integer = 0
        ' This variant converts through GKGGEG with the extra argument 32 and the zone variable
        ' instead of GKOGEG.
        GKGGEG(3, y1, x1, 32, geoBreite89, geoLaenge89, bestimmeZone, fehlercode)
        ' Code 5 is accepted like 0, but GEGGKO then overwrites it, so the caller never receives 5
        ' from this step.
        If fehlercode = 0 OrElse fehlercode = 5 Then
            ETRSToDHDN(geoBreite89, geoLaenge89, geoBreiteDHDN, geoLaengeDHDN, BetaXXXX)
            GEGGKO(2, geoBreiteDHDN, geoLaengeDHDN, merid, y2, x2, 3, fehlercode)
            If fehlercode <> 0 Then
                Return fehlercode
            End If
        End If
        Return fehlercode
    End Function

    ''' <summary>
    ''' The outputs are declared longitude first, while GKOGEG fills latitude and then longitude, so
    ''' the first ByRef argument receives the longitude.
    ''' </summary>
    Public Function ETRSUTM_GEO(ByVal y1 As Double, ByVal x1 As Double, ByRef geoLaenge As Double, ByRef geoBreite As Double) As Integer
        Dim fehlercode As Integer
        DEFSYSTEM(3, 4, 2, fehlercode)
        GKOGEG(3, y1, x1, geoBreite, geoLaenge, fehlercode)
        Return fehlercode
    End Function

    Public Function ETRSUTM_GEO2(ByVal y1 As Double, ByVal x1 As Double, ByRef geoLaenge As Double, ByRef geoBreite As Double) As Integer
        Dim fehlercode As Integer
        DEFSYSTEM(3, 4, 2, fehlercode)
        ' A literal 0 is passed where ETRSUTM_DHDNGK2 passes its zone variable, and code 5 gets no
        ' special handling here.
        GKGGEG(3, y1, x1, 32, geoBreite, geoLaenge, 0, fehlercode)
        Return fehlercode
    End Function

    Public Function DHDNGK_ETRSUTM(ByVal y1 As Double, ByVal x1 As Double, ByRef y2 As Double, ByRef x2 As Double, ByVal merid As Integer, ByVal BetaXXXX As clsBeTaXXXX) As Integer
        Dim geoBreite89 As Double, geoLaenge89 As Double, geoBreiteDHDN As Double, geoLaengeDHDN As Double
        Dim fehlercode As Integer
        DEFSYSTEM(3, 4, 2, fehlercode)
        DEFSYSTEM(2, 1, 1, fehlercode) ' Default: Normal
        ' This reverses ETRSUTM_DHDNGK by reading the input in system 2, shifting it to ETRS89 and
        ' projecting it in system 3 on merid.
        GKOGEG(2, y1, x1, geoBreiteDHDN, geoLaengeDHDN, fehlercode)
        If fehlercode = 0 Then
            DHDNToETRS(geoBreiteDHDN, geoLaengeDHDN, geoBreite89, geoLaenge89, BetaXXXX)

            GEGGKO(3, geoBreite89, geoLaenge89, merid, y2, x2, 3, fehlercode)
            If fehlercode <> 0 Then
                Return fehlercode
            End If
        End If
        Return fehlercode
    End Function
End Module
