<Serializable>
Public Class Traverse
#Region "Properties"
    Public Enum BearingMethod
        Quadrant
        DMS
    End Enum

    Public Enum AdjustmentMethod
        Bowditch
        Transit
        Compass
        Crandall
        GrantLine
        LeastSquares
        None
    End Enum
    ''' <summary>
    ''' Tracks what Draw put in the viewport so RemoveEntities can take back exactly those entities.
    ''' </summary>
    Private Entities As List(Of devDept.Eyeshot.Entities.Entity)

    Public Property Legs As List(Of TraverseLeg)
    Public Property BearingDecimalPlaces As Integer = 2
    Public Property DistanceDecimalPlaces As Integer = 4
    Public Property Color As Drawing.Color = Drawing.Color.White
    Public Property LineWeight As Double = 3

    Public Property BearingMethodSetting As BearingMethod = BearingMethod.DMS

#End Region
#Region "Constructors"
    Sub New()
        'this should only run a single time on instantiation.

        Entities = New List(Of devDept.Eyeshot.Entities.Entity)
        Me.legs = New List(Of TraverseLeg)
    End Sub
#End Region
#Region "Save Load"
    ''' <summary>
    ''' Values use current-culture formatting, with no quoting, and LoadFromFile splits on commas.
    ''' The file round-trips only under a culture whose decimal separator is not a comma. The column
    ''' order here must match the field indexes in LoadFromFile.
    ''' </summary>
    Public Sub SaveToFile(filePath As String)
        Using writer As New IO.StreamWriter(filePath)
            writer.WriteLine("InputType,StartX,StartY,StartZ,EndX,EndY,EndZ,Direction,Distance,IsStartPointFixed,IsEndPointFixed,Weight")
            For Each leg In Legs
                writer.WriteLine($"{leg.InputType},{leg.StartPoint.X},{leg.StartPoint.Y},{leg.StartPoint.Z},{leg.EndPoint.X},{leg.EndPoint.Y},{leg.EndPoint.Z},{leg.Direction},{leg.Distance},{leg.IsStartPointFixed},{leg.IsEndPointFixed},{leg.Weight}")
            Next
        End Using
    End Sub

    Public Shared Function LoadFromFile(filePath As String) As Traverse
        Dim traverse As New Traverse
        traverse.Legs = New List(Of TraverseLeg)
        Using reader As New IO.StreamReader(filePath)
            ' The first line is always discarded as the header. A file without one loses its first
            ' leg.
            Dim line As String = reader.ReadLine() ' Read header or first data line
            While Not reader.EndOfStream
                line = reader.ReadLine()
                Dim fields As String() = line.Split(","c)
                Dim leg = New TraverseLeg()

                ' Parses the enum name exactly as SaveToFile writes it. Each line needs at least
                ' 12 fields or the indexing throws.
                leg.InputType = [Enum].Parse(GetType(LegInputType), fields(0))
                leg.StartPoint = New ardLibraries.BELVETECGeom.point(Double.Parse(fields(1)), Double.Parse(fields(2)), Double.Parse(fields(3)))
                leg.EndPoint = New ardLibraries.BELVETECGeom.point(Double.Parse(fields(4)), Double.Parse(fields(5)), Double.Parse(fields(6)))
                leg.Direction = Double.Parse(fields(7))
                leg.Distance = Double.Parse(fields(8))
                leg.IsStartPointFixed = Boolean.Parse(fields(9))
                leg.IsEndPointFixed = Boolean.Parse(fields(10))
                leg.Weight = Double.Parse(fields(11))

                traverse.Legs.Add(leg)
            End While
        End Using
        Return traverse
    End Function
#End Region
    ''' <summary>
    ''' Sums the stored Distance values, as GetTotalDistance does, not the lengths between points.
    ''' No legs give 0.
    ''' </summary>
    Public Function GetTraverseLength() As Double
        Dim distance As Double = 0
        For Each leg In legs
            distance += leg.Distance
        Next
        Return distance
    End Function
#Region "Manage Traverse Legs"
    ''' <summary>
    ''' An omitted start point chains the leg onto the last leg's end. The first leg has nothing to
    ''' chain from, so it must supply a start point.
    ''' </summary>
    Public Sub AddLeg(ByVal direction As Double, ByVal distance As Double, Optional ByVal startPoint As ardLibraries.BELVETECGeom.point = Nothing)
        ' If no start point is provided, and legs exist, use the end point of the last leg
        If startPoint Is Nothing Then
            If legs.Count > 0 Then
                startPoint = legs(legs.Count - 1).EndPoint
            Else
                Throw New Exception("Start point is required for the first leg when using direction and distance.")
            End If
        End If

        Dim leg As New TraverseLeg(startPoint, direction, distance)
        legs.Add(leg)
    End Sub

    Public Sub AddLeg(ByVal startPoint As ardLibraries.BELVETECGeom.point, ByVal endPoint As ardLibraries.BELVETECGeom.point)
        Dim leg As New TraverseLeg(startPoint, endPoint)
        legs.Add(leg)
    End Sub

    ''' <summary>
    ''' n points give n-1 legs. These are appended after any existing legs without checking that
    ''' they join.
    ''' </summary>
    Public Sub AddLegsFromPoints(ByVal points As List(Of ardLibraries.BELVETECGeom.point))
        If points.Count < 2 Then
            Throw New ArgumentException("At least two points are required to form a leg.")
        End If

        For i As Integer = 0 To points.Count - 2
            Dim startPoint As ardLibraries.BELVETECGeom.point = points(i)
            Dim endPoint As ardLibraries.BELVETECGeom.point = points(i + 1)
            Dim leg As New TraverseLeg(startPoint, endPoint)
            legs.Add(leg)
        Next
    End Sub

    ''' <summary>
    ''' Allows you to add a preconstructed leg
    ''' </summary>
    ''' <param name="leg"></param>
    Public Sub AddLeg(ByVal leg As TraverseLeg)
        legs.Add(leg)
    End Sub


#End Region
#Region "Draw Traverse Mini API"
    ''' <summary>
    ''' Removes only what this traverse added, so other viewport content stays. Clearing the list
    ''' stops a second call from removing the same entities again.
    ''' </summary>
    Public Sub RemoveEntities(ByVal viewport As devDept.Eyeshot.Control.Design)
        For Each ent In Entities
            viewport.Entities.Remove(ent)
        Next
        Entities.Clear()
        viewport.Invalidate()
    End Sub
#End Region
#Region "Generate Reports"
    ''' <summary>
    ''' Both traverses must have legs, because the misclosures index Legs(0). The closure errors
    ''' shown are those of this traverse only. The bearing column is Direction in degrees, not the
    ''' formatted bearing.
    ''' </summary>
    Public Function GenerateReport(ByVal adjustedTraverse As Traverse) As String
        Dim report As New System.Text.StringBuilder()
        report.AppendLine("Traverse Report")
        report.AppendLine("=======================================")
        report.AppendLine("Leg" & vbTab & "Start Point" & vbTab & "End Point" & vbTab & "Bearing (°)" & vbTab & "Distance" & vbTab & "Delta E" & vbTab & "Delta N")

        ' Original Traverse
        report.AppendLine("Original Traverse")
        For Each leg In legs
            Dim bearingInDegrees As Double = leg.Direction * (180 / Math.PI)
            report.AppendLine($"{leg.InputType}{vbTab}({leg.StartPoint.X:N2}, {leg.StartPoint.Y:N2}){vbTab}({leg.EndPoint.X:N2}, {leg.EndPoint.Y:N2}){vbTab}{bearingInDegrees:N2}{vbTab}{leg.Distance:N2}{vbTab}{leg.DeltaE:N2}{vbTab}{leg.DeltaN:N2}")
        Next

        ' Adjusted Traverse
        report.AppendLine("Adjusted Traverse")
        For Each leg In adjustedTraverse.Legs
            Dim bearingInDegrees As Double = leg.Direction * (180 / Math.PI)
            report.AppendLine($"{leg.InputType}{vbTab}({leg.StartPoint.X:N2}, {leg.StartPoint.Y:N2}){vbTab}({leg.EndPoint.X:N2}, {leg.EndPoint.Y:N2}){vbTab}{bearingInDegrees:N2}{vbTab}{leg.Distance:N2}{vbTab}{leg.DeltaE:N2}{vbTab}{leg.DeltaN:N2}")
        Next

        ' Misclose and distances
        Dim originalMisclosure = Me.CalculateMisclose()
        Dim adjustedMisclosure = adjustedTraverse.CalculateMisclose()
        report.AppendLine("Misclosures")
        report.AppendLine($"Original Misclosure: {originalMisclosure:N2}")
        report.AppendLine($"Adjusted Misclosure: {adjustedMisclosure:N2}")

        Dim originalDistance = Me.GetTotalDistance()
        Dim adjustedDistance = adjustedTraverse.GetTotalDistance()
        report.AppendLine("Total Distances")
        report.AppendLine($"Original Total Distance: {originalDistance:N2}")
        report.AppendLine($"Adjusted Total Distance: {adjustedDistance:N2}")

        ' Calculate and display errors
        Dim errorEast As Double
        Dim errorNorth As Double
        Me.CalculateErrors(errorEast, errorNorth)
        report.AppendLine("Closure Errors")
        report.AppendLine($"East Error: {errorEast:N2}, North Error: {errorNorth:N2}")

        Return report.ToString()
    End Function

    ''' <summary>
    ''' n legs give n+1 points, and no legs give an empty list. Only the first start point is taken,
    ''' so each leg is assumed to begin at the previous end.
    ''' </summary>
    Function GetPoints() As List(Of ardLibraries.BELVETECGeom.point)
        Dim points As New List(Of ardLibraries.BELVETECGeom.point)

        ' Add starting point of the first leg (if there are any legs)
        If legs.Count > 0 Then
            points.Add(legs(0).StartPoint)
        End If

        ' Loop through all legs and add endpoints
        For Each leg In legs
            points.Add(leg.EndPoint)
        Next
        Return points
    End Function
#Region "CAD Draw"
    Public Sub CADDraw(ByVal scaleFactor As Double)
        Dim optionsForm As New AJEBfrmSelectLayersAndTextStyle()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(optionsForm)
        ' Non-numeric or blank entries fall back to a text height of 2.5, a label offset of 2 and
        ' layer "0".
        If Not IsNumeric(optionsForm.txtTextHeight.Text) Then
            optionsForm.txtTextHeight.Text = 2.5
        End If
        If optionsForm.cboTextLayer.Text = "" Then optionsForm.cboTextLayer.Text = "0"
        If optionsForm.cboTraverseLayer.Text = "" Then optionsForm.cboTraverseLayer.Text = "0"
        If Not IsNumeric(optionsForm.txtLabelOffset.Text) Then optionsForm.txtLabelOffset.Text = 2

        Dim creator As New ardLibraries.AJEBCADEntityCreator()
        Dim ents As New List(Of ardLibraries.iAJEBCADEntity)


        ' Create the polyline entity
        Dim points As New List(Of ardLibraries.BELVETECGeom.point)
        For Each leg In Legs
            points.Add(leg.StartPoint)
        Next
        If Legs.Count > 0 Then
            points.Add(Legs.Last.EndPoint) ' Add the final endpoint
        End If

        Dim polyline As New ardLibraries.AJEBCADEntity_Polyline(points, optionsForm.cboTraverseLayer.Text, "")
        ents.Add(polyline)

        ' Create labels for each leg
        For Each leg In Legs

            ' Calculate the midpoint for the label position
            Dim midPoint As New ardLibraries.BELVETECGeom.point((leg.StartPoint.X + leg.EndPoint.X) / 2, (leg.StartPoint.Y + leg.EndPoint.Y) / 2)

            ' Calculate the angle of the leg relative to the positive X-axis
            Dim deltaX As Double = leg.EndPoint.X - leg.StartPoint.X
            Dim deltaY As Double = leg.EndPoint.Y - leg.StartPoint.Y
            Dim angleOfLeg As Double = Math.Atan2(deltaY, deltaX)

            ' Calculate perpendicular direction
            Dim perpendicularAngle As Double = angleOfLeg + Math.PI / 2

            ' Offset for the labels from the center of the leg
            Dim labelOffset As Double = CDbl(optionsForm.txtLabelOffset.Text) * scaleFactor

            ' Adjust text rotation for readability
            Dim textRotation As Double
            ' Legs pointing leftwards, with angle between 90° and 270°, are turned by π so the
            ' text reads left to right. For example, 150° becomes 330°.
            If Math.Cos(angleOfLeg) < 0 Then
                textRotation = angleOfLeg + Math.PI ' Flip angle for left-facing legs
            Else
                textRotation = angleOfLeg
            End If

            ' Calculate text positions
            Dim bearingTextPosition As New ardLibraries.BELVETECGeom.point(midPoint.X + labelOffset * Math.Cos(perpendicularAngle),
                                                      midPoint.Y + labelOffset * Math.Sin(perpendicularAngle))
            Dim distanceTextPosition As New ardLibraries.BELVETECGeom.point(midPoint.X + labelOffset * Math.Cos(perpendicularAngle + Math.PI),
                                                       midPoint.Y + labelOffset * Math.Sin(perpendicularAngle + Math.PI))


            ' Create the bearing and distance labels
            Dim bearing As String = GetFormattedBearing(leg)
            ' With four places the format is "0.0000", so 12.3 prints as 12.3000.
            Dim distanceFormatString As String = "0." + New String("0"c, Me.DistanceDecimalPlaces)
            Dim distance As String = leg.Distance.ToString(distanceFormatString)

            ' Create text entities
            Dim bearingText As New ardLibraries.AJEBCADEntity_Text(bearingTextPosition, bearing, textRotation, True, CDbl(optionsForm.txtTextHeight.Text) * scaleFactor, optionsForm.cboTextLayer.Text, "")
            Dim distanceText As New ardLibraries.AJEBCADEntity_Text(distanceTextPosition, distance, textRotation, True, CDbl(optionsForm.txtTextHeight.Text) * scaleFactor, optionsForm.cboTextLayer.Text, "")
            bearingText.centerJustify = True
            distanceText.centerJustify = True
            bearingText.Style = optionsForm.cboTextStyle.Text
            distanceText.Style = optionsForm.cboTextStyle.Text
            ents.Add(bearingText)
            ents.Add(distanceText)
        Next
        creator.create(ents)
        creator.closeAndCommit()
    End Sub
#End Region
    ''' <summary>
    ''' Previous entities are cleared before the empty check, so an empty traverse still wipes its
    ''' old drawing. Everything is shifted by the first start point, so the viewer shows coordinates
    ''' relative to that point, not survey values.
    ''' </summary>
    Public Sub Draw(ByVal viewport As devDept.Eyeshot.Control.Design, ByVal showLabels As Boolean, Optional ByVal useDashedLine As Boolean = False)
        ' Remove existing traverse entities from the viewport
        RemoveEntities(viewport)

        ' Check if there's anything to draw
        If legs.Count = 0 Then Return

        ' Define an offset point, which is the start point of the first leg
        Dim offsetPoint As New devDept.Geometry.Point3D(legs(0).StartPoint.X, legs(0).StartPoint.Y, legs(0).StartPoint.Z)

        ' Create a polyline for the traverse legs
        Dim traversePoints As New List(Of devDept.Geometry.Point3D)
        For Each leg As TraverseLeg In legs
            traversePoints.Add(New devDept.Geometry.Point3D(leg.StartPoint.X - offsetPoint.X, leg.StartPoint.Y - offsetPoint.Y, leg.StartPoint.Z - offsetPoint.Z))
        Next
        ' Add the end point of the last leg
        If legs.Count > 0 Then
            Dim lastLeg = legs(legs.Count - 1)
            traversePoints.Add(New devDept.Geometry.Point3D(lastLeg.EndPoint.X - offsetPoint.X, lastLeg.EndPoint.Y - offsetPoint.Y, lastLeg.EndPoint.Z - offsetPoint.Z))
        End If
        Dim traversePolyline As New devDept.Eyeshot.Entities.LinearPath(traversePoints.ToArray)
        traversePolyline.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
        traversePolyline.Color = Me.Color
        traversePolyline.LineWeight = LineWeight
        traversePolyline.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
        If useDashedLine Then
            traversePolyline.LineTypeName = "ABDashed"
            traversePolyline.LineTypeMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
        End If
        Me.Entities.Add(traversePolyline)
        viewport.Entities.Add(traversePolyline)
        ' Calculate the radius for the circles based on the total distance
        Dim totalDistance As Double = Me.GetTotalDistance()
        ' One value sets both the circle radius and the text height. For example, a total of 500
        ' gives 2. A total of zero gives zero-size marks.
        Dim offset As Double = totalDistance / 250

        For Each leg As TraverseLeg In legs
            ' Adjust point coordinates by subtracting offsetPoint
            Dim adjustedStartPoint As New devDept.Geometry.Point3D(leg.StartPoint.X - offsetPoint.X, leg.StartPoint.Y - offsetPoint.Y, leg.StartPoint.Z - offsetPoint.Z)

            ' Create and add circle at the adjusted start point
            Dim circleRadius As Double = offset
            Dim circleA As New devDept.Eyeshot.Entities.Circle(adjustedStartPoint, circleRadius)
            circleA.Color = Me.Color
            circleA.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
            circleA.LineWeight = LineWeight
            circleA.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
            Me.Entities.Add(circleA)
            viewport.Entities.Add(circleA)

            ' Calculate the center point for the label between the adjusted start and end points
            Dim centerX As Double = (leg.StartPoint.X + leg.EndPoint.X) / 2 - offsetPoint.X
            Dim centerY As Double = (leg.StartPoint.Y + leg.EndPoint.Y) / 2 - offsetPoint.Y
            Dim centerZ As Double = (leg.StartPoint.Z + leg.EndPoint.Z) / 2 - offsetPoint.Z
            Dim adjustedCenterPoint As New devDept.Geometry.Point3D(centerX, centerY, centerZ)

            ' Calculate the direction angle of the leg in radians
            Dim angleOfLeg As Double = leg.Direction

            ' Convert angle to degrees for readability adjustment
            Dim angleInDegrees As Double = angleOfLeg * (180 / Math.PI)
            ' Normalize angle to be within 0-360 degrees
            angleInDegrees = (angleInDegrees + 360) Mod 360

            ' Check if the text will be upside down
            Dim isUpsideDown As Boolean = (angleInDegrees > 90 AndAlso angleInDegrees < 270)

            ' Adjust the mirror factor for text to be readable
            Dim mirrorFactor As Double = If(isUpsideDown, -1, 1)

            ' Calculate the perpendicular direction for the offset
            Dim leg2D As New devDept.Geometry.Vector3D(leg.EndPoint.X - leg.StartPoint.X, leg.EndPoint.Y - leg.StartPoint.Y, 0)
            leg2D.Normalize()
            ' The labels sit 1.5 × offset off the leg line, A to the left of travel and B to the
            ' right.
            Dim perpendicularA As New devDept.Geometry.Vector3D(-leg2D.Y * offset * 1.5, leg2D.X * offset * 1.5, 0)
            Dim perpendicularB As New devDept.Geometry.Vector3D(leg2D.Y * offset * 1.5, -leg2D.X * offset * 1.5, 0)

            Dim midpointA As devDept.Geometry.Point3D = adjustedCenterPoint
            Dim midpointB As devDept.Geometry.Point3D = adjustedCenterPoint

            ' Create the text entities for bearing and distance
            Dim bearing As String = GetFormattedBearing(leg)
            Dim textA As New devDept.Eyeshot.Entities.Text(midpointA, bearing, offset)
            Dim distanceFormatString As String = "0." + New String("0", DistanceDecimalPlaces)
            Dim textB As New devDept.Eyeshot.Entities.Text(midpointB, leg.Distance.ToString(distanceFormatString), offset)

            ' Adjust text rotation for readability (ensuring it's not upside down)
            Dim textRotation As Double = If(isUpsideDown, angleOfLeg + Math.PI, angleOfLeg)
            If leg.Direction > Math.PI / 2 AndAlso leg.Direction < 3 * Math.PI / 2 Then
                textA.Alignment = devDept.Eyeshot.Entities.Text.alignmentType.MiddleCenter
                textB.Alignment = devDept.Eyeshot.Entities.Text.alignmentType.MiddleCenter
            Else
                textA.Alignment = devDept.Eyeshot.Entities.Text.alignmentType.MiddleCenter
                textB.Alignment = devDept.Eyeshot.Entities.Text.alignmentType.MiddleCenter
            End If
            textA.Color = Me.Color
            textB.Color = Me.Color
            textA.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
            textB.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
            ' Rotate the text entities
            textA.Rotate(textRotation, devDept.Geometry.Vector3D.AxisZ, midpointA)
            textB.Rotate(textRotation, devDept.Geometry.Vector3D.AxisZ, midpointB)

            ' Offset text position slightly to avoid overlap with the leg line
            textA.InsertionPoint += perpendicularA
            textB.InsertionPoint += perpendicularB

            ' Add text entities to the viewport
            If showLabels Then
                Me.Entities.Add(textA)
                Me.Entities.Add(textB)
                viewport.Entities.Add(textA)
                viewport.Entities.Add(textB)
            End If
        Next
        ' Regenerate and focus the viewport
        viewport.Entities.Regen(Nothing)
        viewport.ZoomFit()
    End Sub


    Private Function GetFormattedBearing(ByVal leg As TraverseLeg) As String
        ' Any value outside the two enum members throws.
        Select Case BearingMethodSetting
            Case BearingMethod.Quadrant
                Return ConvertToQuadrantalBearing(leg)
            Case BearingMethod.DMS
                Return ConvertToDMSBearing(leg)
            Case Else
                Throw New InvalidOperationException("Unsupported bearing method.")
        End Select
    End Function

    Private Function ConvertToQuadrantalBearing(ByVal leg As TraverseLeg) As String
        ' Calculate the bearing in degrees
        Dim bearingRadians As Double = CalculateBearing(leg)
        Dim bearingDegrees As Double = bearingRadians * (180 / Math.PI)

        ' VB Mod keeps the sign of the dividend, so 360 is added first. This maps -360 up to 360
        ' into [0, 360); for example, -30 becomes 330.
        bearingDegrees = (bearingDegrees + 360) Mod 360

        ' Determine the quadrant and convert
        Dim verticalDirection As String, horizontalDirection As String, degrees As Double
        ' Exactly 90 falls into the next branch and prints as S 90°00' E; exactly 180 gives S 0°
        ' W. For example, 135 gives S 45° E and 300 gives N 60° W.
        If bearingDegrees < 90 Then
            verticalDirection = "N"
            horizontalDirection = "E"
            degrees = bearingDegrees
        ElseIf bearingDegrees < 180 Then
            verticalDirection = "S"
            horizontalDirection = "E"
            degrees = 180 - bearingDegrees
        ElseIf bearingDegrees < 270 Then
            verticalDirection = "S"
            horizontalDirection = "W"
            degrees = bearingDegrees - 180
        Else
            verticalDirection = "N"
            horizontalDirection = "W"
            degrees = 360 - bearingDegrees
        End If

        ' Convert degrees to degrees, minutes, seconds and format the result
        Return $"{verticalDirection} {DegreesToDMS(degrees)} {horizontalDirection}"
    End Function

    Private Function ConvertToDMSBearing(ByVal leg As TraverseLeg) As String
        ' Calculate the bearing in degrees, starting from north
        Dim bearing As Double = CalculateBearingFromNorth(leg)
        ' Convert degrees to degrees, minutes, seconds and format the result
        Dim dmsBearing As String = DegreesToDMS(bearing)
        Return dmsBearing
    End Function

    Private Function CalculateBearingFromNorth(ByVal leg As TraverseLeg) As Double
        ' Calculate the angle from the positive Y-axis (North) in the Y-X plane
        Dim deltaY As Double = leg.EndPoint.Y - leg.StartPoint.Y
        Dim deltaX As Double = leg.EndPoint.X - leg.StartPoint.X
        ' The arguments are swapped so the angle runs clockwise from +Y (north). A change of (1,0)
        ' gives 90, (0,-1) gives 180, and (-1,0) gives -90, which becomes 270.
        Dim angleRad As Double = Math.Atan2(deltaX, deltaY)

        ' Convert radians to degrees
        Dim angleDeg As Double = angleRad * (180 / Math.PI)

        angleDeg = (angleDeg + 360) Mod 360
        Return angleDeg
    End Function

    ''' <summary>
    ''' For 12.5125, deg is 12, min is floor(30.75) = 30, and sec is 0.0125 × 3600 = 45. With two
    ''' bearing places the result is 12°30'45.00". Degrees pad to at least two digits.
    ''' </summary>
    Private Function DegreesToDMS(ByVal degrees As Double) As String
        ' Extract the integer part for degrees
        Dim deg As Integer = Math.Floor(degrees)

        ' Calculate minutes from the fractional part of degrees
        Dim min As Integer = Math.Floor((degrees - deg) * 60)

        ' Calculate seconds from the remaining fractional part
        Dim sec As Double = (degrees - deg - min / 60) * 3600

        ' Round the seconds to the specified number of decimal places
        sec = Math.Round(sec, BearingDecimalPlaces)

        ' Prepare the format string for seconds based on bearing decimal places
        Dim secondsFormat As String = New String("0"c, BearingDecimalPlaces)
        ' BearingDecimalPlaces sets the decimals on the seconds only. Two places gives the format
        ' "00.00", and zero gives "00".
        If BearingDecimalPlaces > 0 Then
            secondsFormat = "00." & secondsFormat
        Else
            secondsFormat = "00"
        End If

        ' Construct the DMS representation with formatting
        Dim dms As String = String.Format("{0:00}°{1:00}'{2:" & secondsFormat & "}""", deg, min, sec)
        Return dms
    End Function

    Public Function CalculateBearing(ByVal leg As TraverseLeg) As Double
        ' Correctly calculates the bearing from North for given TraverseLeg
        Dim deltaX As Double = leg.EndPoint.X - leg.StartPoint.X
        Dim deltaY As Double = leg.EndPoint.Y - leg.StartPoint.Y
        Dim angle As Double = Math.Atan2(deltaY, deltaX)

        ' Adjust the angle to represent a bearing from North
        Dim bearing As Double = (Math.PI / 2) - angle
        If bearing < 0 Then bearing += 2 * Math.PI

        Return bearing
    End Function

    Private Function NormalizeBearingAngle(angleInDegrees As Double) As Double
        ' Make sure the angle is within the range of 0 to 360 degrees
        angleInDegrees = angleInDegrees Mod 360
        If angleInDegrees < 0 Then
            angleInDegrees += 360
        End If
        Return angleInDegrees
    End Function

    Private Function CalculateTextPosition(startPoint As ardLibraries.BELVETECGeom.point, endPoint As ardLibraries.BELVETECGeom.point) As devDept.Geometry.Point3D
        ' Calculate the midpoint of the line
        Dim midpointX = (startPoint.X + endPoint.X) / 2
        Dim midpointY = (startPoint.Y + endPoint.Y) / 2
        Dim midpointZ = (startPoint.Z + endPoint.Z) / 2
        Return New devDept.Geometry.Point3D(midpointX, midpointY, midpointZ)
    End Function

#End Region
#Region "Adjustments"
    Public Function GetAdjustedTraverse(ByVal method As AdjustmentMethod, Optional ByVal endPoint As ardLibraries.BELVETECGeom.point = Nothing) As Traverse
        Dim adjusted As Traverse = Nothing
        ' With two legs or fewer nothing is adjusted and Nothing is returned. Bowditch and Compass
        ' share one path. LeastSquares has no case and reaches the exception.
        If Legs.Count > 2 Then
            Select Case method
                Case AdjustmentMethod.Bowditch, AdjustmentMethod.Compass
                    adjusted = ApplyBowditch()
                Case AdjustmentMethod.None
                    adjusted = ApplyNone()
                Case AdjustmentMethod.Transit
                    adjusted = ApplyTransit()
                Case AdjustmentMethod.Crandall
                    adjusted = ApplyCrandall()
                Case AdjustmentMethod.GrantLine
                    adjusted = ApplyGrantLine(endPoint)
                Case Else
                    Throw New Exception("Adjustment method not supported.")
            End Select
        End If
        Return adjusted
    End Function

#Region "TotalDistance"
    Public Function GetTotalDistance() As Double
        ' Calculate the total distance of the traverse
        Dim totalDistance As Double = 0
        For Each leg In Legs
            totalDistance += leg.Distance
        Next
        Return totalDistance
    End Function

#End Region
#Region "Misclose"
    ''' <summary>
    ''' Legs must be non-empty. The linear part is the gap between the first start and the last end;
    ''' a gap of (3,4) gives 5.
    ''' </summary>
    Private Function CalculateMisclose() As Double
        ' Calculate the misclose of the traverse
        Dim firstPoint As ardLibraries.BELVETECGeom.point = Legs(0).StartPoint
        Dim lastPoint As ardLibraries.BELVETECGeom.point = Legs(Legs.Count - 1).EndPoint
        ' Linear Misclose
        Dim deltaX As Double = lastPoint.X - firstPoint.X
        Dim deltaY As Double = lastPoint.Y - firstPoint.Y
        Dim linearMisclose As Double = Math.Sqrt(Math.Pow(deltaX, 2) + Math.Pow(deltaY, 2))

        ' Angular Misclose
        Dim angularMisclose As Double = ComputeTotalAngularError()

        ' Resultant Misclose
        ' Assuming angular misclose is converted to an equivalent linear measure (arc length)
        ' This step might require a conversion factor depending on your specific context
        Dim equivalentLinearAngular As Double = Math.Abs(angularMisclose) ' Convert angular misclose to linear
        Dim resultantMisclose As Double = Math.Sqrt(Math.Pow(linearMisclose, 2) + Math.Pow(equivalentLinearAngular, 2))

        Return resultantMisclose
    End Function
#End Region
#Region "Helper methods"
    ''' <summary>
    ''' Returns {deltaX, deltaY, computed distance, obs minus computed}. For (0,0) to (3,4) with obs
    ''' 5.02, that is {3, 4, 5, 0.02}.
    ''' </summary>
    Private Function distanceEqn(ByVal pi As ardLibraries.BELVETECGeom.point, ByVal pj As ardLibraries.BELVETECGeom.point, ByVal obs As Double) As List(Of Double)
        ' Calculate the distance between two points and create the observation equation for the least squares adjustment method.
        Dim deltaX = pj.X - pi.X
        Dim deltaY = pj.Y - pi.Y
        Dim distance = Math.Sqrt(deltaX * deltaX + deltaY * deltaY)
        ' Observation equation terms
        Dim vi = obs - distance
        ' The result can be a vector or a list depending on how you're organizing the equation terms
        Return New List(Of Double) From {deltaX, deltaY, distance, vi}
    End Function

    Private Function CalculateDirectionCoefficient(ByVal startPoint As ardLibraries.BELVETECGeom.point, ByVal endPoint As ardLibraries.BELVETECGeom.point) As Double
        Dim deltaX As Double = endPoint.X - startPoint.X
        Dim deltaY As Double = endPoint.Y - startPoint.Y
        Dim bearing As Double = Math.Atan2(deltaY, deltaX)
        ' This equals deltaX divided by the length, so a (3,4) leg gives 0.6.
        Return Math.Cos(bearing)
    End Function

    Private Function CalculateDistanceCoefficient(ByVal startPoint As ardLibraries.BELVETECGeom.point, ByVal endPoint As ardLibraries.BELVETECGeom.point) As Double
        Dim deltaX As Double = endPoint.X - startPoint.X
        Dim deltaY As Double = endPoint.Y - startPoint.Y
        Dim distance As Double = Math.Sqrt(deltaX * deltaX + deltaY * deltaY)
        ' A zero-length leg gives positive infinity rather than an exception, because this is a
        ' Double division.
        Return 1.0 / distance
    End Function

    Private Function CalculateDirection(ByVal startPoint As ardLibraries.BELVETECGeom.point, ByVal endPoint As ardLibraries.BELVETECGeom.point) As Double
        Dim deltaY = endPoint.Y - startPoint.Y
        Dim deltaX = endPoint.X - startPoint.X
        Return Math.Atan2(deltaY, deltaX)
    End Function

    Private Function CalculateDistance(ByVal startPoint As ardLibraries.BELVETECGeom.point, ByVal endPoint As ardLibraries.BELVETECGeom.point) As Double
        Dim deltaY = endPoint.Y - startPoint.Y
        Dim deltaX = endPoint.X - startPoint.X
        Return Math.Sqrt(deltaX * deltaX + deltaY * deltaY)
    End Function

#End Region
#Region "Errors"
    ''' <summary>
    ''' The results are start minus end, which is the correction needed to close the loop, not the
    ''' gap itself. With start (0,0) and last end (0.3,-0.4), errorEast is -0.3 and errorNorth is
    ''' 0.4.
    ''' </summary>
    Public Sub CalculateErrors(ByRef errorEast As Double, ByRef errorNorth As Double)
        ' Calculate the errors in the East and North coordinates
        Dim firstPoint As ardLibraries.BELVETECGeom.point = Legs(0).StartPoint
        Dim lastPoint As ardLibraries.BELVETECGeom.point = Legs(Legs.Count - 1).EndPoint
        errorEast = firstPoint.X - lastPoint.X
        errorNorth = firstPoint.Y - lastPoint.Y
    End Sub
#End Region
#Region "Crandall"
    Public Function ApplyCrandall() As Traverse
        ' Adjust the traverse by optimizing the leg distances so that it closes on its start point.
        Dim n = Legs.Count
        Dim initialStartPoint = Legs(0).StartPoint
        Dim adjustedTraverse As Traverse
        ' Calculate the initial end point using initial bearing and distance
        Dim currentPoint As ardLibraries.BELVETECGeom.point = Legs(0).StartPoint
        For Each leg In Legs
            currentPoint = CalculateNewPoint(currentPoint, leg.Direction, leg.Distance)
        Next

        ' Calculate the initial errors
        Dim errorEast As Double = initialStartPoint.X - currentPoint.X
        Dim errorNorth As Double = initialStartPoint.Y - currentPoint.Y

        ' Define the initial guess for you distances for the optimizer
        ' In this case, we'll start with the original distances between legs
        Dim initialDistances As Double() = (From leg In Legs Select leg.Distance).ToArray()

        ' Objective function: squared closing error of the traverse for the given distances
        Dim errorFunction As Func(Of Double(), Double) =
            Function(distances As Double()) As Double
                Dim trialPoint As ardLibraries.BELVETECGeom.point = initialStartPoint
                For legIndex As Integer = 0 To n - 1
                    trialPoint = CalculateNewPoint(trialPoint, Legs(legIndex).Direction, distances(legIndex))
                Next
                Dim closeEast As Double = initialStartPoint.X - trialPoint.X
                Dim closeNorth As Double = initialStartPoint.Y - trialPoint.Y
                Return Math.Pow(closeEast, 2) + Math.Pow(closeNorth, 2)
            End Function

        ' Create an instance of the NelderMead optimizer
        Dim optimizer As New Accord.Math.Optimization.NelderMead(n)

        ' Set the objective function for the optimizer
        optimizer.Function = errorFunction

        ' Set the initial guess
        optimizer.Solution = initialDistances ' Initial guess

        ' Minimize the objective function
        Dim success As Boolean = optimizer.Minimize()
        ' When Minimize reports failure, adjustedTraverse is never assigned and the function
        ' returns Nothing. Callers must check for that.
        If success Then
            Dim optimizedDistances As Double() = optimizer.Solution

            ' Create a new traverse adjustedTraverse object
            Dim calculatedAdjustedTraverse As New Traverse()

            ' Recreate the legs of adjustedTraverse adjustedTraverse with the optimized distances
            Dim currentPointRevised As ardLibraries.BELVETECGeom.point = Legs(0).StartPoint
            For i As Integer = 0 To n - 1
                ' Calculate the new point based on the optimized distance
                Dim newPoint As ardLibraries.BELVETECGeom.point = CalculateNewPoint(currentPointRevised, Legs(i).Direction, optimizedDistances(i))

                ' Add a new leg to adjustedTraverse adjustedTraverse
                calculatedAdjustedTraverse.AddLeg(New TraverseLeg(currentPointRevised, newPoint))
                currentPointRevised = newPoint
            Next

            ' The final calculated point should now match the initial start point

            ' Return the adjusted traverse adjustedTraverse
            adjustedTraverse = calculatedAdjustedTraverse
        End If
        Return adjustedTraverse
    End Function

    ''' <summary>
    ''' Normalize the direction to keep it within [-Math.PI, Math.PI]
    ''' </summary>
    ''' <param name="angle"></param>
    ''' <returns></returns>
    Private Function NormalizeDirection(ByVal angle As Double) As Double
        ' The range is [-π, π]. For example, 3π/2 becomes -π/2. Loops, so multiples of 2π are
        ' removed as well.
        While angle < -Math.PI
            angle += 2 * Math.PI
        End While
        While angle > Math.PI
            angle -= 2 * Math.PI
        End While
        Return angle
    End Function
    ''' <summary>
    ''' Loops, so any magnitude works. Exactly 2π returns 0; for example, -π/2 returns 3π/2.
    ''' </summary>
    Private Function NormalizeAngle(angle As Double) As Double
        ' Normalize angle to be within 0 to 2*PI radians
        While angle < 0
            angle += 2 * Math.PI
        End While
        While angle >= 2 * Math.PI
            angle -= 2 * Math.PI
        End While
        Return angle
    End Function

    Private Function CalculateAngularMisclosure() As Double
        ' Calculate the total angle at each point and sum them up
        Dim totalAngle As Double = 0
        For i As Integer = 0 To Legs.Count - 2
            totalAngle += NormalizeDirection(Legs(i + 1).Direction - Legs(i).Direction)
        Next

        ' The expected total angle for a closed traverse is (n-2) * PI
        Dim expectedTotalAngle As Double = (Legs.Count - 2) * Math.PI

        ' Misclosure is the difference between the expected angle and the actual angle
        Return totalAngle - expectedTotalAngle
    End Function

    Private Function ComputeTotalAngularError() As Double
        Dim expectedTotalAngle As Double = (Legs.Count - 2) * Math.PI
        ' This sums the stored leg directions themselves, not the turns between them.
        Dim totalAngle As Double = Legs.Sum(Function(leg) leg.Direction)
        Return totalAngle - expectedTotalAngle
    End Function

    Private Function ComputeTotalDistanceError() As Double
        ' Difference between the direct distance from the first to the last point and the total distance of the traverse
        Dim firstPoint As New ardLibraries.BELVETECGeom.point(Legs(0).StartPoint.X, Legs(0).StartPoint.Y)
        Dim lastPoint As New ardLibraries.BELVETECGeom.point(Legs(Legs.Count - 1).EndPoint.X, Legs(Legs.Count - 1).EndPoint.Y)

        Dim deltaX As Double = lastPoint.X - firstPoint.X
        Dim deltaY As Double = lastPoint.Y - firstPoint.Y

        ' Sum of all leg distances (actual distance)
        Dim actualDistance As Double = Legs.Sum(Function(leg) leg.Distance)

        ' Distance error, could be positive or negative
        Return Math.Sqrt(deltaX ^ 2 + deltaY ^ 2) - actualDistance
    End Function
    ''' <summary>
    ''' Direction is taken counterclockwise from the +X axis. From (5,5), direction 0 with distance
    ''' 10 gives (15,5), and direction π/2 gives (5,15). Z is never assigned here, so callers get
    ''' the point type's default Z.
    ''' </summary>
    Private Function CalculateNewPoint(ByVal startPoint As ardLibraries.BELVETECGeom.point, ByVal direction As Double, ByVal distance As Double) As ardLibraries.BELVETECGeom.point
        Dim newPoint As New ardLibraries.BELVETECGeom.point()
        ' Calculate the new coordinates based on the direction angle and distance
        newPoint.X = startPoint.X + distance * Math.Cos(direction)
        newPoint.Y = startPoint.Y + distance * Math.Sin(direction)
        Return newPoint
    End Function

    Private Function CalculateGeometricClosingDistance(ByVal initialStartPoint As ardLibraries.BELVETECGeom.point, ByVal finalEndPoint As ardLibraries.BELVETECGeom.point) As Double
        ' Calculate the distance between the initial starting point and the final end point.
        Return Math.Sqrt((finalEndPoint.X - initialStartPoint.X) ^ 2 + (finalEndPoint.Y - initialStartPoint.Y) ^ 2)
    End Function

    Private Function CalculateLinearError(ByVal totalMeasuredDistance As Double, ByVal geometricClosingDistance As Double) As Double
        ' Calculate the linear error as the difference between total measured distance and geometric closing distance.
        Return totalMeasuredDistance - geometricClosingDistance
    End Function


#End Region
#Region "ApplyNone"
    Public Function ApplyNone() As Traverse
        Dim noAdjustTraverse As New Traverse()
        ' The new traverse has its own list, so adding or removing legs in it leaves this
        ' traverse's list unchanged.
        noAdjustTraverse.Legs.AddRange(Legs)
        Return noAdjustTraverse
    End Function
#End Region
#Region "ApplyTransit"
    Public Function ApplyTransit() As Traverse
        ' Initialize a new traverse object for storing the adjusted traverse legs
        Dim transitTraverse As New Traverse()

        ' Define start and end points of the traverse
        Dim startPoint As ardLibraries.BELVETECGeom.point = Legs(0).StartPoint
        Dim endPoint As ardLibraries.BELVETECGeom.point = Legs.Last().EndPoint

        ' Calculate total Easting (E) and Northing (N) differences
        Dim totalEasting = endPoint.Y - startPoint.Y
        Dim totalNorthing = endPoint.X - startPoint.X

        ' Calculate the total horizontal (both Easting and Northing) and vertical (Northing only) distance weights
        Dim totalHorizontalDistance = Legs.Sum(Function(leg) Math.Abs(leg.EndPoint.Y - leg.StartPoint.Y))
        Dim totalVerticalDistance = Legs.Sum(Function(leg) Math.Abs(leg.EndPoint.X - leg.StartPoint.X))

        ' Initialize the adjusted starting point for the traverse
        Dim currentStartPoint As ardLibraries.BELVETECGeom.point = startPoint

        ' Initialize adjustment trackers for distances
        Dim totalEastingAdjustments As Double = 0
        Dim totalNorthingAdjustments As Double = 0

        ' Loop through each leg of the traverse
        For Each leg As TraverseLeg In Legs
            ' Calculate the change in Northing (dN) and Easting (dE) for the leg
            Dim deltaNorthing = leg.EndPoint.Y - leg.StartPoint.Y
            Dim deltaEasting = leg.EndPoint.X - leg.StartPoint.X

            ' Calculate the adjusted distance components based on their respective weights
            Dim adjustedNorthing = (Math.Abs(deltaNorthing) / totalHorizontalDistance) * totalEasting
            ' Each weight is the leg's absolute component over the sum of absolute components, so
            ' the weights add to 1. After the last leg the running total equals the whole
            ' difference and the last corrected end lands on the first start. For Y changes of 30,
            ' -10 and -15 (absolute sum 55) and a difference of 5, the first leg takes 30/55 × 5 ≈
            ' 2.727.
            Dim adjustedEasting = (Math.Abs(deltaEasting) / totalVerticalDistance) * totalNorthing

            ' Aggregate the adjustments
            totalEastingAdjustments += adjustedNorthing
            totalNorthingAdjustments += adjustedEasting

            ' Calculate the new adjusted endpoint for the traverse leg
            Dim correctedNorthing As Double = leg.EndPoint.Y - totalEastingAdjustments
            Dim correctedEasting As Double = leg.EndPoint.X - totalNorthingAdjustments
            Dim adjustedEndPoint As New ardLibraries.BELVETECGeom.point(correctedEasting, correctedNorthing, leg.EndPoint.Z)

            ' Add the adjusted leg to the transit traverse
            transitTraverse.AddLeg(New TraverseLeg(currentStartPoint, adjustedEndPoint))

            ' Update the start point for the next leg (which becomes the end point of the current adjusted leg)
            currentStartPoint = adjustedEndPoint
        Next

        ' Return the adjusted traverse
        Return transitTraverse
    End Function

#Region "Transit helpers"
    Private Function CalculateTotalErrorEasting(legs As List(Of TraverseLeg)) As Double
        ' Calculate the total error in Easting (E) as the Easting difference
        ' between the last end point and the first start point.
        Dim firstPoint As ardLibraries.BELVETECGeom.point = legs.First().StartPoint
        Dim lastPoint As ardLibraries.BELVETECGeom.point = legs.Last().EndPoint
        ' Linear Misclose
        Dim deltaX As Double = lastPoint.X - firstPoint.X
        Return deltaX
    End Function

    Private Function CalculateTotalErrorNorthing(legs As List(Of TraverseLeg)) As Double
        ' Calculate the total error in Northing (N) as the Northing difference
        ' between the last end point and the first start point.
        Dim firstPoint As ardLibraries.BELVETECGeom.point = legs.First().StartPoint
        Dim lastPoint As ardLibraries.BELVETECGeom.point = legs.Last().EndPoint
        ' Linear Misclose
        Dim deltaY As Double = lastPoint.Y - firstPoint.Y
        Return deltaY
    End Function

    Private Function CalculateEndPointFromEastingNorthing(ByVal correctedEasting As Double, ByVal correctedNorthing As Double, ByVal startPoint As ardLibraries.BELVETECGeom.point) As ardLibraries.BELVETECGeom.point
        ' Calculate the end point of a traverse leg based on the corrected Easting and Northing components and the start point.
        Dim newPoint As New ardLibraries.BELVETECGeom.point()
        ' Calculate the new coordinates based on the corrected Easting and Northing components and the start point
        newPoint.X = startPoint.X + correctedEasting
        newPoint.Y = startPoint.Y + correctedNorthing
        ' Z is taken from the start point, so the leg is flat.
        newPoint.Z = startPoint.Z
        Return newPoint
    End Function

    Private Function CalculateAdjustedDirection(ByVal previousPoint As ardLibraries.BELVETECGeom.point, ByVal currentPoint As ardLibraries.BELVETECGeom.point, ByVal distance As Double) As Double
        ' Calculate the adjusted direction for a traverse leg based on the previous and current points and the distance.
        Dim deltaX As Double = currentPoint.X - previousPoint.X
        Dim deltaY As Double = currentPoint.Y - previousPoint.Y

        ' Calculate the base angle in radians
        Dim baseAngle As Double = Math.Atan2(deltaY, deltaX)

        ' Adjust the angle based on the distance's sign (direction of travel)
        ' Since negative distance means moving backwards, we adjust the angle by 180 degrees (PI radians)
        If distance < 0 Then
            baseAngle += Math.PI
        End If

        Return baseAngle
    End Function

    Private Sub CopyTraverseResultsToClipboard(ByVal adjustedTraverse As Traverse)
    End Sub
#End Region
#End Region
#Region "GrandLine"
    Public Function ApplyGrantLine(ByVal targetEndPoint As ardLibraries.BELVETECGeom.point) As Traverse
        ' Adjust the traverse using the Grant Line method.
        Dim adjustedTraverse As New Traverse()

        ' Step 1: Calculate Initial Parameters
        Dim numLegs = Legs.Count

        ' Calculate the initial start and end points of the traverse
        Dim initialStartPoint As ardLibraries.BELVETECGeom.point = Legs(0).StartPoint
        Dim initialEndPoint As ardLibraries.BELVETECGeom.point = initialStartPoint ' Start with the initial start point
        For Each leg In Legs
            initialEndPoint = CalculateNewPoint(initialEndPoint, leg.Direction, leg.Distance)
        Next

        ' Step 2: Compute Initial Distance and Direction
        Dim initialDistance = CalculateDistance(initialStartPoint, initialEndPoint)
        ' targetEndPoint must be supplied. GetAdjustedTraverse passes its optional endPoint
        ' through unchanged, and it defaults to Nothing.
        Dim targetDistance = CalculateDistance(initialStartPoint, targetEndPoint)
        Dim initialDirection = CalculateDirection(initialStartPoint, initialEndPoint)
        Dim targetDirection = CalculateDirection(initialStartPoint, targetEndPoint)
        ' Distance Adjustment: Scale each leg to match the target distance
        Dim distanceAdjustmentFactor As Double = targetDistance / initialDistance
        ' Direction Adjustment: Calculate directional adjustment
        Dim directionAdjustment As Double = targetDirection - initialDirection

        ' Step 3: Apply Adjustments to Each Leg
        Dim currentPoint As ardLibraries.BELVETECGeom.point = initialStartPoint
        For Each leg In Legs
            ' Adjust direction and distance of each leg
            Dim adjustedDirection As Double = NormalizeAngle(leg.Direction + directionAdjustment)
            Dim adjustedDistance As Double = leg.Distance * distanceAdjustmentFactor

            ' Calculate new point based on the adjusted direction and distance
            Dim newPoint As ardLibraries.BELVETECGeom.point = CalculateNewPoint(currentPoint, adjustedDirection, adjustedDistance)

            ' Add the adjusted leg to adjuted traverse object
            Dim adjustedLeg As New TraverseLeg(currentPoint, adjustedDirection, adjustedDistance)
            ' Fixed-point flags are carried over because the leg is rebuilt from direction and
            ' distance.
            adjustedLeg.IsStartPointFixed = leg.IsStartPointFixed
            adjustedLeg.IsEndPointFixed = leg.IsEndPointFixed
            adjustedTraverse.AddLeg(adjustedLeg)

            ' Update current point to the end point of the new leg for the next iteration
            currentPoint = newPoint
        Next
        Return adjustedTraverse
    End Function
#End Region
#Region "Bowditch"
    Public Function ApplyBowditch() As Traverse
        ' Initialize a new traverse object for storing the adjusted legs
        Dim bowditchTraverse As New Traverse()

        ' Calculate the total distance of the traverse to use in the Bowditch adjustment
        Dim totalDistance As Double = Me.Legs.Sum(Function(leg) leg.Distance)

        ' Calculate the error in the Easting and Northing
        Dim errorEast As Double
        Dim errorNorth As Double
        Me.CalculateErrors(errorEast, errorNorth)

        ' Apply Bowditch adjustment to each leg
        For Each leg As TraverseLeg In Me.Legs
            ' Portion of the total distance for this leg
            Dim portion As Double = leg.Distance / totalDistance

            ' Adjust the Easting and Northing distances
            Dim adjustedDeltaX As Double = leg.Distance * Math.Cos(leg.Direction) + errorEast * portion
            Dim adjustedDeltaY As Double = leg.Distance * Math.Sin(leg.Direction) + errorNorth * portion

            ' Recalculate the adjusted direction and distance
            Dim adjustedDirection As Double = Math.Atan2(adjustedDeltaY, adjustedDeltaX)
            If adjustedDirection < 0 Then
                adjustedDirection += 2 * Math.PI ' Normalize to the range [0, 2π]
            End If
            Dim adjustedDistance As Double = Math.Sqrt(Math.Pow(adjustedDeltaX, 2) + Math.Pow(adjustedDeltaY, 2))

            ' Use the endpoint of the last leg as the start point of the new leg
            Dim newStartPoint As ardLibraries.BELVETECGeom.point = If(bowditchTraverse.Legs.Count > 0, bowditchTraverse.Legs.Last().EndPoint, leg.StartPoint)

            ' Add the adjusted leg to the Bowditch traverse
            bowditchTraverse.AddLeg(adjustedDirection, adjustedDistance, newStartPoint)
        Next

        ' Return the adjusted traverse
        Return bowditchTraverse
    End Function

#End Region
#Region "Generate Excel report"
    ''' <summary>
    ''' Generates an Excel report for the given adjusted traverse and saves it to the specified file path.
    ''' </summary>
    ''' <param name="adjustedTraverse">The adjusted traverse object.</param>
    ''' <param name="filePath">The file path to save the Excel report.</param>
    Public Sub GenerateExcelReport(ByVal adjustedTraverse As Traverse, ByVal filePath As String)
        Using package As New OfficeOpenXml.ExcelPackage()
            ' Add a new worksheet
            Dim worksheet = package.Workbook.Worksheets.Add("Traverse Report")

            ' Add headers
            Dim headers = {"Leg", "Start Point", "End Point", "Bearing (°)", "Distance", "Delta E", "Delta N", "Delta Bearing (°)", "Delta Distance"}
            worksheet.Cells("A1:I1").LoadFromArrays(New List(Of Object()) From {headers})

            ' Format column headers
            With worksheet.Cells("A1:I1").Style
                .Font.Bold = True
                .Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
                .Fill.BackgroundColor.SetColor(System.Drawing.Color.LightGray)
                .HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center
            End With

            ' Add original legs data
            Dim currentRow = 2
            worksheet.Cells(currentRow, 1).Value = "Original Traverse"
            worksheet.Cells(currentRow, 1, currentRow, 9).Merge = True
            worksheet.Cells(currentRow, 1).Style.Font.Bold = True
            currentRow += 1

            ' Populate original legs data
            For i As Integer = 0 To Me.Legs.Count - 1
                Dim originalLeg = Me.Legs(i)
                Dim adjustedLeg = adjustedTraverse.Legs(i)

                ' Legs are paired by index, so adjustedTraverse must be non-Nothing and hold at
                ' least as many legs as this traverse. The difference is converted from radians to
                ' degrees.
                Dim deltaDirection As Double = (adjustedLeg.Direction - originalLeg.Direction) * 180 / Math.PI
                Dim deltaDistance As Double = adjustedLeg.Distance - originalLeg.Distance

                ' Only the original rows carry deltas; the adjusted rows below get the default
                ' zeros.
                PopulateExcelRow(worksheet, originalLeg, currentRow, deltaDirection, deltaDistance)
                currentRow += 1
            Next

            ' Add adjusted legs data
            worksheet.Cells(currentRow, 1).Value = "Adjusted Traverse"
            worksheet.Cells(currentRow, 1, currentRow, 9).Merge = True
            worksheet.Cells(currentRow, 1).Style.Font.Bold = True
            currentRow += 1

            ' Populate adjusted legs data
            For Each leg In adjustedTraverse.Legs
                PopulateExcelRow(worksheet, leg, currentRow)
                currentRow += 1
            Next

            ' Add Summary Statistics
            worksheet.Cells(currentRow, 1).Value = "Summary Statistics"
            worksheet.Cells(currentRow, 1, currentRow, 9).Merge = True
            worksheet.Cells(currentRow, 1).Style.Font.Bold = True
            currentRow += 1

            worksheet.Cells(currentRow, 1).Value = "Original Perimeter:"
            worksheet.Cells(currentRow, 2).Value = Me.GetTotalDistance()
            currentRow += 1

            worksheet.Cells(currentRow, 1).Value = "Adjusted Perimeter:"
            worksheet.Cells(currentRow, 2).Value = adjustedTraverse.GetTotalDistance()
            currentRow += 1

            worksheet.Cells(currentRow, 1).Value = "Adjusted Area:"
            worksheet.Cells(currentRow, 2).Value = CalculateArea(adjustedTraverse.Legs)

            ' Save the report
            Dim fileInfo As New IO.FileInfo(filePath)
            package.SaveAs(fileInfo)
        End Using
    End Sub

    ''' <summary>
    ''' Populates an Excel row with the leg data.
    ''' </summary>
    ''' <param name="ws">The Excel worksheet.</param>
    ''' <param name="leg">The traverse leg.</param>
    ''' <param name="rowIndex">The row index to populate.</param>
    ''' <param name="deltaBearing">The change in bearing.</param>
    ''' <param name="deltaDistance">The change in distance.</param>
    Private Sub PopulateExcelRow(ByVal ws As OfficeOpenXml.ExcelWorksheet, ByVal leg As TraverseLeg, ByVal rowIndex As Integer, Optional ByVal deltaBearing As Double = 0, Optional ByVal deltaDistance As Double = 0)
        Dim bearingFormatted As String = GetFormattedBearing(leg)
        ws.Cells(rowIndex, 1).Value = leg.InputType.ToString()
        ws.Cells(rowIndex, 2).Value = $"({leg.StartPoint.X:N2}, {leg.StartPoint.Y:N2})"
        ws.Cells(rowIndex, 3).Value = $"({leg.EndPoint.X:N2}, {leg.EndPoint.Y:N2})"
        ws.Cells(rowIndex, 4).Value = bearingFormatted
        ' Values are stored as culture-formatted text with group separators, so the spreadsheet
        ' sees strings, not numbers.
        ws.Cells(rowIndex, 5).Value = leg.Distance.ToString("N2")
        ws.Cells(rowIndex, 6).Value = leg.DeltaE.ToString("N2")
        ws.Cells(rowIndex, 7).Value = leg.DeltaN.ToString("N2")
        ws.Cells(rowIndex, 8).Value = deltaBearing.ToString("N2")
        ws.Cells(rowIndex, 9).Value = deltaDistance.ToString("N2")

        ' Add borders to the row for better readability
        ws.Cells(rowIndex, 1, rowIndex, 9).Style.Border.BorderAround(OfficeOpenXml.Style.ExcelBorderStyle.Thin)
    End Sub

    ''' <summary>
    ''' Formats the bearing in radians as a quadrant bearing string.
    ''' </summary>
    ''' <param name="bearingRadians">The bearing in radians.</param>
    ''' <returns>The formatted bearing string.</returns>
    Private Function FormatBearingAsQuadrant(ByVal bearingRadians As Double) As String
        Dim bearingDegrees = bearingRadians * (180 / Math.PI)

        Return QuadrantBearingFromDegrees(bearingDegrees)
    End Function

    Private Function QuadrantBearingFromDegrees(ByVal bearingDegrees As Double) As String
        ' Normalize the bearing within 0 to 360 degrees
        bearingDegrees = (bearingDegrees + 360) Mod 360

        Dim verticalDirection As String, horizontalDirection As String, degrees As Double

        If bearingDegrees < 90 Then
            verticalDirection = "N"
            horizontalDirection = "E"
            degrees = bearingDegrees
        ElseIf bearingDegrees < 180 Then
            verticalDirection = "S"
            horizontalDirection = "E"
            degrees = 180 - bearingDegrees
        ElseIf bearingDegrees < 270 Then
            verticalDirection = "S"
            horizontalDirection = "W"
            degrees = bearingDegrees - 180
        Else
            verticalDirection = "N"
            horizontalDirection = "W"
            degrees = 360 - bearingDegrees
        End If

        Return $"{verticalDirection} {DegreesToDMS(degrees)} {horizontalDirection}"
    End Function

    ''' <summary>
    ''' Calculates the misclose of the traverse.
    ''' </summary>
    ''' <param name="legs">The traverse legs.</param>
    ''' <returns>The misclose distance.</returns>
    Private Function CalculateMisclose(ByVal legs As List(Of TraverseLeg)) As Double
        Dim firstPoint As ardLibraries.BELVETECGeom.point = legs(0).StartPoint
        Dim lastPoint As ardLibraries.BELVETECGeom.point = legs(legs.Count - 1).EndPoint

        Dim deltaX As Double = lastPoint.X - firstPoint.X
        Dim deltaY As Double = lastPoint.Y - firstPoint.Y

        Return Math.Sqrt(deltaX ^ 2 + deltaY ^ 2)
    End Function

    ''' <summary>
    ''' Calculates the area of the traverse using the shoelace formula.
    ''' </summary>
    ''' <param name="legs">The traverse legs.</param>
    ''' <returns>The area of the traverse.</returns>
    Private Function CalculateArea(ByVal legs As List(Of TraverseLeg)) As Double
        ' This is the shoelace sum over each leg's StartPoint, wrapping the last index back to 0.
        ' The last EndPoint is not used, so the polygon is closed implicitly. Square starts (0,0),
        ' (10,0), (10,10), (0,10) give 100. Abs makes the winding direction irrelevant, and an
        ' empty list gives 0.
        Dim area As Double = 0

        For i As Integer = 0 To legs.Count - 1
            Dim j = (i + 1) Mod legs.Count
            area += legs(i).StartPoint.X * legs(j).StartPoint.Y
            area -= legs(j).StartPoint.X * legs(i).StartPoint.Y
        Next

        ' The sum is halved because the shoelace sum equals twice the signed area.
        Return Math.Abs(area / 2)
    End Function
#End Region
#End Region
End Class
