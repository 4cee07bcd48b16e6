' Holds the viewer's display settings as shared state, saves and loads them as a plain text file
' with one value per line, and copies them onto the ribbon controls of the string form. It also
' provides helpers that classify Eyeshot entities, find the nearest labelled cogo point within a
' tolerance, centre the camera on a point and report the current selection. It declares the enums
' the viewer uses. `read` and `write` must keep the same line order, because each line is matched
' to a field only by its position. `read` ends by calling `setToForm`, which also resets the text
' sizing values from `TextHeightString`. Failures in `read` and `write` are swallowed, so the
' fields keep whatever values they held before the failure.
Imports ardLibraries
Imports System.IO
Imports ardLibraries.BELVETECGeom
Imports devDept.Eyeshot
Imports devDept.Geometry

Public Class viewerSettings
    ''' <summary>
    ''' Built once, when the class is first used, by appending the file name to the common folder
    ''' path.
    ''' </summary>
    Private Shared FilePath As String = modPublics.zdat.filePaths.commonFolder & "slManagerViewerSettings.dat"
    ''' <summary>
    ''' Neither transform value is saved or loaded by `read` or `write`, so each starts every
    ''' session at -9999.
    ''' </summary>
    Public Shared xTransform As Double = -9999
    Public Shared yTransform As Double = -9999
    Public Shared textHeightScale As Double = 20
    Public Shared symbolSizeScale As Double = 25
    Public Shared autoSize As Boolean = True
    Public Shared textHeight As Double = 0.5
    Public Shared symbolSize As Double = 0.1

    Public Shared textXOffset As Double = 0.3
    Public Shared textYOffset As Double = 0.5
    Public Shared textSpacing As Double = -0.55
    Public Shared TextHeightString As String = "Large"

    Public Shared showPointNumber As Boolean = True
    Public Shared showElevation As Boolean = True
    Public Shared showCode As Boolean = True
    Public Shared showStrings As Boolean = True
    Public Shared stringThickness As Enums.stringThickness = Enums.stringThickness.standard
    Public Shared liveCAD As Boolean = True
    Public Shared showTriangles As Boolean = False
    Public Shared showContours As Boolean = False

    ''' <summary>
    ''' Each line is converted by position into its field. Numeric lines rely on Visual Basic's
    ''' implicit string-to-Double conversion. If a line cannot be converted, the exception is caught
    ''' at that point: fields already read keep their new values, later fields keep their old ones,
    ''' and `setToForm` is not reached.
    ''' </summary>
    Public Shared Sub read()
        Try
            If File.Exists(FilePath) Then
                Dim sr As New StreamReader(FilePath)
                textHeightScale = sr.ReadLine()
                symbolSizeScale = sr.ReadLine()
                autoSize = Convert.ToBoolean(sr.ReadLine())
                textHeight = sr.ReadLine()
                symbolSize = sr.ReadLine()
                textXOffset = sr.ReadLine()
                textYOffset = sr.ReadLine()
                textSpacing = sr.ReadLine()
                showPointNumber = Convert.ToBoolean(sr.ReadLine())
                showElevation = Convert.ToBoolean(sr.ReadLine())
                showCode = Convert.ToBoolean(sr.ReadLine())
                showStrings = Convert.ToBoolean(sr.ReadLine())
                ' The enum is stored as its integer value, so `standard`=0, `thin`=1 and `thick`=2
                ' must stay in that order for saved files to load correctly.
                stringThickness = CInt(sr.ReadLine())
                liveCAD = Convert.ToBoolean(sr.ReadLine())
                showTriangles = Convert.ToBoolean(sr.ReadLine())
                showContours = Convert.ToBoolean(sr.ReadLine())
                ' This is the last line of the file. `setToForm` then overwrites `textHeight`,
                ' both offsets and `textSpacing` from this preset, so the saved values of those
                ' four fields only matter when the preset name matches none of the three presets.
                TextHeightString = sr.ReadLine()
                sr.Close()
                setToForm()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes the values in exactly the order `read` expects. Booleans are written as "True" or
    ''' "False", which `Convert.ToBoolean` parses back.
    ''' </summary>
    Public Shared Sub write()

        Try
            Dim sw As New StreamWriter(FilePath)
            sw.WriteLine(textHeightScale)
            sw.WriteLine(symbolSizeScale)
            sw.WriteLine(autoSize)
            sw.WriteLine(textHeight)
            sw.WriteLine(symbolSize)
            sw.WriteLine(textXOffset)
            sw.WriteLine(textYOffset)
            sw.WriteLine(textSpacing)
            sw.WriteLine(showPointNumber)
            sw.WriteLine(showElevation)
            sw.WriteLine(showCode)
            sw.WriteLine(showStrings)
            ' The enum is written as an integer to match the `CInt` conversion in `read`.
            sw.WriteLine(CInt(stringThickness))
            sw.WriteLine(liveCAD)
            sw.WriteLine(showTriangles)
            sw.WriteLine(showContours)
            sw.WriteLine(TextHeightString)
            sw.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Copies the flags onto the ribbon checkboxes of `frmStringTheory` and shows the thickness as
    ''' text in the combo. It then applies the text preset: for example, "Medium" gives `textHeight`
    ''' 0.45, offsets 0.3 and 0.4, and spacing -0.5. Any other string leaves those four values
    ''' unchanged.
    ''' </summary>
    Public Shared Sub setToForm()
        formManager.frmStringTheory.ribChkLiveOutput.Checked = liveCAD
        formManager.frmStringTheory.ribChkShowPointNumber.Checked = showPointNumber
        formManager.frmStringTheory.ribChkShowElevation.Checked = showElevation
        formManager.frmStringTheory.ribChkShowCode.Checked = showCode
        formManager.frmStringTheory.ribChkShowStrings.Checked = showStrings
        If stringThickness = Enums.stringThickness.thin Then formManager.frmStringTheory.ribCboStringThickness.TextBoxText = "Thin"
        If stringThickness = Enums.stringThickness.standard Then formManager.frmStringTheory.ribCboStringThickness.TextBoxText = "Standard"
        If stringThickness = Enums.stringThickness.thick Then formManager.frmStringTheory.ribCboStringThickness.TextBoxText = "Thick"
        formManager.frmStringTheory.ribChkShowContours.Checked = showContours
        formManager.frmStringTheory.ribChkShowTriangles.Checked = showTriangles
        If TextHeightString = "Large" Then
            textHeight = 0.5
            textXOffset = 0.3
            textYOffset = 0.5
            textSpacing = -0.55
        End If
        If TextHeightString = "Medium" Then
            textHeight = 0.45
            textXOffset = 0.3
            textYOffset = 0.4
            textSpacing = -0.5
        End If
        If TextHeightString = "Small" Then
            textHeight = 0.35
            textXOffset = 0.3
            textYOffset = 0.4
            textSpacing = -0.5
        End If
    End Sub

End Class
Public Class viewerUtils
    Public Shared Sub selectPoint()

    End Sub
    ''' <summary>
    ''' Compares the full runtime type name. A LinearPath counts as a string, and
    ''' `cogoPointDrawItem` counts as a point. Anything else, or a Nothing entity (whose exception
    ''' is caught), returns 9999 converted to the enum, which matches no named member.
    ''' </summary>
    Public Shared Function returnEntityType(ByVal curEntity As Entities.Entity, ByVal myVP As devDept.Eyeshot.Control.Design) As modelViewerSuite.Enums.entityType
        Try
            If curEntity.GetType.ToString = "devDept.Eyeshot.Entities.LinearPath" Then
                Return Enums.entityType.StringObject
            End If
            If curEntity.GetType.ToString = "stringTheory.cogoPointDrawItem" Then
                Return Enums.entityType.pointObject
            End If
        Catch ex As Exception

        End Try
        Return 9999
    End Function

    ''' <summary>
    ''' Scans every label in the active viewport and resolves each label's data to a cogo point.
    ''' Labels with no matching point are skipped. The routine keeps the label whose distance is
    ''' below both the best distance so far and the tolerance. For example, with tolerance 10 and
    ''' distances 12, 4 and 7, the label at 4 is returned. On a tie the first label found wins. It
    ''' returns Nothing if no label lies within tolerance.
    ''' </summary>
    Public Shared Function returnNearestLabel(ByVal refPoint As BELVETECGeom.point, ByVal myVP As devDept.Eyeshot.Control.Design,
                                               Optional ByVal tolerance As Double = 10) As devDept.Eyeshot.Control.Labels.Label
        Dim shortestLength As Double = 100000
        Dim selectedPoint As devDept.Eyeshot.Control.Labels.Label = Nothing
        Try
            For Each curLabel As devDept.Eyeshot.Control.Labels.Label In myVP.ActiveViewport.Labels
                Dim curPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curLabel.LabelData)
                If curPoint Is Nothing Then Continue For
                Dim tempSegment As New segment(refPoint, curPoint.pointDetails)
                If tempSegment.getLength < shortestLength And tempSegment.getLength < tolerance Then
                    shortestLength = tempSegment.getLength
                    selectedPoint = curLabel
                End If
            Next
        Catch ex As Exception

        End Try
        Return selectedPoint
    End Function

    ''' <summary>
    ''' Uses the same search as `returnNearestLabel` but returns the cogo point instead of its
    ''' label.
    ''' </summary>
    Public Shared Function returnNearestPoint(ByVal refPoint As BELVETECGeom.point, ByVal myVP As devDept.Eyeshot.Control.Design,
                                               Optional ByVal tolerance As Double = 10) As BELVETECCogoPoint
        Dim shortestLength As Double = 100000
        Dim selectedPoint As BELVETECCogoPoint = Nothing
        Try
            For Each curLabel As devDept.Eyeshot.Control.Labels.Label In myVP.ActiveViewport.Labels
                Dim curPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curLabel.LabelData)
                If curPoint Is Nothing Then Continue For
                Dim tempSegment As New segment(refPoint, curPoint.pointDetails)
                If tempSegment.getLength < shortestLength And tempSegment.getLength < tolerance Then
                    shortestLength = tempSegment.getLength
                    selectedPoint = curPoint
                End If
            Next
        Catch ex As Exception

        End Try
        Return selectedPoint
    End Function
    ''' <summary>
    ''' Moves the camera to the point's X and Y at zero elevation. It then refreshes the camera,
    ''' recomputes the clipping planes and sets a fixed zoom factor of 1000 before redrawing.
    ''' </summary>
    Public Shared Sub zoomToPoint(ByVal curPoint As BELVETECGeom.point, ByVal myVP As devDept.Eyeshot.Control.Design)
        Dim screenPoint As Point3D = myVP.WorldToScreen(New Point3D(curPoint.X, curPoint.Y, 0))
        Dim screencenter As Point3D = myVP.WorldToScreen(New Point3D(myVP.ActiveViewport.Camera.Location.X, myVP.ActiveViewport.Camera.Location.Y, 0))
        myVP.ActiveViewport.Camera.Location = New Point3D(curPoint.X, curPoint.Y, 0)
        myVP.ActiveViewport.Camera.UpdateLocation()
        myVP.AdjustNearAndFarPlanes()
        myVP.ActiveViewport.Camera.ZoomFactor = 1000
        myVP.Invalidate()
    End Sub

    ''' <summary>
    ''' Stops at the first selected entity, so its cost depends on where that entity sits in the
    ''' list.
    ''' </summary>
    Public Shared Function isSelectedObjects(ByVal myVP As devDept.Eyeshot.Control.Design)
        For Each curEntity As Entities.Entity In myVP.Entities
            If curEntity.Selected = True Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The loop does not exit early, so when several labels are selected the last one wins. If none
    ''' is selected, `SelLabel` keeps the value the caller passed in.
    ''' </summary>
    Public Shared Sub returnSelectedLabel(ByRef SelLabel As devDept.Eyeshot.Control.Labels.Label, ByVal myVP As devDept.Eyeshot.Control.Design)
        Try
            For Each curLabel As devDept.Eyeshot.Control.Labels.Label In myVP.ActiveViewport.Labels
                If curLabel.Selected Then
                    SelLabel = curLabel
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Only selected LinearPath entities are reported, and the first one found is returned. If
    ''' there is none, or an exception is caught, `SelEntity` becomes Nothing and `type` becomes
    ''' 9999.
    ''' </summary>
    Public Shared Sub returnSelectedEntity(ByRef SelEntity As Entities.Entity, ByRef type As Enums.entityType, ByVal myVP As devDept.Eyeshot.Control.Design)
        Try
            For Each curEntity As Entities.Entity In myVP.Entities
                If curEntity.Selected = True Then
                    If curEntity.GetType.ToString = "devDept.Eyeshot.Entities.LinearPath" Then
                        SelEntity = curEntity
                        type = Enums.entityType.StringObject
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

        SelEntity = Nothing
        type = 9999

    End Sub

End Class
Public Class Enums
    Public Enum childGeneType
        useParent1
        useParent2
        useRandom
    End Enum

    Public Enum AISolveType
        startPoint
        byXYLocation
    End Enum

    Public Enum stringCommand
        none
        orderByPointNumber
        orderByDistanceToNext
        orderByManualSelect
        aiSolver
        deleteSegment
        splitBySegmentDistance
        splitByIntersections
        aiSolverMany

        ''' <summary>
        ''' The explicit values restart the numbering. `joinStrings` is 0, the same as `none`, so
        ''' the two compare equal. `joinStringsCreate` is 10, and the members after it continue from
        ''' 11 through 15. The members above run from 0 to 8.
        ''' </summary>
        joinStrings = 0
        joinStringsCreate = 10
        matchCode
        swapPointNumbers
        splitString
        embedNewCode
        appendCode
    End Enum
    ''' <summary>
    ''' `notComputed` is the default value of 0, so a newly created status field starts as not
    ''' computed.
    ''' </summary>
    Public Enum stringStatus

        notComputed
        success
        issueOccurred

    End Enum
    Public Enum entityType
        pointObject
        StringObject
    End Enum
    Public Enum viewStatus

        normal
        awaitingPointSelect
        awaitingStringSelect
        awaitingXYSelect

    End Enum
    Public Enum codeReturnType

        leftOnly
        rightOnly
        all

    End Enum

    Public Enum warningSymbolStyle
        singleStringCross
        AllStringCross
    End Enum

    Public Enum outputType
        CAD
        eyeshot
    End Enum

    ''' <summary>
    ''' These integer values are what the settings file stores, so adding members in the middle or
    ''' reordering them changes the meaning of files already saved.
    ''' </summary>
    Public Enum stringThickness
        standard
        thin
        thick
    End Enum

    Public Enum stringDisplayStatus
        allOn
        stringOnly
    End Enum
End Class
