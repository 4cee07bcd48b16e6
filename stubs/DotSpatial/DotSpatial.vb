' Replacement of DotSpatial.Projections handing on to ProjNET: coordinate systems from WKT (.prj files) or
' from the Transverse Mercator zones of the categories listed, and reprojection of x,y (longitude first) arrays
' (Transverse Mercator by its own series, below).
Imports ProjNet.CoordinateSystems
Imports ProjNet.CoordinateSystems.Transformations

Namespace DotSpatial.Projections

    Public Class ProjectionInfo
        Friend ReadOnly Cs As CoordinateSystem
        Friend Sub New(wkt As String)
            Cs = New CoordinateSystemFactory().CreateFromWkt(wkt)
        End Sub

        ''' <summary>Reads a coordinate system from a .prj file (WKT).</summary>
        Public Shared Function Open(prjFile As String) As ProjectionInfo
            Return New ProjectionInfo(IO.File.ReadAllText(prjFile))
        End Function

        Public Overrides Function ToString() As String
            Return Cs.Name
        End Function
    End Class

    Public Class KnownCoordinateSystems
        Public Shared ReadOnly Property Geographic As New GeographicSystems
    End Class

    Public Class GeographicSystems
        Public ReadOnly Property World As New WorldSystems
    End Class

    Public Class WorldSystems
        Public ReadOnly Property WGS1984 As New ProjectionInfo(GeographicCoordinateSystem.WGS84.WKT)
    End Class

    ''' <summary>A category of projected systems: Transverse Mercator zones named prefix & zone & suffix.</summary>
    Public Class CoordinateSystemCategory
        Private ReadOnly zones As New Dictionary(Of String, String)

        Friend Function Add(prefix As String, suffixes As String(), firstZone As Integer, lastZone As Integer, spheroid As String, flattening As Double) As CoordinateSystemCategory
            For Each sfx In suffixes
                For z = firstZone To lastZone
                    Dim north = (sfx = "N")
                    Dim name = prefix & z & sfx
                    zones(name) = String.Format(Globalization.CultureInfo.InvariantCulture,
                        "PROJCS[""{0}"",GEOGCS[""{1}"",DATUM[""{1}"",SPHEROID[""{1}"",6378137,{2}]],PRIMEM[""Greenwich"",0],UNIT[""degree"",0.0174532925199433]]," &
                        "PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0],PARAMETER[""central_meridian"",{3}],PARAMETER[""scale_factor"",0.9996]," &
                        "PARAMETER[""false_easting"",500000],PARAMETER[""false_northing"",{4}],UNIT[""metre"",1]]",
                        name, spheroid, flattening, z * 6 - 183, If(north, 0, 10000000))
                Next
            Next
            Return Me
        End Function

        Public ReadOnly Property Names As String()
            Get
                Return zones.Keys.ToArray()
            End Get
        End Property

        Public Function GetProjection(name As String) As ProjectionInfo
            Return New ProjectionInfo(zones(name))
        End Function
    End Class

    Public Class ProjectedSystems
        ''' <summary>
        ''' Only two categories are defined here, each holding computed Transverse Mercator zones,
        ''' while DotSpatial ships many predefined categories.
        ''' </summary>
        Private ReadOnly categories As New Dictionary(Of String, CoordinateSystemCategory) From {
            {"NationalGridsAustralia", New CoordinateSystemCategory().Add("GDA1994MGAZone", {""}, 49, 56, "GRS 1980", 298.257222101).
                Add("GDA2020MGAZone", {""}, 46, 59, "GRS 1980", 298.257222101)},
            {"UtmWgs1984", New CoordinateSystemCategory().Add("WGS1984UTMZone", {"N", "S"}, 1, 60, "WGS 84", 298.257223563)}}

        Public ReadOnly Property Names As String()
            Get
                Return categories.Keys.ToArray()
            End Get
        End Property

        Public Function GetCategory(name As String) As CoordinateSystemCategory
            Return categories(name)
        End Function
    End Class

    Public Class Reproject
        ''' <summary>Replaces numPoints x,y pairs of xy from startIndex by their coordinates in dest. The datums are
        ''' taken as one (no grid shift). Transverse Mercator goes by Krueger's series (exact to a millimetre far
        ''' beyond a zone, where ProjNET's series fails); other systems by ProjNET.</summary>
        Public Shared Sub ReprojectPoints(xy As Double(), z As Double(), source As ProjectionInfo, dest As ProjectionInfo, startIndex As Integer, numPoints As Integer)
            Dim srcTm = TransverseMercator.Of(source.Cs), dstTm = TransverseMercator.Of(dest.Cs)
            Dim geo = Function(cs As CoordinateSystem) TypeOf cs Is GeographicCoordinateSystem
            Dim t = New CoordinateTransformationFactory().CreateFromCoordinateSystems(source.Cs, dest.Cs).MathTransform
            For i = startIndex To startIndex + numPoints - 1
                Dim p = {xy(2 * i), xy(2 * i + 1)}
                If srcTm IsNot Nothing AndAlso (geo(dest.Cs) OrElse dstTm IsNot Nothing) Then
                    p = srcTm.Inverse(p(0), p(1))
                    If dstTm IsNot Nothing Then p = dstTm.Forward(p(0), p(1))
                ElseIf dstTm IsNot Nothing AndAlso geo(source.Cs) Then
                    p = dstTm.Forward(p(0), p(1))
                Else
                    p = t.Transform(p)
                End If
                xy(2 * i) = p(0) : xy(2 * i + 1) = p(1)
            Next
        End Sub
    End Class

    ''' <summary>A Transverse Mercator system's parameters and its forward and inverse by Krueger's series in n
    ''' (to the fourth order), with longitudes and latitudes in degrees.</summary>
    Friend Class TransverseMercator
        Private ReadOnly a, n, k0, fe, fn, lon0, lat0N As Double
        Private ReadOnly alpha(3), beta(3), delta(3) As Double

        Public Shared Function [Of](cs As CoordinateSystem) As TransverseMercator
            Dim pcs = TryCast(cs, ProjectedCoordinateSystem)
            If pcs Is Nothing OrElse Not pcs.Projection.ClassName.Equals("Transverse_Mercator", StringComparison.OrdinalIgnoreCase) Then Return Nothing
            Return New TransverseMercator(pcs)
        End Function

        Private Sub New(pcs As ProjectedCoordinateSystem)
            Dim par = Function(name As String) pcs.Projection.GetParameter(name).Value
            Dim e = pcs.GeographicCoordinateSystem.HorizontalDatum.Ellipsoid
            a = e.SemiMajorAxis : n = 1 / (2 * e.InverseFlattening - 1)
            k0 = par("scale_factor") : fe = par("false_easting") : fn = par("false_northing") : lon0 = par("central_meridian")
            alpha = {n / 2 - 2 / 3 * n ^ 2 + 5 / 16 * n ^ 3 + 41 / 180 * n ^ 4, 13 / 48 * n ^ 2 - 3 / 5 * n ^ 3 + 557 / 1440 * n ^ 4, 61 / 240 * n ^ 3 - 103 / 140 * n ^ 4, 49561 / 161280 * n ^ 4}
            beta = {n / 2 - 2 / 3 * n ^ 2 + 37 / 96 * n ^ 3 - 1 / 360 * n ^ 4, 1 / 48 * n ^ 2 + 1 / 15 * n ^ 3 - 437 / 1440 * n ^ 4, 17 / 480 * n ^ 3 - 37 / 840 * n ^ 4, 4397 / 161280 * n ^ 4}
            delta = {2 * n - 2 / 3 * n ^ 2 - 2 * n ^ 3 + 116 / 45 * n ^ 4, 7 / 3 * n ^ 2 - 8 / 5 * n ^ 3 - 227 / 45 * n ^ 4, 56 / 15 * n ^ 3 - 136 / 35 * n ^ 4, 4279 / 630 * n ^ 4}
            lat0N = Forward(lon0, par("latitude_of_origin"))(1) - fn
        End Sub

        Private ReadOnly Property Ak0 As Double
            Get
                Return k0 * a / (1 + n) * (1 + n ^ 2 / 4 + n ^ 4 / 64)
            End Get
        End Property

        ''' <summary>(longitude, latitude) to (easting, northing).</summary>
        Public Function Forward(lon As Double, lat As Double) As Double()
            Dim phi = lat * Math.PI / 180, dl = (lon - lon0) * Math.PI / 180, c = 2 * Math.Sqrt(n) / (1 + n)
            Dim t = Math.Sinh(Atanh(Math.Sin(phi)) - c * Atanh(c * Math.Sin(phi)))
            Dim xi0 = Math.Atan2(t, Math.Cos(dl)), eta0 = Atanh(Math.Sin(dl) / Math.Sqrt(1 + t * t)), xi = xi0, eta = eta0
            For j = 1 To 4
                xi += alpha(j - 1) * Math.Sin(2 * j * xi0) * Math.Cosh(2 * j * eta0)
                eta += alpha(j - 1) * Math.Cos(2 * j * xi0) * Math.Sinh(2 * j * eta0)
            Next
            Return {fe + Ak0 * eta, fn + Ak0 * xi - lat0N}
        End Function

        ''' <summary>(easting, northing) to (longitude, latitude).</summary>
        Public Function Inverse(x As Double, y As Double) As Double()
            Dim xi = (y - fn + lat0N) / Ak0, eta = (x - fe) / Ak0, xi1 = xi, eta1 = eta
            For j = 1 To 4
                xi1 -= beta(j - 1) * Math.Sin(2 * j * xi) * Math.Cosh(2 * j * eta)
                eta1 -= beta(j - 1) * Math.Cos(2 * j * xi) * Math.Sinh(2 * j * eta)
            Next
            Dim chi = Math.Asin(Math.Sin(xi1) / Math.Cosh(eta1)), phi = chi
            For j = 1 To 4
                phi += delta(j - 1) * Math.Sin(2 * j * chi)
            Next
            Return {lon0 + Math.Atan2(Math.Sinh(eta1), Math.Cos(xi1)) * 180 / Math.PI, phi * 180 / Math.PI}
        End Function

        Private Shared Function Atanh(v As Double) As Double
            Return 0.5 * Math.Log((1 + v) / (1 - v))
        End Function
    End Class

    ''' <summary>Holds the grid-shift settings; ProjNET applies no NTv2 grids, so no shift is made.</summary>
    Public Class GridShift
        Public Shared Property ThrowGridShiftMissingExceptions As Boolean = True
        Public Shared Property GridFolder As String

        ''' <summary>
        ''' Only stores the folder: recurse is ignored and no grid file is read, unlike DotSpatial,
        ''' which loads the grid files it finds there; ThrowGridShiftMissingExceptions is never
        ''' consulted here.
        ''' </summary>
        Public Shared Sub InitializeExternalGrids(folder As String, recurse As Boolean)
            GridFolder = folder
        End Sub
    End Class

End Namespace
