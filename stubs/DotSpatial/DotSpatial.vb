' Replacement of DotSpatial.Projections handing on to ProjNET: coordinate systems from WKT (.prj files) or
' from the Transverse Mercator zones of the categories listed, and reprojection of x,y (longitude first) arrays.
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
        ''' taken as one (no grid shift).</summary>
        Public Shared Sub ReprojectPoints(xy As Double(), z As Double(), source As ProjectionInfo, dest As ProjectionInfo, startIndex As Integer, numPoints As Integer)
            Dim t = New CoordinateTransformationFactory().CreateFromCoordinateSystems(source.Cs, dest.Cs).MathTransform
            For i = startIndex To startIndex + numPoints - 1
                Dim p = t.Transform({xy(2 * i), xy(2 * i + 1)})
                xy(2 * i) = p(0) : xy(2 * i + 1) = p(1)
            Next
        End Sub
    End Class

    ''' <summary>Holds the grid-shift settings; ProjNET applies no NTv2 grids, so no shift is made.</summary>
    Public Class GridShift
        Public Shared Property ThrowGridShiftMissingExceptions As Boolean = True
        Public Shared Property GridFolder As String

        Public Shared Sub InitializeExternalGrids(folder As String, recurse As Boolean)
            GridFolder = folder
        End Sub
    End Class

End Namespace
