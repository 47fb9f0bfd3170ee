' Stand-in for the outside geodetic Windows library that modUmrechnung calls by bare name
' (system definitions, Gauss-Krüger/UTM grid <-> geographic coordinates, approximate datum shift
' DHDN <-> ETRS89). The Transverse Mercator projections and the Helmert shift are left to ProjNET.
Imports System.Collections.Generic
Imports ProjNet.CoordinateSystems
Imports ProjNet.CoordinateSystems.Transformations

''' <summary>
''' Error codes: 0 ok; 1 system not defined (or DEFSYSTEM with unknown codes); 2 input that cannot
''' be converted (easting without a valid prefix, meridian or zone not of the system, unknown mode);
''' 5 see GKGGEG. On 1 and 2 the outputs keep their values. Angles are in degrees.
''' </summary>
Public Module modGeodaesie
    ' Per system number: ellipsoid (1 Bessel 1841, 4 GRS80) and grid (1 Gauss-Krüger 3° strips,
    ' k0 = 1; 2 UTM 6° zones, k0 = 0.9996), as set by DEFSYSTEM; 0 = not defined.
    Private mEllipsoid(9) As Integer
    Private mGitter(9) As Integer
    Private mCsf As New CoordinateSystemFactory
    Private mCtf As New CoordinateTransformationFactory
    ' The commonly published Germany-wide 7 parameters DHDN -> ETRS89 (position vector, " and ppm).
    Private mDHDN As GeographicCoordinateSystem = Geographisch("DHDN", 1, New Wgs84ConversionInfo(598.1, 73.7, 418.2, 0.202, 0.045, -2.455, 6.7))
    Private mETRS As GeographicCoordinateSystem = Geographisch("ETRS89", 4, New Wgs84ConversionInfo)

    ''' <summary>
    ''' Defines system nr with its ellipsoid code (1 Bessel, 4 GRS80) and grid code (1 Gauss-Krüger,
    ''' 2 UTM): modUmrechnung defines 3 as (4, 2) for ETRS89/UTM and 2 as (1, 1) for DHDN/GK.
    ''' </summary>
    Public Sub DEFSYSTEM(ByVal nr As Integer, ByVal ellipsoid As Integer, ByVal gitter As Integer, ByRef fehlercode As Integer)
        If nr < 0 OrElse nr > 9 OrElse (ellipsoid <> 1 AndAlso ellipsoid <> 4) OrElse (gitter <> 1 AndAlso gitter <> 2) Then
            fehlercode = 1
            Return
        End If
        mEllipsoid(nr) = ellipsoid
        mGitter(nr) = gitter
        fehlercode = 0
    End Sub

    ''' <summary>
    ''' Grid (y = easting with the strip/zone number as prefix, x = northing) to latitude and longitude.
    ''' </summary>
    Public Sub GKOGEG(ByVal nr As Integer, ByVal y As Double, ByVal x As Double, ByRef geoBreite As Double, ByRef geoLaenge As Double, ByRef fehlercode As Integer)
        GKGGEG(nr, y, x, Fix(y / 1000000), geoBreite, geoLaenge, 0, fehlercode)
        If fehlercode = 5 Then fehlercode = 0
    End Sub

    ''' <summary>
    ''' Latitude and longitude to grid. merid is the central meridian in degrees (9 gives GK strip 3
    ''' and UTM zone 32, as the callers hand on one value for either system); the easting carries the
    ''' prefix of that strip/zone. modus: the callers always pass 3, read here as "on the meridian
    ''' given in merid"; other modes (choice of the strip by the longitude) are not used and give 2.
    ''' </summary>
    Public Sub GEGGKO(ByVal nr As Integer, ByVal geoBreite As Double, ByVal geoLaenge As Double, ByVal merid As Integer, ByRef y As Double, ByRef x As Double, ByVal modus As Integer, ByRef fehlercode As Integer)
        fehlercode = Pruefe(nr)
        If fehlercode <> 0 Then Return
        Dim breite As Integer = If(mGitter(nr) = 1, 3, 6)
        Dim zone As Integer = (merid + breite \ 2) \ breite + If(mGitter(nr) = 1, 0, 30)
        If modus <> 3 OrElse zone < 1 OrElse zone > 60 OrElse merid <> Meridian(nr, zone) Then
            fehlercode = 2
            Return
        End If
        Dim p() As Double = Abbildung(nr, zone).Transform(New Double() {geoLaenge, geoBreite})
        y = p(0)
        x = p(1)
    End Sub

    ''' <summary>
    ''' Grid to latitude and longitude in the given zone (strip number for GK). A non-zero bestimmeZone
    ''' takes the zone from the easting's prefix instead; the callers pass 0. A prefix other than the
    ''' zone gives 2. Code 5 is a warning: the point lies beyond the zone's regular width (more than 3°,
    ''' for GK 1.5°, from its central meridian, e.g. eastern Germany in an extended zone 32); it is
    ''' still computed in the given zone and the outputs are set, so ETRSUTM_DHDNGK2 can go on.
    ''' </summary>
    Public Sub GKGGEG(ByVal nr As Integer, ByVal y As Double, ByVal x As Double, ByVal zone As Integer, ByRef geoBreite As Double, ByRef geoLaenge As Double, ByVal bestimmeZone As Integer, ByRef fehlercode As Integer)
        fehlercode = Pruefe(nr)
        If fehlercode <> 0 Then Return
        If bestimmeZone <> 0 Then zone = Fix(y / 1000000)
        If y < 0 OrElse Fix(y / 1000000) <> zone OrElse zone < 1 OrElse zone > 60 Then
            fehlercode = 2
            Return
        End If
        Dim p() As Double = Abbildung(nr, zone).Inverse().Transform(New Double() {y, x})
        geoLaenge = p(0)
        geoBreite = p(1)
        If Math.Abs(geoLaenge - Meridian(nr, zone)) > If(mGitter(nr) = 1, 1.5, 3.0) Then fehlercode = 5
    End Sub

    ' Approximate shift, geographic DHDN to ETRS89.
    Public Sub DHDN_ETRS_GEO(ByVal geoBreiteDHDN As Double, ByVal geoLaengeDHDN As Double, ByRef geoBreite89 As Double, ByRef geoLaenge89 As Double)
        Dim p() As Double = mCtf.CreateFromCoordinateSystems(mDHDN, mETRS).MathTransform.Transform(New Double() {geoLaengeDHDN, geoBreiteDHDN})
        geoLaenge89 = p(0)
        geoBreite89 = p(1)
    End Sub

    ' Approximate shift, geographic ETRS89 to DHDN.
    Public Sub ETRS_DHDN_GEO(ByVal geoBreite89 As Double, ByVal geoLaenge89 As Double, ByRef geoBreiteDHDN As Double, ByRef geoLaengeDHDN As Double)
        Dim p() As Double = mCtf.CreateFromCoordinateSystems(mETRS, mDHDN).MathTransform.Transform(New Double() {geoLaenge89, geoBreite89})
        geoLaengeDHDN = p(0)
        geoBreiteDHDN = p(1)
    End Sub

    Private Function Pruefe(ByVal nr As Integer) As Integer
        If nr < 0 OrElse nr > 9 Then Return 1
        Return If(mGitter(nr) = 0, 1, 0)
    End Function

    ' Central meridian of strip/zone zone (1 to 60) of system nr.
    Private Function Meridian(ByVal nr As Integer, ByVal zone As Integer) As Integer
        Return If(mGitter(nr) = 1, 3 * zone, 6 * zone - 183)
    End Function

    Private Function Geographisch(ByVal name As String, ByVal ellCode As Integer, ByVal shift As Wgs84ConversionInfo) As GeographicCoordinateSystem
        Dim ell As Ellipsoid
        If ellCode = 1 Then
            ell = mCsf.CreateFlattenedSphere("Bessel 1841", 6377397.155, 299.1528128, LinearUnit.Metre)
        Else
            ell = mCsf.CreateFlattenedSphere("GRS 1980", 6378137.0, 298.257222101, LinearUnit.Metre)
        End If
        Dim datum As HorizontalDatum = mCsf.CreateHorizontalDatum(name, DatumType.HD_Geocentric, ell, shift)
        Return mCsf.CreateGeographicCoordinateSystem(name, AngularUnit.Degrees, datum, PrimeMeridian.Greenwich, New AxisInfo("Lon", AxisOrientationEnum.East), New AxisInfo("Lat", AxisOrientationEnum.North))
    End Function

    ' Geographic (lon, lat) to grid of system nr in strip/zone zone, false easting with the prefix.
    Private Function Abbildung(ByVal nr As Integer, ByVal zone As Integer) As MathTransform
        Dim gcs As GeographicCoordinateSystem = Geographisch("System " & nr, mEllipsoid(nr), New Wgs84ConversionInfo)
        Dim param As New List(Of ProjectionParameter)
        param.Add(New ProjectionParameter("latitude_of_origin", 0))
        param.Add(New ProjectionParameter("central_meridian", Meridian(nr, zone)))
        param.Add(New ProjectionParameter("scale_factor", If(mGitter(nr) = 1, 1.0, 0.9996)))
        param.Add(New ProjectionParameter("false_easting", zone * 1000000.0 + 500000.0))
        param.Add(New ProjectionParameter("false_northing", 0))
        Dim proj As IProjection = mCsf.CreateProjection("Transverse Mercator", "Transverse_Mercator", param)
        Dim pcs As ProjectedCoordinateSystem = mCsf.CreateProjectedCoordinateSystem("System " & nr, gcs, proj, LinearUnit.Metre, New AxisInfo("East", AxisOrientationEnum.East), New AxisInfo("North", AxisOrientationEnum.North))
        Return mCtf.CreateFromCoordinateSystems(gcs, pcs).MathTransform
    End Function
End Module
