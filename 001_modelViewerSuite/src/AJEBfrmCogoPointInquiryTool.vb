' Shows geometric results between two points in a text box. The points are either COGO points,
' chosen by selection or by typing point numbers, or raw 2D screen picks, and the rdoCogoPoint
' radio button decides which pair is used. Each pick, number edit and mode change ends in
' UpdateResults, which rebuilds the whole results text from the current pair. The loading flag
' mutes the point-number TextChanged handlers while a pick handler writes those boxes, so a picked
' point is not looked up again. Bearings are shown as degrees-minutes-seconds by DegreesToDMS,
' which ConvertToQuadrantalBearing also uses.
Imports System.Text
Imports LANTERIXApi
Imports ardLibraries
Public Class AJEBfrmCogoPointInquiryTool
    ''' <summary>
    ''' Starts True so TextChanged events raised while the form is built do no lookup; the Load
    ''' handler clears it.
    ''' </summary>
    Private loading As Boolean = True
    ''' <summary>
    ''' COGO-mode points; the CAD pair below is kept apart, so switching mode keeps the earlier
    ''' picks of the other mode.
    ''' </summary>
    Private point1 As BELVETECCogoPoint
    Private point2 As BELVETECCogoPoint


    Private cadPoint1 As BELVETECGeom.point
    Private cadPoint2 As BELVETECGeom.point

    Private Sub btnPickPoint1_Click(sender As Object, e As EventArgs) Handles btnPickPoint1.Click
        ' The form is hidden during the pick, and loading is set before txtPointNumber1.Text is
        ' written so its TextChanged handler skips a lookup of a point already held.
        Hide()
        loading = True
        If rdoCogoPoint.Checked = True Then
            Dim cogoPoint = BELVETECCogoPointUtilities.selectCOGOPoint("Select Cogo Point: ")
            ' A Nothing selection leaves point1 and its text box as they were.
            If cogoPoint IsNot Nothing Then
                point1 = cogoPoint
                txtPointNumber1.Text = CStr(point1.pointNumber)
            End If
        Else
            ' Whatever pick2dPoint returns replaces cadPoint1; if it is Nothing, UpdateResults
            ' shows the select-both prompt.
            cadPoint1 = onScreenPick.pick2dPoint("Select Point 1: ")
        End If

        loading = False
        Show()
        UpdateResults()

    End Sub


    ''' <summary>
    ''' Same sequence as btnPickPoint1_Click, filling the second point of the active mode.
    ''' </summary>
    Private Sub btnPickPoint2_Click(sender As Object, e As EventArgs) Handles btnPickPoint2.Click
        Hide()
        loading = True
        If rdoCogoPoint.Checked = True Then
            Dim cogoPoint = BELVETECCogoPointUtilities.selectCOGOPoint("Select Cogo Point: ")
            If cogoPoint IsNot Nothing Then
                point2 = cogoPoint
                txtPointNumber2.Text = CStr(point2.pointNumber)
            End If
        Else
            cadPoint2 = onScreenPick.pick2dPoint("Select Point 2: ")
        End If
        loading = False
        Show()
        UpdateResults()

    End Sub

    ''' <summary>
    ''' Builds the text from the pair that matches the radio button; if either point of that pair is
    ''' Nothing only the prompt line is written.
    ''' </summary>
    Private Sub UpdateResults()
        ' Initialize the string builder for results
        Dim sb = New StringBuilder()
        If rdoCogoPoint.Checked = True Then


            ' Check if both points are selected
            If point1 IsNot Nothing AndAlso point2 IsNot Nothing Then
                ' Start building results
                sb.AppendLine("Results for Point " & CStr(point1.pointNumber) & " and Point " & CStr(point2.pointNumber) & ":" & vbCrLf)

                ' Calculate various inquiries using PointDetails from BELVETECGeom
                Dim horizontalDistance = BELVETECGeom.PointHelper.Distance2D(point1.pointDetails, point2.pointDetails)
                Dim spatialDistance = BELVETECGeom.PointHelper.Distance3D(point1.pointDetails, point2.pointDetails)
                Dim angle = BELVETECGeom.PointHelper.Angle(point1.pointDetails, point2.pointDetails)
                Dim heightDifference = BELVETECGeom.PointHelper.HeightDifference(point1.pointDetails, point2.pointDetails)
                Dim slope = BELVETECGeom.PointHelper.Slope(point1.pointDetails, point2.pointDetails)
                Dim bearing = BELVETECGeom.PointHelper.Bearing(point1.pointDetails, point2.pointDetails)
                ' In COGO mode the quadrant bearing below is built from this azimuth, while CAD
                ' mode builds it from the bearing.
                Dim azimuth = BELVETECGeom.PointHelper.Azimuth(point1.pointDetails, point2.pointDetails)
                Dim midpoint = BELVETECGeom.PointHelper.Midpoint(point1.pointDetails, point2.pointDetails)
                Dim projectedDifference = BELVETECGeom.PointHelper.ProjectedDifference(point1.pointDetails, point2.pointDetails)

                ' Append the calculated values to the string builder
                sb.AppendLine("2D Distance: " & horizontalDistance.ToString("N2"))
                sb.AppendLine("3D Distance: " & spatialDistance.ToString("N2"))
                sb.AppendLine("Angle: " & angle.ToString("N2") & " degrees")
                sb.AppendLine("Height Difference: " & heightDifference.ToString("N2"))
                sb.AppendLine("Slope: " & slope.ToString("N2"))
                sb.AppendLine("Bearing: " & bearing.ToString("N2") & " degrees")
                sb.AppendLine("Bearing (DMS): " & DegreesToDMS(bearing))
                sb.AppendLine("Quadrant Bearing: " & ConvertToQuadrantalBearing(azimuth))
                sb.AppendLine("Midpoint: (X: " & midpoint.X.ToString("N2") & ", Y: " & midpoint.Y.ToString("N2") & ", Z: " & midpoint.Z.ToString("N2") & ")")
                sb.AppendLine("Azimuth: " & azimuth.ToString("N2") & " degrees")
                sb.AppendLine("Projected Difference: ΔX = " & projectedDifference.X.ToString("N2") & ", ΔY = " & projectedDifference.Y.ToString("N2") & ", ΔZ = " & projectedDifference.Z.ToString("N2"))
            Else
                sb.AppendLine("Please select both points to calculate results.")
            End If
        Else
            ' CAD mode reports planar values only: no 3D distance, height difference or slope, and
            ' the midpoint and difference lines leave out Z.
            If cadPoint1 IsNot Nothing AndAlso cadPoint2 IsNot Nothing Then
                ' Start building results
                sb.AppendLine("Results for 2D CAD Points:")

                ' Calculate various inquiries using the picked CAD points
                Dim horizontalDistance = BELVETECGeom.PointHelper.Distance2D(cadPoint1, cadPoint2)

                Dim angle = BELVETECGeom.PointHelper.Angle(cadPoint1, cadPoint2)
                Dim bearing = BELVETECGeom.PointHelper.Bearing(cadPoint1, cadPoint2)
                Dim midpoint = BELVETECGeom.PointHelper.Midpoint(cadPoint1, cadPoint2)
                Dim projectedDifference = BELVETECGeom.PointHelper.ProjectedDifference(cadPoint1, cadPoint2)

                ' Append the calculated values to the string builder
                sb.AppendLine("2D Distance: " & horizontalDistance.ToString("N2"))

                sb.AppendLine("Angle: " & angle.ToString("N2") & " degrees")

                sb.AppendLine("Bearing: " & bearing.ToString("N2") & " degrees")
                sb.AppendLine("Bearing (DMS): " & DegreesToDMS(bearing))
                ' Uses bearing here, unlike the COGO branch, which passes azimuth.
                sb.AppendLine("Quadrant Bearing: " & ConvertToQuadrantalBearing(bearing))

                sb.AppendLine("Midpoint: (X: " & midpoint.X.ToString("N2") & ", Y: " & midpoint.Y.ToString("N2") & ")")

                sb.AppendLine("Projected Difference: ΔX = " & projectedDifference.X.ToString("N2") & ", ΔY = " & projectedDifference.Y.ToString("N2"))
            Else
                sb.AppendLine("Please select both points to calculate results.")
            End If
        End If

        ' Set the text of the results textbox
        txtResults.Text = sb.ToString()
    End Sub

    Private Sub AJEBfrmCogoPointInquiryTool_Load(sender As Object, e As EventArgs) Handles Me.Load
        loading = False
    End Sub

    ''' <summary>
    ''' CLng throws on empty or non-numeric text and the empty Catch ignores it, so partial typing
    ''' or an unknown number leaves point1 unchanged and the results are not refreshed.
    ''' </summary>
    Private Sub txtPointNumber1_TextChanged(sender As Object, e As EventArgs) Handles txtPointNumber1.TextChanged
        If loading = False Then
            Try
                Dim thePoint = BELVETECCogoPointManager.returnPoint(CLng(txtPointNumber1.Text))
                If thePoint IsNot Nothing Then
                    point1 = thePoint
                    UpdateResults()
                End If

            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same lookup as for the first box, filling point2.
    ''' </summary>
    Private Sub txtPointNumber2_TextChanged(sender As Object, e As EventArgs) Handles txtPointNumber2.TextChanged
        If loading = False Then
            Try
                Dim thePoint = BELVETECCogoPointManager.returnPoint(CLng(txtPointNumber2.Text))
                If thePoint IsNot Nothing Then
                    point2 = thePoint
                    UpdateResults()
                End If

            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' In pick mode the number boxes are disabled; UpdateResults then switches the shown results to
    ''' the other pair at once.
    ''' </summary>
    Private Sub rdoCogoPoint_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCogoPoint.CheckedChanged
        If rdoCogoPoint.Checked = True Then
            lblPointNumber1.Enabled = True
            lblPointNumber2.Enabled = True
            txtPointNumber1.Enabled = True
            txtPointNumber2.Enabled = True
        Else
            lblPointNumber1.Enabled = False
            lblPointNumber2.Enabled = False
            txtPointNumber1.Enabled = False
            txtPointNumber2.Enabled = False

        End If

        UpdateResults()

    End Sub

    ' Helper function to convert degrees to Degrees, Minutes, Seconds (DMS) format
    Private Function DegreesToDMS(degrees As Double) As String
        ' Floor splits off whole degrees and minutes; for 12.5, d = 12, minResult = 30, sec = 0,
        ' giving 12°30'00.000". For negative input Floor rounds down, so -12.5 gives d = -13 with
        ' 30 minutes.
        Dim d As Integer = CInt(Math.Floor(degrees))
        Dim minResult As Integer = CInt(Math.Floor((degrees - d) * 60))
        ' The / operator divides as Double here, so minutes are not truncated before being
        ' removed.
        Dim sec = (degrees - d - minResult / 60) * 3600
        sec = Math.Round(sec, 3)
        Dim secFormat As String
        Dim dString As String
        ' Builds "000", making the seconds format "00.000", three decimals to match the rounding
        ' above.
        dString = New String("0"c, 3)
        secFormat = "00." + dString
        Dim output As String
        ' The doubled quote inside the literal writes one " as the seconds mark.
        output = String.Format("{0:00}°{1:00}'{2:" + secFormat + "}""", d, minResult, sec)
        Return output

    End Function

    ''' <summary>
    ''' Returns quadrant, DMS angle, then east or west, e.g. 135 gives S 45°00'00.000" E.
    ''' </summary>
    Private Function ConvertToQuadrantalBearing(bearingDegrees As Double) As String
        ' Normalize the bearing to be within the range 0 to 360 degrees
        bearingDegrees = (bearingDegrees + 360) Mod 360

        Dim orientation As String
        Dim cardinal As String
        Dim angle As Double

        ' Determine the orientation and cardinal direction
        If bearingDegrees < 90 Then
            orientation = "N"
            cardinal = "E"
            angle = bearingDegrees
        ElseIf bearingDegrees < 180 Then
            orientation = "S"
            cardinal = "E"
            ' The angle is measured from south toward east, so 135 degrees gives 45.
            angle = 180 - bearingDegrees
        ElseIf bearingDegrees < 270 Then
            orientation = "S"
            cardinal = "W"
            angle = bearingDegrees - 180
        Else
            orientation = "N"
            cardinal = "W"
            ' Measured from north toward west, so 300 gives 60.
            angle = 360 - bearingDegrees
        End If

        ' Format the output string
        Return String.Format("{0} {1} {2}", orientation, DegreesToDMS(angle), cardinal)
    End Function
End Class
