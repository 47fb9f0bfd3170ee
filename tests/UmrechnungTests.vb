Imports FB712EngToolsLib

''' <summary>
''' Conversions of modUmrechnung. Expected grid values come from the official BeTA2007 grid; the
''' approximate 7-parameter shift must come within a few metres of them.
''' </summary>
Public Class UmrechnungTests
    ' Passes the angles on unchanged and records the direction.
    Private Class BeTaGleich
        Inherits clsBeTaXXXX
        ''' <summary>
        ''' Starts as True, so a False afterwards shows that Transform was called with direction
        ''' False.
        ''' </summary>
        Public Richtung As Boolean = True
        Public Overrides Sub Transform(ByVal geoBreite As Double, ByVal geoLaenge As Double, ByRef geoBreite2 As Double, ByRef geoLaenge2 As Double, ByVal direction As Boolean)
            geoBreite2 = geoBreite
            geoLaenge2 = geoLaenge
            Richtung = direction
        End Sub
    End Class

    <Fact>
    Public Sub ETRSUTM_DHDNGK_GivesGaussKruegerStrip3()
        Dim y2, x2 As Double
        ' 0 means success. Each result must lie within 2 m of the expected grid value.
        Assert.Equal(0, ETRSUTM_DHDNGK(32500000, 5800000, y2, x2, 9, Nothing))
        Assert.InRange(y2, 3500070.5, 3500074.5)
        Assert.InRange(x2, 5801878.6, 5801882.6)
    End Sub

    <Fact>
    Public Sub DHDNGK_ETRSUTM_GivesUtmZone32()
        Dim y2, x2 As Double
        Assert.Equal(0, DHDNGK_ETRSUTM(3500072.47, 5801880.58, y2, x2, 9, Nothing))
        Assert.InRange(y2, 32499998.0, 32500002.0)
        Assert.InRange(x2, 5799998.0, 5800002.0)
    End Sub

    <Fact>
    Public Sub ETRSUTM_GEO_GivesLongitudeThenLatitude()
        Dim lon, lat As Double
        Assert.Equal(0, ETRSUTM_GEO(32500000, 5800000, lon, lat))
        Assert.Equal(9.0, lon, 0.0000001)
        Assert.Equal(52.35029335, lat, 0.0000001)
    End Sub

    <Fact>
    Public Sub ETRSUTM_GEO2_ReturnsCode5BeyondZone32()
        Dim lon, lat As Double
        ' An easting 400 km off the central meridian still gives longitude and latitude, but
        ' returns 5 instead of 0.
        Assert.Equal(5, ETRSUTM_GEO2(32900000, 5670000, lon, lat))
        Assert.Equal(14.707596098, lon, 0.0000001)
        Assert.Equal(51.04190123, lat, 0.0000001)
    End Sub

    <Fact>
    Public Sub ETRSUTM_DHDNGK2_GoesOnAfterCode5()
        Dim y2, x2 As Double
        ' For the same input that made ETRSUTM_GEO2 return 5, the conversion continues and returns
        ' 0.
        Assert.Equal(0, ETRSUTM_DHDNGK2(32900000, 5670000, y2, x2, 15, Nothing))
        Assert.InRange(y2, 5479627.8, 5479631.8)
        Assert.InRange(x2, 5656340.6, 5656344.6)
    End Sub

    <Fact>
    Public Sub ETRSUTM_DHDNGK_FailedFirstStepKeepsOutputs()
        Dim y2 As Double = -1, x2 As Double = -2
        ' An easting without the zone number fails in the first step, and the outputs keep the
        ' values given.
        Assert.NotEqual(0, ETRSUTM_DHDNGK(500000, 5800000, y2, x2, 9, Nothing))
        Assert.Equal(-1.0, y2)
        Assert.Equal(-2.0, x2)
    End Sub

    <Fact>
    Public Sub ETRSUTM_DHDNGK_SuppliedBeTaTakesPrecedence()
        Dim beta As New BeTaGleich
        Dim y2, x2 As Double
        ' With an identity shift passed in, the result differs from the ~3500072 expected in the
        ' first test, which shows the passed object replaces the built-in shift.
        Assert.Equal(0, ETRSUTM_DHDNGK(32500000, 5800000, y2, x2, 9, beta))
        Assert.False(beta.Richtung)
        Assert.Equal(3500000.0, y2, 0.01)
        Assert.Equal(5801723.583, x2, 0.01)
    End Sub
End Class
