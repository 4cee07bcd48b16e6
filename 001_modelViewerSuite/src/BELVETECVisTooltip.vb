' Builds the text and pixel height of a map tooltip for one X/Y point. The constructor runs a
' fixed sequence of lookups, each of which appends a line to displayText and grows height when it
' finds data. The order matters: both surface elevations must be computed before the difference,
' because the difference reads e1, e2 and the flags those steps clear when a surface is unset or
' has no data. The shared exaggeration setting is forced to 1 during the lookups and put back
' afterwards.
Imports ardLibraries

Public Class AJEBVisTooltip
    ''' <summary>
    ''' Built up one line at a time and starts as Nothing. The first elevation is appended without a
    ''' leading line break.
    ''' </summary>
    Public displayText As String
    ''' <summary>
    ''' Grows by heightincrement for each appended entry. For example, primary, base and difference
    ''' together give 21.
    ''' </summary>
    Public height As Integer

    Private heightincrement As Integer = 7

    ''' <summary>
    ''' Point being queried, passed to every elevation, alignment and crossfall lookup.
    ''' </summary>
    Private _X As Double
    Private _Y As Double

    ''' <summary>
    ''' These flags start as the caller's requests. The compute methods set them to False when the
    ''' surface is missing or has no data, which then stops computeDifference.
    ''' </summary>
    Private _primarySurfaceElevation As Boolean = False
    Private _baseSurfaceElevation As Boolean = False

    Private _additionalSurfaceElevation As Boolean
    Private _chainageandOffset As Boolean
    Private _designCrossfall As Boolean

    ''' <summary>
    ''' Rounded elevations of the primary and base surfaces, kept for computeDifference.
    ''' </summary>
    Private e1 As Double
    Private e2 As Double

    Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal primarySurfaceElevation As Boolean, ByVal baseSurfaceElevation As Boolean, ByVal additionalSurfaceElevation As Boolean, ByVal chainageandOffset As Boolean, ByVal designCrossfall As Boolean)
        _X = X
        _Y = Y
        _primarySurfaceElevation = primarySurfaceElevation
        _baseSurfaceElevation = baseSurfaceElevation
        _additionalSurfaceElevation = additionalSurfaceElevation
        _chainageandOffset = chainageandOffset
        _designCrossfall = designCrossfall

        ' Elevations are sampled at true scale rather than exaggerated. The caller's value is
        ' restored only if no lookup throws past its own handler.
        Dim oldExag As Integer = BELVETECVisLocalMVSettings.Exaggeration
        BELVETECVisLocalMVSettings.Exaggeration = 1

        If (_primarySurfaceElevation) Then computePrimarySurfaceElevation()
        If (_baseSurfaceElevation) Then computeBaseSurfaceElevation()
        ' Runs unconditionally, but only writes when both elevation flags are still True.
        computeDifference()

        If (_additionalSurfaceElevation) Then computeAdditionalSurfaceElevation()
        If (_chainageandOffset) Then computeChainageandOffset()
        If (_designCrossfall) Then computeDesignCrossfall()

        BELVETECVisLocalMVSettings.Exaggeration = oldExag

    End Sub
    Private Sub computePrimarySurfaceElevation()
        Try
            Dim surfaceName As String = BELVETECVisLocalMVSettings.primarySurface.SurfaceName
            If (surfaceName = "") Then
                _primarySurfaceElevation = False
                Exit Sub
            End If

            ' FormatNumber returns a string rounded to 2 decimals, which is converted back to
            ' Double. For example, 12.3456 becomes 12.35.
            Dim elevation As Double = FormatNumber(BELVETECUtilities.returnElevation(surfaceName, _X, _Y), 2)
            e1 = elevation
            ' Elevations below -1000 are treated as "no surface here", so nothing is displayed and
            ' the difference step is disabled.
            If (elevation < -1000) Then
                _primarySurfaceElevation = False
                Exit Sub
            End If

            displayText = displayText & surfaceName & ": " & elevation
            height += heightincrement

        Catch ex As Exception

        End Try
    End Sub

    Private Sub computeBaseSurfaceElevation()
        Try
            Dim surfaceName As String = BELVETECVisLocalMVSettings.baseSurface.SurfaceName
            If (surfaceName = "") Then
                _primarySurfaceElevation = False
                Exit Sub
            End If
            Dim elevation As Double = FormatNumber(BELVETECUtilities.returnElevation(surfaceName, _X, _Y), 2)
            e2 = elevation
            If (elevation < -1000) Then
                _baseSurfaceElevation = False
                Exit Sub
            End If
            displayText = displayText & vbCrLf & surfaceName & ": " & elevation
            height += heightincrement

        Catch ex As Exception

        End Try

    End Sub
    Private Sub computeDifference()
        Try

            ' Both surfaces must have given a valid elevation. For example, e1 = 12.35 and e2 =
            ' 11.80 gives "Difference: 0.55".
            If (_primarySurfaceElevation And _baseSurfaceElevation) Then
                displayText = displayText & vbCrLf & "Difference: " & FormatNumber(e1 - e2, 2)
                height += heightincrement
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub computeAdditionalSurfaceElevation()
        ' Only visible additional surfaces are listed. Each one has its own Try, so a failing
        ' surface is skipped without stopping the rest.
        For Each surface As VisSurface In BELVETECVisLocalMVSettings.additionalSurfaces
            Try
                Dim visible = surface.Visible
                If (Not visible) Then
                    Continue For
                End If
                Dim surfaceName As String = surface.SurfaceName
                Dim elevation As Double = FormatNumber(BELVETECUtilities.returnElevation(surfaceName, _X, _Y), 2)

                If (elevation < -1000) Then
                    Continue For
                End If

                displayText = displayText & vbCrLf & surfaceName & ": " & elevation
                height += heightincrement

            Catch ex As Exception

            End Try
        Next
    End Sub
    Private Sub computeChainageandOffset()

        Dim alName As String
        Dim offset As Double
        ' Returns the name of the nearest alignment and the point's distance from it through the
        ' ByRef arguments.
        BELVETECUtilities.returnClosestAlignment(_X, _Y, True, alName, offset)
        ' Chainage is only shown when the point is within 100 units of that alignment.
        If (offset < 100) Then
            Dim cH As Double = BELVETECUtilities.returnChainage(alName, _X, _Y)
            Dim o As Double = BELVETECUtilities.returnOffset(alName, _X, _Y)
            Dim displayname As String
            ' A chainage and offset of exactly zero together are taken as a failed lookup, so no
            ' text is added.
            If (cH = 0 And o = 0) Then
                Return
            End If

            displayname = alName
            ' Alignments stored under a GUID are given their grading name before display.
            If (isGUID(displayname)) Then
                displayname = roadBridge.nameForGradingGUID(displayname)
            End If

            ' Adds a blank line, the alignment label and a "CH/O" line, but height still grows
            ' only once.
            displayText = displayText & vbCrLf & vbCrLf & myalign.guidstuffCH(displayname, 3) & vbCrLf & "CH: " & FormatNumber(cH, 2) & " O: " & FormatNumber(o, 2)
            height += heightincrement
        End If
    End Sub
    Private Sub computeDesignCrossfall()
        Dim alName As String
        Dim userOffset As Double
        Try
            BELVETECUtilities.returnClosestAlignment(_X, _Y, True, alName, userOffset)

            If (alName = "") Then
                Return
            End If

            Dim targetCode As String
            targetCode = BELVETECUtilities.returnNearestCode(alName, _X, _Y)

            ' On the centreline there is no edge code, so the edge-of-bitumen code is read from
            ' StandardCodes.xml. It is prefixed "L" for a negative offset and "R" otherwise.
            If (targetCode = "C.L.") Then
                targetCode = ""
                Dim settingsPath As String = AJEBclsModelStyle.DefaultsPath & "StandardCodes.xml"
                BELVETECVisualisation.urbanEB = XMLHelper.Read_XML_Value(settingsPath, "/Urban", "Edgeofbitumen")

                If (userOffset < 0 And BELVETECVisualisation.urbanEB <> "") Then
                    targetCode = "L" & BELVETECVisualisation.urbanEB

                Else
                    targetCode = "R" & BELVETECVisualisation.urbanEB
                End If

            End If

            If (targetCode <> "") Then
                Dim crossfall As Double
                crossfall = BELVETECUtilities.returnCrossfall(alName, targetCode, _X, _Y)
                ' Crossfall is shown only within 30 units of the alignment, and a zero crossfall
                ' is suppressed.
                If (userOffset < 30 And crossfall <> 0) Then
                    ' Steep values beyond ±10 are shown as a ratio. For example, 25 gives 100/25 =
                    ' 4, shown as "1:4", and -50 gives "-1:2". Values from -10 to 10 are shown as
                    ' a percentage, such as "3%".
                    If (crossfall > 10 Or crossfall < -10) Then
                        crossfall = FormatNumber(100 / crossfall, 2)
                        If (crossfall < 0) Then
                            displayText = displayText & vbCrLf & targetCode & " -1:" & Math.Abs(crossfall)

                        Else
                            displayText = displayText & vbCrLf & targetCode & " 1:" & crossfall
                        End If

                        height += heightincrement
                    Else
                        displayText = displayText & vbCrLf & targetCode & " " & crossfall & "%"
                        height += heightincrement
                    End If
                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

End Class
