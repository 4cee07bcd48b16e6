' Stand-in of the maker's library ardLibraries: cross sections and subgrade layers of the design model, as the
' host platform hands them over (offset/level pairs placed in plan by the section's point and bearing).
' Offsets are positive to the right of the direction of chainage; bearings are radians clockwise from north.

Namespace ardLibraries

    <Serializable> Public Class clsXYPoint
        Public x, y As Double
        ''' <summary>The x before the section was shifted (kept to shift it back).</summary>
        Public ogX As Double
        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double)
            Me.x = x : Me.y = y
        End Sub
    End Class

    ''' <summary>A section line: its offset (x) / level (y) points.</summary>
    <Serializable> Public Class clsSubgradeLine
        Public points As New List(Of clsXYPoint)
    End Class

    ''' <summary>The region of a template between two codes that a subgrade layer belongs to.</summary>
    <Serializable> Public Class clsSubgradeRegion
        Public code1 As String = ""
        Public code2 As String = ""
    End Class

    ''' <summary>Where a cross section lies in plan: its chainage, centre-line point and bearing.</summary>
    <Serializable> Public Class clsSection2
        Public chainage, x, y, bearing As Double
        ''' <summary>The plan position of a point at offset on this section.</summary>
        Public Sub computeXY(offset As Double, ByRef px As Double, ByRef py As Double)
            px = x + offset * Math.Cos(bearing)
            py = y - offset * Math.Sin(bearing)
        End Sub
    End Class

    ''' <summary>A surface's cross section: its offset/level points and where it lies.</summary>
    <Serializable> Public Class clsSection1
        Inherits clsSection2
        Public points As New List(Of clsXYPoint)
        ''' <summary>The plan position at offset; False when the section's points don't reach that offset.</summary>
        Public Function GetXYZCoordinatesByOffset(offset As Double, ByRef px As Double, ByRef py As Double) As Boolean
            If points.Count = 0 OrElse offset < points.Min(Function(p) p.x) OrElse offset > points.Max(Function(p) p.x) Then Return False
            computeXY(offset, px, py)
            Return True
        End Function
    End Class

    ''' <summary>One subgrade layer at one chainage: its top and bottom lines, material and layer number.</summary>
    <Serializable> Public Class clsSubgrade1
        Public rawTop As New clsSubgradeLine
        Public rawBottom As New clsSubgradeLine
        Public section As New clsSection2
        Public parent As New clsSubgradeRegion
        Public chainage As Double
        Public material As String = ""
        Public layerNo As Integer
        Public isKerb As Boolean
        Public modelBuilderExcluded As Boolean
    End Class

    <Serializable> Public Class BELVETECSectionLayer
        Public layerData As New clsSubgrade1
    End Class

    ''' <summary>A subgrade layer at one chainage and the same layer at the next chainage.</summary>
    <Serializable> Public Class BELVETECSectionLayerPair
        Public thisLayerData, nextLayerData As clsSubgrade1
        Public thisChainageValue, nextChainageValue As Double
    End Class

    ''' <summary>The subgrade of one string: its layers paired chainage to chainage.</summary>
    <Serializable> Public Class clsSubgrade4
        Public stringName As String = ""
        Public sectionData As New List(Of BELVETECSectionLayerPair)
        Public Function getSubgradeSectionData() As List(Of BELVETECSectionLayerPair)
            Return sectionData
        End Function
    End Class

    ''' <summary>A point of a survey cross section: offset, level, label, and whether it is plotted ("Y").</summary>
    <Serializable> Public Class sectionTYPEQZ
        Public offsetQZ, levelQZ As Double
        Public desLabelQZ As String = ""
        Public Plot As String = ""
    End Class

    ''' <summary>A survey cross section at a chainage, with its plan point and bearing.</summary>
    <Serializable> Public Class crossSectionType
        Public xsect() As sectionTYPEQZ
        Public chainage, x, y, bearing, cosBearing, sinBearing As Double
        Public counter As Integer
    End Class

    Public Module modStructures
        ''' <summary>The cells of one table row.</summary>
        Public Structure stringHolder
            Public text() As String
        End Structure
        Public Structure makeChainageListTYPE
            Public chainage As Double
        End Structure
    End Module

    Public Class zclsPoint
        Public xValue, yValue As Double
    End Class

    Public Class constants
        ''' <summary>Two chainages closer than this are the same.</summary>
        Public Const epsilonService As Double = 0.0001
    End Class

    Public Class myutility
        ''' <summary>Bearing from (x1, y1) to (x2, y2): radians clockwise from north, 0 to 2 pi.</summary>
        Public Shared Function calcbearing(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
            Dim b = Math.Atan2(x2 - x1, y2 - y1)
            Return If(b < 0, b + 2 * Math.PI, b)
        End Function
    End Class

    ''' <summary>A line picked in the drawing, from (x1, y1) to (x2, y2).</summary>
    <Serializable> Public Class clsAutocadLine
        Public x1, y1, x2, y2 As Double
    End Class

    ''' <summary>The program's ini file, ard.ini in the common folder: [section] key=value lines.</summary>
    Public Class iniHandler
        Private Shared Function value(section As String, key As String) As String
            Dim f = modPublics.zdat.filePaths.commonFolder & "ard.ini", cur = ""
            If Not IO.File.Exists(f) Then Return Nothing
            For Each ln In IO.File.ReadAllLines(f)
                Dim t = ln.Trim
                If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                    cur = t.Substring(1, t.Length - 2)
                ElseIf t.Contains("=") AndAlso (section Is Nothing OrElse cur.Equals(section, StringComparison.OrdinalIgnoreCase)) AndAlso t.Substring(0, t.IndexOf("="c)).Trim.Equals(key, StringComparison.OrdinalIgnoreCase) Then
                    Return t.Substring(t.IndexOf("="c) + 1).Trim
                End If
            Next
            Return Nothing
        End Function
        ''' <summary>The value of key in any section (the common folder when the key is not set).</summary>
        Public Shared Sub findItem(key As String, ByRef result As String)
            result = If(value(Nothing, key), modPublics.zdat.filePaths.commonFolder.TrimEnd("\"c, "/"c))
        End Sub
        Public Shared Function usehardware() As Boolean
            Return value("Display", "UseHardware") <> "0"
        End Function
        Public Shared Function useAntialiasing() As Boolean
            Return value("Display", "UseAntialiasing") <> "0"
        End Function
    End Class

End Namespace
