' Holds a group of COGO points together with its filters, its survey strings and its surface
' settings, and moves that data between the shared point list, Civil 3D and several outputs.
' update drives the normal flow: it removes this group's GUID from every point, adds it back
' through the include filters, strips it again through the exclude filters, and then rebuilds
' pointList and surfacePointList before any surface is built. When isCivil3D is set, the points
' are read back from Civil 3D instead, through the group handle held in GUID, and each point's
' Civil 3D code carries "code|GUID" so it can be matched to an existing BELVETECCogoPoint. Survey
' strings are regrouped by code in auditSurveyStrings and computeSurveyStrings. Their DrawPoints
' then feed the breakline builders, the FLT writer and the shapefile export, all of which rely on
' the surfaceIndex values that updatePointLists sets just before them.
Imports ardLibraries
Imports ardLibraries.AJEBC3DCogoPointUtils
Imports ardLibraries.AJEBC3DSurfaceUtils
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.modPublics
Imports NetTopologySuite.Features
Imports NetTopologySuite.IO

Public Class BELVETECCogoPointGroup

    ''' <summary>
    ''' Shown in the group form and appended to the code-set dialog title in
    ''' updatePointsFromCivil3D.
    ''' </summary>
    Public name As String
    ''' <summary>
    ''' Set to a fresh value by both constructors. It is the tag added to and removed from each
    ''' point's pointGroupGUIDS, and it is also the handle passed to the Civil 3D point group calls.
    ''' </summary>
    Public GUID As String
    ''' <summary>
    ''' When True, checkIncludePoint tags every non-Civil 3D point and skips the include filters,
    ''' but the exclude pass in update still runs afterwards.
    ''' </summary>
    Public includeAllPoints As Boolean = False
    ''' <summary>
    ''' Gates surface creation for non-Civil 3D groups; buildSurface(forceRebuild:=True) bypasses
    ''' it, while update always respects it.
    ''' </summary>
    Public createSurface As Boolean = False
    Public surfaceName As String = "Unnamed Surface"
    ''' <summary>
    ''' Rebuilt by updatePointLists (or by the Civil 3D readers) each time it is used, so holding on
    ''' to it across an update gives stale membership.
    ''' </summary>
    Public pointList As New List(Of BELVETECCogoPoint)
    ''' <summary>
    ''' Holds clones of the members' pointDetails at the start, in surfaceIndex order. The breakline
    ''' builders then append extra vertices after them, so the list grows with every breakline call
    ''' until updatePointLists clears it again.
    ''' </summary>
    Public surfacePointList As New List(Of point)
    ''' <summary>
    ''' Supplies the grid columns when usePropertyList is set, and always supplies the extra
    ''' attribute columns in exportSHPFile.
    ''' </summary>
    Public propertyList As New List(Of BELVETECCogoPointTypes.pointProperty)
    Public usePropertyList As Boolean = False
    ''' <summary>
    ''' Any matching entry adds the group GUID to a point; entries are ORed together.
    ''' </summary>
    Public includeFilters As New BELVETECPointFilter
    ''' <summary>
    ''' Any matching entry removes the group GUID; both constructors set isInclude False on this
    ''' set.
    ''' </summary>
    Public excludeFilters As New BELVETECPointFilter
    Public surveyStringsList As New List(Of BELVETECSurveyString)
    ''' <summary>
    ''' Overwritten by reloadSurveyLineStyles with the set table of the last survey string it
    ''' processes, and then passed to auditSurveyStrings.
    ''' </summary>
    Public stringSurveyTable As BELVETECSurveyStringSetTable
    Public showPoints As Boolean = True
    Public symbolOnly As Boolean = False
    ''' <summary>
    ''' Raised at the start of update and never lowered in this class.
    ''' </summary>
    Public updateHasBeenRun As Boolean = False
    Public isCivil3D As Boolean = False

    ''' <summary>
    ''' Last point list read from Civil 3D; each entry's code is expected in the form "code|GUID".
    ''' </summary>
    Public civil3DPoints As New List(Of point)

    ''' <summary>
    ''' Chosen through a dialog in updatePointsFromCivil3D only while it is Nothing;
    ''' deleteSurveyLines clears it so the dialog appears again.
    ''' </summary>
    Public assignedCodeSet As BELVETECCodeSetTable

    ''' <summary>
    ''' Enables the Civil 3D stringing path: code-set styling of newly read points, surfacePointList
    ''' building and breakline pushes to the named surface.
    ''' </summary>
    Public isUsedForCivil3DStringing As Boolean = False

    ''' <summary>
    ''' Selects the FLT-file route over the feature-line route when breaklines are sent to a Civil
    ''' 3D surface; set from the dialog in updatePointsFromCivil3D.
    ''' </summary>
    Public useBreaklineFile As Boolean = True

    ''' <summary>
    ''' Passed to every Civil 3D read and write call, and it also gates updateCivil3DPointNaming.
    ''' </summary>
    Public useC3DCogoPointNameAsPN As Boolean = False


    ''' <summary>
    ''' Both constructors give the group a new GUID and mark excludeFilters as an exclude set; this
    ''' one also sets the name.
    ''' </summary>
    Public Sub New(name As String)
        Me.name = name
        excludeFilters.isInclude = False
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub

    Public Sub New()
        GUID = BELVETECUtilities.GenerateGUID()
        excludeFilters.isInclude = False
    End Sub

    ''' <summary>
    ''' Returns each member's pointDetails in pointList order, with no filtering for surface
    ''' exclusion.
    ''' </summary>
    Public Function GetGeomPoints() As List(Of point)
        Dim geomList As New List(Of point)
        For Each curPoint In pointList
            geomList.Add(curPoint.pointDetails)
        Next
        Return geomList
    End Function

    ''' <summary>
    ''' Rebinds every survey string to the point instances the manager currently returns for the
    ''' same GUIDs, keeping each string's order. This matters after the point list has been rebuilt,
    ''' because strings could otherwise still hold the old objects. A GUID the manager cannot
    ''' resolve becomes a Nothing entry, which auditSurveyStrings strips out.
    ''' </summary>
    Public Sub alignStringPointsWithPointsList()
        Try
            For Each surveyString In surveyStringsList
                ' The GUIDs are captured before Clear because the rebuild reads from the very list
                ' that Clear empties.
                Dim pointGUIDs As New List(Of String)
                For Each curPoint In surveyString.PointList
                    pointGUIDs.Add(curPoint.GUID)
                Next
                surveyString.PointList.Clear()

                For Each curPointGUID In pointGUIDs
                    surveyString.PointList.Add(BELVETECCogoPointManager.returnPointGUID(curPointGUID))
                Next
            Next

        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub


    ''' <summary>
    ''' Runs only when the group is in Civil 3D and point names are used as point numbers. It pushes
    ''' each member's number so Civil 3D point names follow the numbers, then refreshes the Civil 3D
    ''' group.
    ''' </summary>
    Public Sub updateCivil3DPointNaming()

        If isCivil3D And useC3DCogoPointNameAsPN Then
            Dim geomPList As New List(Of point)

            For Each curPoint In pointList
                ' Encodes the GUID after a "|" in the code, which is the form the Civil 3D readers
                ' split apart again; for example, code "KERB" with GUID "g1" becomes "KERB|g1".
                Dim convertedPoint As New point(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z, curPoint.pointDetails.code & "|" & curPoint.GUID)
                convertedPoint.pointNumber = curPoint.pointNumber
                geomPList.Add(convertedPoint)

            Next
            updateC3DPointNameUsingPNNumbers(geomPList)
            updateC3DPointGroup(Me.GUID)
        End If
    End Sub

    ''' <summary>
    ''' Pushes current coordinates, codes and numbers of all members to Civil 3D. It passes True as
    ''' the second argument of setCogoPointDetails, where updatePointsToCivil3D passes False.
    ''' </summary>
    Public Sub updateLocationOfPointsToCivil3D()
        If isCivil3D Then
            Dim geomPList As New List(Of point)
            For Each curPoint In pointList
                Dim convertedPoint As New point(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z, curPoint.pointDetails.code & "|" & curPoint.GUID)
                convertedPoint.pointNumber = curPoint.pointNumber
                geomPList.Add(convertedPoint)

            Next
            setCogoPointDetails(geomPList, True, useC3DCogoPointNameAsPN)
            updateC3DPointGroup(Me.GUID)
        End If
    End Sub

    ' Function to export the shapefile
    Public Sub exportSHPFile(filePath As String)
        ' Only AutoCAD runtime exceptions are caught, so an IO or NetTopologySuite failure
        ' propagates to the caller.
        Try

            ' One default factory is shared by both shapefile writers.
            Dim geometryFactory As New NetTopologySuite.Geometries.GeometryFactory

            Dim pointFeatures As New List(Of Feature)
            Dim lineFeatures As New List(Of Feature)

            ' Convert points to shapefile format
            For Each curPoint In Me.pointList
                ' Only X and Y are used, so the written point geometry is two-dimensional and the
                ' elevation does not appear in it.
                Dim coordinate As New NetTopologySuite.Geometries.Coordinate(curPoint.pointDetails.X, curPoint.pointDetails.Y)
                Dim point As New NetTopologySuite.Geometries.Point(coordinate)

                ' Prepare attributes for the point (convert properties to attributes)
                Dim attributes As New AttributesTable
                ' Points without a style get no Layer or Style attribute. WriteShapefile takes its
                ' column list from the first feature only, so the first point decides whether
                ' those columns exist.
                If Not curPoint.style Is Nothing Then
                    If curPoint.overrideLayer Then
                        attributes.Add("Layer", curPoint.overrideLayerName)
                    Else
                        attributes.Add("Layer", curPoint.style.layerName)
                    End If
                    attributes.Add("Style", curPoint.style.styleName)
                End If

                For Each curProperty In Me.propertyList
                    Dim propertyName As String = curProperty.propertyName
                    ' dBase field names hold at most 10 characters, so longer property names are
                    ' cut, e.g. "Description" becomes "Descriptio".
                    If propertyName.Length > 10 Then propertyName = propertyName.Substring(0, 10)

                    Dim curCustomProperty As BELVETECCogoPointTypes.pointProperty
                    ' Core properties, and properties the point lacks, are written as empty
                    ' strings, while a custom property with a Nothing value is written as "0".
                    ' Because every value is a string, WriteShapefile makes every property column
                    ' a 254-wide character field.
                    If Not isCoreProperty(curProperty.propertyName) AndAlso curPoint.doesPropertyExists(curProperty.propertyName, curCustomProperty) Then
                        attributes.Add(propertyName, If(curCustomProperty.value IsNot Nothing, curCustomProperty.value.ToString, "0"))
                    Else
                        attributes.Add(propertyName, "")
                    End If


                Next

                ' Create a feature for the point
                Dim pointFeature = New Feature(point, attributes)
                pointFeatures.Add(pointFeature)
            Next


            ' Each survey string becomes one polyline through its DrawPoints, again using only X
            ' and Y.
            For Each curSurveyString In Me.surveyStringsList
                ' Convert lines to shapefile format
                Dim coordinates As New List(Of NetTopologySuite.Geometries.Coordinate)
                For Each segment In curSurveyString.DrawPoints
                    Dim curCoordinate As New NetTopologySuite.Geometries.Coordinate(segment.X, segment.Y)
                    coordinates.Add(curCoordinate)

                Next

                ' A LineString needs at least two coordinates, so strings with zero or one draw
                ' point are left out of the export.
                If coordinates.Count > 1 Then
                    Dim line As New NetTopologySuite.Geometries.LineString(coordinates.ToArray)

                    Dim attributes As New AttributesTable
                    attributes.Add("Code", curSurveyString.Code)
                    attributes.Add("Layer", curSurveyString.SurveyStringStyle.Layer2D)
                    attributes.Add("Template", curSurveyString.SurveyStringStyle.LANTERIXTemplate)
                    Dim lineFeature As New Feature(line, attributes)
                    lineFeatures.Add(lineFeature)
                End If

            Next


            ' Write the points and lines into separate shapefiles
            Dim directory As String = System.IO.Path.GetDirectoryName(filePath)
            Dim filename As String = System.IO.Path.GetFileNameWithoutExtension(filePath)
            Dim pointFilePath As String = System.IO.Path.Combine(directory, filename & "_Points.shp")
            Dim lineFilePath As String = System.IO.Path.Combine(directory, filename & "_Strings.shp")

            ' Call methods to write .shp and .dbf files
            If pointFeatures.Any Then WriteShapefile(pointFeatures, geometryFactory, pointFilePath)
            If lineFeatures.Any Then WriteShapefile(lineFeatures, geometryFactory, lineFilePath)

            ' Notify the user of successful export
            MsgBox("Shapefiles created and saved successfully.")
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox("Error creating shapefiles: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the dBase schema from the first feature's attribute names and value types, then
    ''' writes all features with that schema. Integer values become N(10,0), Double values N(20,5),
    ''' and strings or any other type C(254). Every feature is expected to carry the same attribute
    ''' names as the first.
    ''' </summary>
    Private Sub WriteShapefile(features As List(Of Feature), geometryFactory As NetTopologySuite.Geometries.GeometryFactory, filePath As String)

        Dim writer As New ShapefileDataWriter(filePath, geometryFactory)


        Dim header As New DbaseFileHeader()

        ' Define columns based on the attributes in your features
        If features.Any Then
            For Each attributeName In features.First().Attributes.GetNames
                Dim curOjbect = features.First.Attributes.Item(attributeName)
                If TypeOf curOjbect Is Integer Then
                    ' Handle Integer as a number
                    header.AddColumn(attributeName, "N"c, 10, 0)  ' 10-digit integer
                ElseIf TypeOf curOjbect Is String Then
                    ' If it's a string, add a character field
                    header.AddColumn(attributeName, "C"c, 254, 0)  ' 'C' for character field with length 254
                ElseIf TypeOf curOjbect Is Double Then
                    header.AddColumn(attributeName, "N"c, 20, 5)  ' 20 total width, 5 decimals

                Else
                    'nope make it a string
                    header.AddColumn(attributeName, "C"c, 254, 0)  ' 'C' for character field with length 254
                End If
            Next
        End If
        ' GetHeader rebuilds the header from the collected fields with the record count set to the
        ' number of features.
        header = ShapefileDataWriter.GetHeader(header.Fields, features.Count)
        ' Set the updated header with the field definitions
        writer.Header = header


        writer.Write(features)

        ' Rename the .dbf file if necessary
        Dim dbfFilePath As String = filePath & ".dbf"
        ' A table left as "name.shp.dbf" is moved to "name.dbf", e.g. "site_Points.shp.dbf"
        ' becomes "site_Points.dbf". File.Move throws if that target already exists.
        Dim renamedDbfFilePath As String = System.IO.Path.ChangeExtension(filePath, "dbf")

        If System.IO.File.Exists(dbfFilePath) Then
            System.IO.File.Move(dbfFilePath, renamedDbfFilePath)
        End If

    End Sub

    ''' <summary>
    ''' Lists the property names that exportSHPFile writes as blank columns instead of reading them
    ''' from the point; the comparisons are case-sensitive.
    ''' </summary>
    Private Function isCoreProperty(propertyName As String) As Boolean
        If propertyName = "Easting" Then Return True
        If propertyName = "Northing" Then Return True
        If propertyName = "X" Then Return True
        If propertyName = "Y" Then Return True
        If propertyName = "Scale" Then Return True
        If propertyName = "Rotation" Then Return True
        If propertyName = "Elevation2" Then Return True
        If propertyName = "Style" Then Return True
        If propertyName = "Format" Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Sends either the given points or, when none are passed, every member to Civil 3D. When
    ''' user-defined properties apply, it also syncs them after creating the property class from the
    ''' first member's property list if that class is missing.
    ''' </summary>
    Public Sub updatePointsToCivil3D(Optional pointsToUpdate As List(Of BELVETECCogoPoint) = Nothing)
        If pointsToUpdate Is Nothing Then pointsToUpdate = Me.pointList
        ardLibraries.AJEBC3DCogoPointUtils.dynamicTimerOn = True
        If isCivil3D Then
            Dim geomPList As New List(Of point)

            For Each curPoint In pointsToUpdate
                Dim convertedPoint As New point(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z, curPoint.pointDetails.code & "|" & curPoint.GUID)
                convertedPoint.pointNumber = curPoint.pointNumber
                geomPList.Add(convertedPoint)

            Next


            setCogoPointDetails(geomPList, False, useC3DCogoPointNameAsPN)
            ' The condition checks the whole group's pointList, while syncUDP receives only
            ' pointsToUpdate, so a subset update still syncs just that subset.
            If pointList.Count > 0 And applyUDPS Then
                If Not doesUDPClassExist() Then
                    createUpdateUDPClass(pointList.First.getPropertiesList)
                End If
                syncUDP(BELVETECCogoPointUtilities.getUDPLists(pointsToUpdate))
            End If


            ' The Civil 3D group is refreshed after the point and property writes so that it
            ' reflects both.
            updateC3DPointGroup(Me.GUID)

            ardLibraries.AJEBC3DCogoPointUtils.dynamicTimerOn = False
        End If
    End Sub

    ''' <summary>
    ''' Lighter reader than updatePointsFromCivil3D. It rebuilds pointList from Civil 3D and leaves
    ''' the manager's list, styles, formats and positions of known points untouched. Unknown GUIDs
    ''' get a minimal new point that is added only to this group.
    ''' </summary>
    Public Sub updatePointsFromCivil3DTemporary()
        If isCivil3D Then
            Try


                Me.pointList.Clear()

                civil3DPoints = getCogoPointsUsingHandle(Me.GUID, useC3DCogoPointNameAsPN)
                If civil3DPoints IsNot Nothing Then
                    For Each curPoint In civil3DPoints

                        ' Only codes that split into exactly two parts are used. "KERB|g1" is
                        ' kept, while "KERB" or "A|B|C" is skipped, so a code text containing its
                        ' own "|" drops the point.
                        Dim codeStrings() As String = curPoint.code.Split("|")
                        If codeStrings.Count = 2 Then
                            Dim belvetecPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(codeStrings(1))
                            If belvetecPoint Is Nothing Then
                                belvetecPoint = New BELVETECCogoPoint()
                                belvetecPoint.isCivil3D = True
                                belvetecPoint.pointNumber = curPoint.pointNumber
                                belvetecPoint.pointDetails = New point(curPoint.X, curPoint.Y, curPoint.Z)
                                belvetecPoint.pointDetails.parentguid = curPoint.parentguid
                                belvetecPoint.pointDetails.code = codeStrings(0)
                                belvetecPoint.GUID = codeStrings(1)
                                pointList.Add(belvetecPoint)
                            Else
                                pointList.Add(belvetecPoint)
                            End If
                        End If
                    Next
                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes the members through the manager before clearing the list (the delete call needs the
    ''' list), then rewrites cogoPoints.dat in the data folder.
    ''' </summary>
    Public Sub deleteAllPoints()
        BELVETECCogoPointManager.deletePoints(pointList, True)
        pointList.Clear()
        Dim fPath As String = zdat.filePaths.datafolder & "cogoPoints.dat"
        BELVETECCogoPointManager.writePoints(fPath, Nothing, False)

    End Sub

    ''' <summary>
    ''' Removes this group's survey string linework and empties the string list. For a Civil 3D
    ''' group it also ends stringing, forgets the code set, deletes the member points and rewrites
    ''' the point file. Each step has its own Try, so an AutoCAD failure in one step does not stop
    ''' the later ones.
    ''' </summary>
    Public Sub deleteSurveyLines()
        AJEBCADUtilities.deleteSurveyStrings(surveyStringsList)
        surveyStringsList.Clear()

        If isCivil3D Then
            ' With the flag off and the code set cleared, the next stringing setup prompts for a
            ' code set again.
            isUsedForCivil3DStringing = False
            assignedCodeSet = Nothing
            Try
                BELVETECCogoPointManager.deletePoints(pointList, True)

            Catch ex As Autodesk.AutoCAD.Runtime.Exception

            End Try

            Try
                pointList.Clear()
            Catch ex As Autodesk.AutoCAD.Runtime.Exception

            End Try
            Try
                Dim fPath As String = zdat.filePaths.datafolder & "cogoPoints.dat"
                BELVETECCogoPointManager.writePoints(fPath, Nothing, False)
            Catch ex As Autodesk.AutoCAD.Runtime.Exception

            End Try
        End If

        Try
            ' The toolspace refresh and the point-group file write run for every group type, after
            ' the Civil 3D clean-up.
            LANTERIXApi.Utilities.updateToolspaces()
            BELVETECCogoPointManager.writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False)
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub


    ''' <summary>
    ''' Asks for confirmation, lets the user pick a code set, and restyles each member whose code
    ''' has a matching entry with a style name, a known style and a code format. It then redraws
    ''' pending points, saves them and, when StringTheory is not loaded, refreshes the group and its
    ''' survey strings.
    ''' </summary>
    Public Sub styleFromCodeSet()
        Dim response As String = MessageBox.Show("Are you sure you want to style COGO Points in this Point Group based on selected Code Set Table?", "Style COGO Points", MessageBoxButtons.YesNo)
        ' The DialogResult is held as a string and compared with vbYes; DialogResult.Yes and vbYes
        ' share the value 6, so the comparison succeeds for a Yes click.
        If response = vbYes Then
            Dim frmCodeSet As New AJEBfrmSelectCodeSetTable
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmCodeSet)

            For Each curPoint In pointList
                ' The same code set is looked up for every point from the combo text; if the
                ' dialog leaves no valid selection, the lookup gives Nothing and no point is
                ' restyled.
                Dim codeSet = BELVETECCogoPointManager.returnCodeSet(frmCodeSet.cboCodeSets.Text)
                If codeSet IsNot Nothing Then
                    Dim curEntry = BELVETECCogoPointUtilities.returnCodeSetEntry(curPoint.pointDetails.code, codeSet.name)
                    If curEntry IsNot Nothing Then
                        If curEntry.pointStyle <> "" Then
                            Dim newStyle = BELVETECCogoPointStyleManager.returnPointStyle(curEntry.pointStyle)
                            If newStyle IsNot Nothing Then
                                Dim layertoUse = curEntry.layer
                                ' An empty layer is passed unless the entry asks for a layer
                                ' override.
                                If curEntry.overrideLayer = False Then layertoUse = ""
                                ' Entries without a code format are skipped even when their style
                                ' exists.
                                If curEntry.codeFormat IsNot Nothing Then
                                    BELVETECCogoPointUtilities.replaceStyle(curPoint, newStyle.styleName, curEntry.codeFormat, False, False, layertoUse)
                                End If
                            End If
                        End If
                    End If

                End If
            Next
            ' Points queued for creation are deleted and then drawn again, so the restyled symbols
            ' replace the old ones before the file is saved.
            BELVETECCogoPointManager.deletePoints(BELVETECCogoPointManager.pointsToBeCreated, True)
            BELVETECCogoPointManager.drawCOGOPoints()
            Dim fPath As String = zdat.filePaths.datafolder & "cogoPoints.dat"

            BELVETECCogoPointManager.writePoints(fPath, Nothing, False)
            If Not BELVETECStringTheoryLoader.IsStringTheoryLoaded Then
                ' The refresh passes no grid and builds no surface; the survey strings are updated
                ' after it.
                Me.update(Nothing, False)
                BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)

            End If


        End If
    End Sub

    ''' <summary>
    ''' Main reader from Civil 3D. It rebuilds pointList from the Civil 3D group and matches each
    ''' point to a BELVETECCogoPoint through the GUID after "|", creating and registering a new one
    ''' when no match exists. It refreshes number, name, code, style, format and core properties on
    ''' every match. For stringing groups it then assigns a code set and styles the new points,
    ''' rebinds the survey strings and saves. Any exception ends the method silently.
    ''' </summary>
    Public Sub updatePointsFromCivil3D(Optional defaultCodeSet As String = "")
        Try
            If isCivil3D Then
                Me.pointList.Clear()
                Dim numberUdpated As Integer = 0
                ' Collects only points created by this call; only these get the code-set styling
                ' further down.
                Dim pointList1 As New List(Of BELVETECCogoPoint)
                Dim pointList2 As New List(Of BELVETECCogoPoint)
                civil3DPoints = getCogoPointsUsingHandle(Me.GUID, useC3DCogoPointNameAsPN)
                If civil3DPoints IsNot Nothing Then
                    For Each curPoint In civil3DPoints

                        Dim codeStrings() As String = curPoint.code.Split("|")
                        If codeStrings.Count = 2 Then
                            Dim belvetecPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(codeStrings(1))
                            ' New points are added to the group, to the manager's shared list and
                            ' to pointList1, and are flagged as moved so that later steps treat
                            ' them as changed.
                            If belvetecPoint Is Nothing Then
                                belvetecPoint = New BELVETECCogoPoint()
                                belvetecPoint.isCivil3D = True
                                belvetecPoint.pointNumber = curPoint.pointNumber
                                belvetecPoint.name = curPoint.id
                                belvetecPoint.pointWasMoved = True
                                belvetecPoint.pointDetails = New point(curPoint.X, curPoint.Y, curPoint.Z)
                                belvetecPoint.pointDetails.parentguid = curPoint.parentguid
                                belvetecPoint.pointDetails.code = codeStrings(0)
                                belvetecPoint.GUID = codeStrings(1)
                                belvetecPoint.codeString = codeStrings(0)
                                ' A default style is cloned so later edits to this point's style
                                ' do not touch the shared default.
                                If belvetecPoint.style Is Nothing Then belvetecPoint.style = BELVETECCogoPointStyleManager.returnDefaultPointStyle.clone
                                ' setPropertyValuesFromCode parses the code into point properties;
                                ' the default description format stands in when the point has
                                ' none.
                                If belvetecPoint.codeFormat IsNot Nothing Then
                                    belvetecPoint.codeFormat.setPropertyValuesFromCode(belvetecPoint.pointDetails.code, belvetecPoint)
                                Else
                                    belvetecPoint.codeFormat = BELVETECPointFileFormatManager.returnDefaultDescriptionFormat
                                    belvetecPoint.codeFormat.setPropertyValuesFromCode(belvetecPoint.pointDetails.code, belvetecPoint)
                                End If

                                ' Core properties are set up after style and format, since both
                                ' are in place by then.
                                belvetecPoint.setupCoreProperties()
                                pointList.Add(belvetecPoint)
                                BELVETECCogoPointManager.pointList.Add(belvetecPoint)
                                pointList1.Add(belvetecPoint)
                                numberUdpated += 1
                            Else
                                belvetecPoint.isCivil3D = True
                                belvetecPoint.pointNumber = curPoint.pointNumber
                                belvetecPoint.name = curPoint.id
                                ' Any changed coordinate marks the point as moved, e.g. X 100.0
                                ' locally against 100.5 in Civil 3D. The stored position is
                                ' replaced only when the point does not use a dynamic position,
                                ' and the GUID is never reassigned here.
                                If curPoint.X <> belvetecPoint.pointDetails.X Or curPoint.Y <> belvetecPoint.pointDetails.Y Or curPoint.Z <> belvetecPoint.pointDetails.Z Then belvetecPoint.pointWasMoved = True
                                If belvetecPoint.useDynamicPosition = False Then belvetecPoint.pointDetails = New point(curPoint.X, curPoint.Y, curPoint.Z)
                                belvetecPoint.pointDetails.parentguid = curPoint.parentguid
                                belvetecPoint.pointDetails.code = codeStrings(0)
                                belvetecPoint.codeString = codeStrings(0)

                                If belvetecPoint.style Is Nothing Then belvetecPoint.style = BELVETECCogoPointStyleManager.returnDefaultPointStyle.clone
                                If belvetecPoint.codeFormat IsNot Nothing Then
                                    belvetecPoint.codeFormat.setPropertyValuesFromCode(belvetecPoint.pointDetails.code, belvetecPoint)
                                Else
                                    belvetecPoint.codeFormat = BELVETECPointFileFormatManager.returnDefaultDescriptionFormat
                                    belvetecPoint.codeFormat.setPropertyValuesFromCode(belvetecPoint.pointDetails.code, belvetecPoint)
                                End If
                                belvetecPoint.setupCoreProperties()
                                pointList.Add(belvetecPoint)
                            End If
                        End If
                    Next
                End If
                ' The code-set dialog appears only while no code set is assigned. surfaceName and
                ' useBreaklineFile are taken from it every time it is shown, even when no code set
                ' is picked.
                If pointList.Count > 0 And isUsedForCivil3DStringing Then
                    If assignedCodeSet Is Nothing Then
                        Dim frmCodeSet As New AJEBfrmCivil3DSurfaceStringDetails(defaultCodeSet)
                        frmCodeSet.Text &= " (" & Me.name & ")"

                        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmCodeSet)

                        ' An empty combo leaves assignedCodeSet as Nothing, so the dialog returns
                        ' on the next call.
                        If frmCodeSet.cboCodeSets.Text <> "" Then
                            assignedCodeSet = BELVETECCogoPointManager.returnCodeSet(frmCodeSet.cboCodeSets.Text)
                        End If
                        Me.surfaceName = frmCodeSet.cboSurface.Text
                        Me.useBreaklineFile = frmCodeSet.chkUseBreaklineFile.Checked
                    End If

                    ' Only newly created points are restyled; points that already existed keep
                    ' their style.
                    If assignedCodeSet IsNot Nothing Then
                        For Each curPoint In pointList1
                            Dim curEntry = BELVETECCogoPointUtilities.returnCodeSetEntry(curPoint.pointDetails.code, assignedCodeSet.name)
                            Dim updatestyle As BELVETECCogoPointStyle
                            If curEntry IsNot Nothing Then
                                If curEntry.pointStyle <> "" Then
                                    ' Style resolution falls back to the default style when the
                                    ' entry's style name is unknown, and also when the code has no
                                    ' entry at all.
                                    updatestyle = BELVETECCogoPointStyleManager.returnPointStyle(curEntry.pointStyle)

                                    If updatestyle Is Nothing Then updatestyle = BELVETECCogoPointStyleManager.returnDefaultPointStyle
                                End If
                            Else
                                updatestyle = BELVETECCogoPointStyleManager.returnDefaultPointStyle
                            End If

                            ' A clone is stored so every point owns its style; the core properties
                            ' are rebuilt for it and codeString is resynced from the code.
                            curPoint.style = updatestyle.clone
                            curPoint.setupCoreProperties()

                            curPoint.codeString = curPoint.pointDetails.code

                            If curEntry IsNot Nothing Then
                                ' The entry's code format is resolved by name and used to reparse
                                ' the code into properties.
                                Dim curFormat = BELVETECPointFileFormatManager.returnFileFormat(curEntry.codeFormat)
                                curFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
                            End If
                        Next
                    End If
                End If
                ' Strings are rebound to the current point instances before handlers are refreshed
                ' and the point file is written.
                alignStringPointsWithPointsList()
                updateCogoPointHandlers()

                Dim fPath As String = zdat.filePaths.datafolder & "cogoPoints.dat"
                BELVETECCogoPointManager.writePoints(fPath, Nothing, False)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds a point to the survey string for a code inside the working dictionary. An existing
    ''' string gets the point only if it is not already present, and is then marked for redraw. An
    ''' unknown code creates a new string flagged as new.
    ''' </summary>
    Private Sub addToSurveyStringsDict(curPoint As BELVETECCogoPoint, code As String, curSurveyStringSetTable As BELVETECSurveyStringSetTable, curStringStyle As BELVETECSurveyStringStyle, ByRef surveyStringsDict As Dictionary(Of String, BELVETECSurveyString), Optional showCreatingNewString As Boolean = False)
        Dim newSurveyString As BELVETECSurveyString = Nothing
        If surveyStringsDict.TryGetValue(code, newSurveyString) Then
            If newSurveyString IsNot Nothing Then
                If Not newSurveyString.PointList.Contains(curPoint) Then
                    newSurveyString.PointList.Add(curPoint)
                    newSurveyString.RequiresRedraw = True
                End If
            End If
        Else
            newSurveyString = New BELVETECSurveyString(code, curSurveyStringSetTable, curStringStyle)
            newSurveyString.IsNewSurveyString = True
            newSurveyString.PointList.Add(curPoint)
            surveyStringsDict.Add(code, newSurveyString)
        End If
    End Sub


    ''' <summary>
    ''' Linear search returning the first string with an exactly equal code, or Nothing.
    ''' </summary>
    Public Function returnSurveyString(code As String) As BELVETECSurveyString
        For Each curSurveyString In surveyStringsList
            If curSurveyString.Code = code Then
                Return curSurveyString
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Linear search by string GUID; Nothing when no string matches.
    ''' </summary>
    Public Function returnSurveyStringGUID(guid As String) As BELVETECSurveyString
        For Each curSurveyString In surveyStringsList
            If curSurveyString.GUID = guid Then
                Return curSurveyString
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Concatenates the point lists of all strings, so a point that sits in two strings appears
    ''' twice.
    ''' </summary>
    Public Function returnPointsInSurveyStrings() As List(Of BELVETECCogoPoint)
        Dim returnList As New List(Of BELVETECCogoPoint)
        For Each curSurveyString In surveyStringsList
            returnList.AddRange(curSurveyString.PointList)
        Next
        Return returnList
    End Function

    ''' <summary>
    ''' Reattaches each string to its set table (looked up by the stored GUID) and to its style
    ''' (looked up by code). It then audits the strings against the last table seen, without
    ''' reordering existing strings by point number.
    ''' </summary>
    Public Sub reloadSurveyLineStyles()
        If Not surveyStringsList Is Nothing Then
            If Not surveyStringsList.Count = 0 Then
                For Each curSurveyString In surveyStringsList
                    If Not curSurveyString Is Nothing Then
                        curSurveyString.SurveyStringSetTable = BELVETECSurveyStringSetTableManager.returnStringSetUsingGUID(curSurveyString._surveyStringSetTableGUID)
                        stringSurveyTable = curSurveyString.SurveyStringSetTable

                        Try
                            curSurveyString.SurveyStringStyle = BELVETECCogoPointUtilities.returnSurveyStringStyleEntry(curSurveyString.Code, curSurveyString.SurveyStringSetTable)
                        Catch ex As Autodesk.AutoCAD.Runtime.Exception

                        End Try

                    End If
                Next
                ' No audit runs when every lookup returned Nothing or the list was empty.
                If stringSurveyTable IsNot Nothing Then auditSurveyStrings(stringSurveyTable, False)
            End If
        End If
    End Sub

#Region "function to build the surface"

    ''' <summary>
    ''' One candidate cross-section station: its chainage, its index into the sorted XsectPts array,
    ''' the level taken from its nearest centreline point, and the smallest absolute offset seen
    ''' near it.
    ''' </summary>
    Public Structure GoodChainTYPE
        Dim chain As Double
        Dim Location As Integer
        Dim level As Double
        Dim offset As Double
    End Structure

    ''' <summary>
    ''' A point expressed against the alignment. LateExclusion holds the index of the last station
    ''' whose search band took the point in.
    ''' </summary>
    Public Structure XsectPoints
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim chain As Double
        Dim offset As Double
        Dim code As String
        Dim number As Integer
        Dim LateExclusion As Integer
    End Structure


    ''' <summary>
    ''' Shell sort by chainage over indices 1 to UBound; index 0 is never read. Gaps halve from half
    ''' the count, e.g. 4, 2, 1 for UBound 8, and each gap repeats until a pass makes no swap, with
    ''' the pass limit shrinking to the last swap position.
    ''' </summary>
    Private Sub XsectPtsSort(ByRef SortArray() As XsectPoints)
        Dim nStep As Integer
        Dim First As Integer
        Dim isLast As Integer
        Dim limit As Integer
        Dim N As Integer
        Dim Last As Integer
        Dim Temp As XsectPoints
        First = 1
        Last = UBound(SortArray)
        nStep = (Last - First + 1) \ 2 ' Calculate initial increment.
        Do While nStep > 0
            limit = Last - nStep
            Do ' Begin Shell sort pass.
                isLast = 0

                For N = First To limit
                    If SortArray(N).chain > SortArray(N + nStep).chain Then
                        Temp = SortArray(N)
                        SortArray(N) = SortArray(N + nStep)
                        SortArray(N + nStep) = Temp
                        isLast = N
                    End If
                Next N
                limit = isLast - nStep
            Loop While isLast <> 0 ' Continue if interchange.
            nStep = nStep \ 2 ' Calculate another increment.
        Loop ' Try another pass.
    End Sub

    ''' <summary>
    ''' The same Shell sort keyed on offsetQZ, so each section's points end in ascending offset
    ''' order; index 0 is again ignored.
    ''' </summary>
    Public Sub XsectLRSort(ByRef SortArray() As sectionTYPEQZ)
        Dim nStep As Integer
        Dim First As Integer
        Dim isLast As Integer
        Dim limit As Integer
        Dim N As Integer
        Dim Last As Integer
        Dim Temp As sectionTYPEQZ
        First = 1
        Last = UBound(SortArray)
        nStep = (Last - First + 1) \ 2 ' Calculate initial increment.
        Do While nStep > 0
            limit = Last - nStep
            Do ' Begin Shell sort pass.
                isLast = 0

                For N = First To limit
                    If SortArray(N).offsetQZ > SortArray(N + nStep).offsetQZ Then
                        Temp = SortArray(N)
                        SortArray(N) = SortArray(N + nStep)
                        SortArray(N + nStep) = Temp
                        isLast = N
                    End If
                Next N
                limit = isLast - nStep
            Loop While isLast <> 0 ' Continue if interchange.
            nStep = nStep \ 2 ' Calculate another increment.
        Loop ' Try another pass.
    End Sub

    ''' <summary>
    ''' Projects every member onto the named alignment and picks stations from points lying near the
    ''' centreline. For each station it gathers the points inside an angled chainage band into a
    ''' section sorted by offset, then appends a crossSectionType at the rounded chainage with the
    ''' alignment position and bearing. All three ByRef arrays are 1-based.
    ''' </summary>
    Public Sub setupRoadXSect(alignmentName As String, ByRef XsectPts() As XsectPoints, ByRef GoodChain() As GoodChainTYPE, ByRef exist() As crossSectionType, maxOffset As Double, CLOffsetTol As Double, CLDistTol As Double, angle As Double, round As Double)        'Fills the XsectPts, exist and GoodChain arrays which hold the required points from the code strings
        Dim Cnt, CntStart, CntEnd As Integer
        Dim numer As Integer
        Dim chain, Offset, tmpTol As Double
        Dim angleAlign As Double
        Dim irow As Integer
        Dim locate, ichange, jCount, LRcount, tot, good As Integer
        Dim U As Double
        Dim Difference1, Difference2, Difference, Diff As Double
        Dim XRAlign(), YRAlign(), BearAlign() As Double
        Dim alignX, alignY, alignBear As Double
        Dim xx, yy, ZZ, tanAngle As Double
        Dim xAxis As Double
        Dim xsect() As sectionTYPEQZ
        ' An empty group or an unknown alignment returns before any array is touched, leaving the
        ' caller's arrays as they were.
        If pointList.Count = 0 Then Exit Sub
        numer = myalign.findAlignment(alignmentName)        ' Finds the integer corresponding to the chosen alignment
        If numer = 0 Then Exit Sub
        ' Sized with spare room; index 0 stays unused and the array is trimmed to the filled count
        ' after the loop.
        ReDim XsectPts(pointList.Count + 5)
        irow = 0

        Dim tmpNumber As Integer = 0
        Dim tmpChainage As Double
        For Each curPoint In pointList

            Try

                ' A point whose station/offset call throws is skipped before irow moves, so the
                ' array keeps no gap.
                myalign.stationOffset(numer, curPoint.pointDetails.X, curPoint.pointDetails.Y, tmpChainage, Offset, tmpTol)
                irow += 1
                With XsectPts(irow)
                    .x = curPoint.pointDetails.X
                    .y = curPoint.pointDetails.Y
                    .z = curPoint.pointDetails.Z
                    .number = tmpNumber
                    ' The label is the running sequence number, then "-", then the first code,
                    ' e.g. "2-EP" for the third projected point with code EP. tmpNumber counts
                    ' only successfully projected points.
                    .code = Trim(Str(tmpNumber)) & "-" & curPoint.firstCode
                    .chain = tmpChainage
                    .offset = Offset
                    tmpNumber += 1
                End With

            Catch ex As Exception

            End Try


        Next

        ReDim Preserve XsectPts(irow)

        'precursor stage - test each of the points on its offset value (close to centreline)
        'and ensure that there are no 2 stations along the alignment within CLDistTol of each other
        Call XsectPtsSort(XsectPts)
        ReDim GoodChain(0)          'first redimension the good chain 
        jCount = 0
        For Cnt = 1 To irow         'go down the array of imported points
            ' A point becomes a station candidate only when its absolute offset is below
            ' maxOffset.
            If (Math.Abs(XsectPts(Cnt).offset) < maxOffset) Then       'only consider stations that are within a certain offset of the alignment
                If Not jCount < 1 Then
                    ' Points closer than CLDistTol to the last station merge into it; only the
                    ' smaller absolute offset is kept, while chainage and Location stay with the
                    ' first point. With CLDistTol 2, chainages 10.0, 11.9 and 14.0 give stations
                    ' 10.0 and 14.0.
                    If (XsectPts(Cnt).chain - GoodChain(jCount).chain) < CLDistTol Then            'the chainages are within CLDistTol of each other
                        If Math.Abs(XsectPts(Cnt).offset) < Math.Abs(GoodChain(jCount).offset) Then
                            GoodChain(jCount).offset = XsectPts(Cnt).offset            'make the chainage the one with the smaller offset value
                        End If
                        Continue For
                    End If
                End If
                'the chainages are far enough apart that they could be seperate cross sections
                jCount = jCount + 1
                ReDim Preserve GoodChain(jCount)          'store each unique point in the GoodChain array
                GoodChain(jCount).chain = XsectPts(Cnt).chain
                GoodChain(jCount).Location = Cnt
                GoodChain(jCount).offset = XsectPts(Cnt).offset
            End If
        Next Cnt

        'next stage, layout XSect array and layout exist array

        tanAngle = Math.Tan(angle * Math.PI / 180)       'tanAngle is the tan of the angle gap between optional lines going both left and right
        ReDim exist(0)                          'exist is the array that holds all variables

        ' Each station scans from the previous station's index to the next one's (index 1 for the
        ' first, irow for the last), so neighbouring scan ranges overlap.
        For locate = 1 To jCount
            If locate = 1 Then                      'first set the first and last possible points for the XSection
                CntStart = 1
            Else
                CntStart = GoodChain(locate - 1).Location
            End If
            If locate < jCount Then
                CntEnd = GoodChain(locate + 1).Location
            Else
                CntEnd = irow
            End If

            LRcount = 0

            ReDim xsect(0)
            For Cnt = CntStart To CntEnd
                Dim tmpOff As Double
                ' A point joins the section when its chainage gap is under
                ' |offset|·tan(angle)+CLOffsetTol. With angle 10°, offset 20 and CLOffsetTol 0.5,
                ' the band is about 3.53+0.5 = 4.03, so a point at 103 joins the station at 100.
                tmpOff = Math.Abs(XsectPts(Cnt).offset * tanAngle)
                tmpOff += CLOffsetTol
                If Math.Abs(XsectPts(Cnt).chain - GoodChain(locate).chain) < (tmpOff) Then
                    ' When bands overlap, a point joins both sections and LateExclusion ends up
                    ' holding the later station.
                    XsectPts(Cnt).LateExclusion = locate
                    LRcount = LRcount + 1
                    ReDim Preserve xsect(LRcount)
                    xsect(LRcount) = New sectionTYPEQZ
                    sectCheck(181) = 1
                    xsect(LRcount).levelQZ = XsectPts(Cnt).z
                    xsect(LRcount).offsetQZ = XsectPts(Cnt).offset
                    xsect(LRcount).desLabelQZ = XsectPts(Cnt).code
                    xsect(LRcount).Plot = "Y"
                End If
            Next Cnt
            Call XsectLRSort(xsect)
            ichange = 0
            Diff = 1.0E+30
            ' The point with the smallest absolute offset is snapped to offset 0, and its level
            ' becomes the station level; an empty section leaves ichange at 0 and the level unset.
            For Cnt = 1 To UBound(xsect)
                If Math.Abs(xsect(Cnt).offsetQZ) < Diff Then
                    Diff = Math.Abs(xsect(Cnt).offsetQZ)
                    ichange = Cnt
                End If
            Next Cnt

            If ichange > 0 Then
                xsect(ichange).offsetQZ = 0#
                GoodChain(locate).level = xsect(ichange).levelQZ
            End If
            ' Chainage is rounded to a multiple of round, e.g. 123.4 with round 5 gives 125.
            chain = Math.Round(GoodChain(locate).chain / round, 0) * round
            Call myalign.pointLocation(numer, chain, 0, alignX, alignY, alignBear)
            ' The alignment bearing is turned into π/2 minus the bearing and wrapped into 0 to 2π,
            ' e.g. 3.0 rad gives −1.429 and then 4.854.
            alignBear = (Math.PI / 2) - alignBear
            If alignBear < 0 Then alignBear = alignBear + Math.PI + Math.PI 'adjust to align to XsectBear

            'by default this Xsect is counter 1

            tot = UBound(exist) + 1
            ReDim Preserve exist(tot)
            exist(tot) = New crossSectionType
            With exist(tot)
                .xsect = xsect
                .chainage = chain
                .x = alignX
                .y = alignY
                .bearing = alignBear
                .cosBearing = Math.Cos(alignBear)
                .sinBearing = Math.Sin(alignBear)
                .counter = 1
            End With
        Next locate
    End Sub

    ''' <summary>
    ''' Reconciles the existing strings with the current codes and group membership, then recomputes
    ''' them. Non-offset strings lose Nothing entries, unresolvable entries, and points that no
    ''' longer carry the string's code or no longer belong to the group. Points whose code changed,
    ''' group points not yet in any string, and every multi-code point are then recomputed. Finally
    ''' strings are restyled, and strings or linework their style no longer needs are dropped.
    ''' </summary>
    Public Sub auditSurveyStrings(curSurveyStringSetTable As BELVETECSurveyStringSetTable, Optional reOrderByPointNumberOnNewString As Boolean = True)
        Dim curInstance As Integer
        ' Taken before any removal, so it reflects string membership at the start of the audit.
        Dim curPointList As List(Of BELVETECCogoPoint) = returnPointsInSurveyStrings()
        Dim remainingPoints As New List(Of BELVETECCogoPoint)


        For Each curSurveyString In surveyStringsList
            If curSurveyString.IsOffsetString = False Then
                ' Step 1: Collect and Remove Null Points
                Dim pointsToRemove As New List(Of BELVETECCogoPoint)
                For i As Integer = 0 To curSurveyString.PointList.Count - 1
                    Dim curPoint As BELVETECCogoPoint = curSurveyString.PointList(i)
                    If curPoint Is Nothing Then
                        pointsToRemove.Add(curPoint)
                    Else
                        Dim newPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curPoint.GUID)
                        If newPoint Is Nothing Then
                            pointsToRemove.Add(newPoint)
                        End If
                    End If
                Next

                ' Step 2: Remove the Null Points
                For Each pointToRemove As BELVETECCogoPoint In pointsToRemove
                    Try
                        curSurveyString.PointList.Remove(pointToRemove)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception

                    End Try

                Next

                ' Step 1: Collect Mismatched Points
                Dim pointGuidsToRemove As New List(Of String)

                For Each curPoint In curSurveyString.PointList
                    If curPoint IsNot Nothing Then
                        Dim curPoint2 = BELVETECCogoPointManager.returnPointGUID(curPoint.GUID)
                        If curPoint2 IsNot Nothing Then


                            Dim removeThisPointFromStringDueToCodeChange As Boolean = False
                            Dim codeString1 As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint2.firstCode)
                            Dim codeString2 As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint2.secondCode)
                            Dim codeString3 As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint2.thirdCode)
                            Dim codeString4 As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint2.fourthCode)

                            ' A point leaves the string when none of its four codes, with
                            ' parameters stripped, equals the string code. For example, a point
                            ' coded "FENCE" in string "KERB" is removed and queued for
                            ' recomputation.
                            If codeString1 <> curSurveyString.Code And codeString2 <> curSurveyString.Code And codeString3 <> curSurveyString.Code And codeString4 <> curSurveyString.Code Then
                                removeThisPointFromStringDueToCodeChange = True
                                remainingPoints.Add(curPoint2)
                            End If

                            Dim foundPointInPointList As Boolean = False
                            For Each p In pointList
                                If p.GUID = curPoint2.GUID Then
                                    foundPointInPointList = True
                                    Exit For
                                End If
                            Next
                            ' A point still known to the manager but no longer in this group is
                            ' also removed, though it is not queued for recomputation.
                            If Not foundPointInPointList Then
                                removeThisPointFromStringDueToCodeChange = True
                            End If


                            If removeThisPointFromStringDueToCodeChange Then
                                pointGuidsToRemove.Add(curPoint2.GUID)
                                curSurveyString.RequiresRedraw = True
                            End If


                        Else
                            curSurveyString.RequiresRedraw = True
                        End If
                    End If
                Next

                curInstance += pointGuidsToRemove.Count

                ' Step 2: Remove Mismatched Points
                For Each curPointGUID In pointGuidsToRemove
                    ' 999999999 means "not found". The scan keeps the last index that matches the
                    ' GUID or holds Nothing, and only that one entry is removed per GUID.
                    Dim successs As Integer = 999999999
                    For j As Integer = 0 To curSurveyString.PointList.Count - 1
                        Dim curPoint As BELVETECCogoPoint = curSurveyString.PointList(j)
                        If Not curPoint Is Nothing Then
                            If curPoint.GUID = curPointGUID Then
                                successs = j
                            End If
                        Else
                            successs = j
                        End If
                    Next
                    If successs <> 999999999 Then
                        curSurveyString.PointList.RemoveAt(successs)
                    End If
                Next
            End If

        Next
        ' Group members missing from the start-of-audit snapshot are queued so that newly added
        ' points get strings.
        If Not curPointList Is Nothing Then
            For Each pointInCurPointList As BELVETECCogoPoint In pointList
                If Not pointInCurPointList Is Nothing Then
                    Dim pointAlreadyInRemainingPointsList As Boolean = False
                    For Each remainingPoint In curPointList
                        If Not remainingPoint Is Nothing Then
                            If remainingPoint.GUID = pointInCurPointList.GUID Then
                                pointAlreadyInRemainingPointsList = True
                                Exit For
                            End If
                        End If
                    Next


                    ' A point with a second, third or fourth code always gets added to the remaining point list
                    If pointInCurPointList.secondCode <> "" Or pointInCurPointList.thirdCode <> "" Or pointInCurPointList.fourthCode <> "" Then
                        ' Multi-code points are recomputed on every audit so each code can reach
                        ' its own string; addToSurveyStringsDict skips points a string already
                        ' holds.
                        pointAlreadyInRemainingPointsList = False
                    End If

                    If Not pointAlreadyInRemainingPointsList Then
                        remainingPoints.Add(pointInCurPointList)
                    End If

                End If
            Next
        End If


        ' Remove and then create new survey strings
        computeSurveyStrings(remainingPoints, curSurveyStringSetTable, reOrderByPointNumberOnNewString)

        ' After recomputing, strings with no style lose both linework and membership. Strings
        ' whose style creates no 2D or 3D linework lose their linework. Strings whose style has
        ' neither breakline, 2D nor 3D output are also dropped; a breakline-only string, for
        ' instance, keeps its place for surface building but has its linework deleted.
        Dim curBELVETECSurveyStringsToDelete As New List(Of BELVETECSurveyString)
        Dim curBELVETECSurveyStringsForLineworkToDelete As New List(Of BELVETECSurveyString)
        For Each curSurveyString In surveyStringsList
            If curSurveyString.IsOffsetString = False Then
                curSurveyString.SurveyStringStyle = BELVETECCogoPointUtilities.returnSurveyStringStyleEntry(curSurveyString.Code, curSurveyStringSetTable)
                If curSurveyString.SurveyStringStyle Is Nothing Then
                    curBELVETECSurveyStringsToDelete.Add(curSurveyString)
                    curBELVETECSurveyStringsForLineworkToDelete.Add(curSurveyString)
                Else
                    Dim canDeleteSurveyString As Boolean = False
                    If curSurveyString.SurveyStringStyle.Create2DLinework = False And curSurveyString.SurveyStringStyle.Create3DLinework = False Then
                        curBELVETECSurveyStringsForLineworkToDelete.Add(curSurveyString)
                    End If
                    If curSurveyString.SurveyStringStyle.AddAsBreakline Or curSurveyString.SurveyStringStyle.Create2DLinework Or curSurveyString.SurveyStringStyle.Create3DLinework Then
                        canDeleteSurveyString = True

                    End If
                    If canDeleteSurveyString = False Then
                        curBELVETECSurveyStringsToDelete.Add(curSurveyString)
                    End If
                End If
            End If


        Next


        AJEBCADUtilities.deleteSurveyStringsLinework(curBELVETECSurveyStringsForLineworkToDelete)
        ' Except uses the default equality of BELVETECSurveyString and returns distinct elements.
        Dim stringsMinusTheStringsWeWantToDelete = surveyStringsList.Except(curBELVETECSurveyStringsToDelete)
        ' Offset strings are never queued here, so they survive unchanged.
        surveyStringsList = stringsMinusTheStringsWeWantToDelete.ToList

    End Sub

    ''' <summary>
    ''' Rebuilds the string list from the existing strings plus the given points, grouping by each
    ''' of a point's four stripped codes. Offset strings are set aside and appended unchanged. The
    ''' result is sorted by code, with point lists reordered by point number where required.
    ''' </summary>
    Public Sub computeSurveyStrings(pointsToBeComputed As List(Of BELVETECCogoPoint), curSurveyStringSetTable As BELVETECSurveyStringSetTable, Optional reOrderByPointNumber As Boolean = True)
        Dim reOrderByPointNumberBasedOnNewStrings As Boolean = False

        Dim tmpSurveyStringList As New List(Of BELVETECSurveyString)
        Dim surveyStringsDict As New Dictionary(Of String, BELVETECSurveyString)

        ' Once strings already exist, new strings are always ordered by point number, whatever
        ' reOrderByPointNumber says.
        If surveyStringsList.Count > 0 Then reOrderByPointNumberBasedOnNewStrings = True

        For Each curSurveyString In surveyStringsList
            If Not curSurveyString.IsOffsetString Then
                ' Dictionary.Add throws on a repeated key, so existing non-offset strings must
                ' have distinct codes.
                surveyStringsDict.Add(curSurveyString.Code, curSurveyString)
                curSurveyString.IsNewSurveyString = False

            Else
                curSurveyString.IsNewSurveyString = False
                tmpSurveyStringList.Add(curSurveyString)
            End If


        Next

        For Each curPoint In pointsToBeComputed
            Dim code As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.firstCode)
            Dim code2 As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.secondCode)
            Dim code3 As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.thirdCode)
            Dim code4 As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.fourthCode)

            Dim curStringStyle As BELVETECSurveyStringStyle = BELVETECCogoPointUtilities.returnSurveyStringStyleEntry(code, curSurveyStringSetTable)
            Dim curStringStyle2 As BELVETECSurveyStringStyle = BELVETECCogoPointUtilities.returnSurveyStringStyleEntry(code2, curSurveyStringSetTable)
            Dim curStringStyle3 As BELVETECSurveyStringStyle = BELVETECCogoPointUtilities.returnSurveyStringStyleEntry(code3, curSurveyStringSetTable)
            Dim curStringStyle4 As BELVETECSurveyStringStyle = BELVETECCogoPointUtilities.returnSurveyStringStyleEntry(code4, curSurveyStringSetTable)

            Dim canProcess As Boolean = True

            ' Each code slot is handled on its own: the string number is stored on the point, a
            ' number of 0 always skips the slot, and -9999 skips it only when the set table's
            ' OnlyProcessStringNumbers is set. Styles without breakline, 2D or 3D output are
            ' ignored.
            If Not curStringStyle Is Nothing Then
                canProcess = True
                curPoint.stringNumber = BELVETECCogoPointUtilities.returnStringNumber(curStringStyle.Code, curPoint.firstCode)
                If curPoint.stringNumber = 0 Then canProcess = False
                If curSurveyStringSetTable.OnlyProcessStringNumbers And curPoint.stringNumber = -9999 Then canProcess = False
                If canProcess Then


                    If curStringStyle.AddAsBreakline Or curStringStyle.Create2DLinework Or curStringStyle.Create3DLinework Then
                        addToSurveyStringsDict(curPoint, code, curSurveyStringSetTable, curStringStyle, surveyStringsDict)


                    End If
                End If
            End If
            ' The second to fourth codes repeat the first-code rules with their own string-number
            ' fields, so one point can join up to four strings.
            If Not curStringStyle2 Is Nothing Then
                canProcess = True
                curPoint.secondCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(curStringStyle2.Code, curPoint.secondCode)
                If curPoint.secondCodeStringNumber = 0 Then canProcess = False
                If curSurveyStringSetTable.OnlyProcessStringNumbers And curPoint.secondCodeStringNumber = -9999 Then canProcess = False
                If canProcess Then


                    If curStringStyle2.AddAsBreakline Or curStringStyle2.Create2DLinework Or curStringStyle2.Create3DLinework Then
                        addToSurveyStringsDict(curPoint, code2, curSurveyStringSetTable, curStringStyle2, surveyStringsDict)


                    End If
                End If
            End If
            If Not curStringStyle3 Is Nothing Then
                canProcess = True
                curPoint.thirdCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(curStringStyle3.Code, curPoint.thirdCode)
                If curPoint.thirdCodeStringNumber = 0 Then canProcess = False
                If curSurveyStringSetTable.OnlyProcessStringNumbers And curPoint.thirdCodeStringNumber = -9999 Then canProcess = False
                If canProcess Then

                    If curStringStyle3.AddAsBreakline Or curStringStyle3.Create2DLinework Or curStringStyle3.Create3DLinework Then
                        addToSurveyStringsDict(curPoint, code3, curSurveyStringSetTable, curStringStyle3, surveyStringsDict)


                    End If
                End If
            End If

            If Not curStringStyle4 Is Nothing Then
                canProcess = True
                curPoint.fourthCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(curStringStyle4.Code, curPoint.fourthCode)
                If curPoint.fourthCodeStringNumber = 0 Then canProcess = False
                If curSurveyStringSetTable.OnlyProcessStringNumbers And curPoint.fourthCodeStringNumber = -9999 Then canProcess = False
                If canProcess Then

                    If curStringStyle4.AddAsBreakline Or curStringStyle4.Create2DLinework Or curStringStyle4.Create3DLinework Then
                        addToSurveyStringsDict(curPoint, code4, curSurveyStringSetTable, curStringStyle4, surveyStringsDict)


                    End If
                End If
            End If


        Next

        ' The dictionary's strings come first and offset strings after them, before the final sort
        ' by code.
        surveyStringsList = surveyStringsDict.Values.ToList
        surveyStringsList.AddRange(tmpSurveyStringList)

        Dim arrayIndexesWithError As New List(Of Integer)
        arrayIndexesWithError.Sort()

        For Each curSurveyString In surveyStringsList
            Dim reOrderByPointNumberOnThisString = reOrderByPointNumber
            If curSurveyString.IsNewSurveyString And reOrderByPointNumberBasedOnNewStrings Then reOrderByPointNumberOnThisString = True
            If reOrderByPointNumberOnThisString Then
                Try
                    ' OrderBy is stable, so points sharing a number keep their existing relative
                    ' order.
                    curSurveyString.PointList = curSurveyString.PointList.OrderBy(Function(x) x.pointNumber).ToList
                Catch ex As Autodesk.AutoCAD.Runtime.Exception

                End Try

            End If

        Next



        ' The final order is by code using the default string comparer.
        surveyStringsList = surveyStringsList.OrderBy(Function(x) x.Code).ToList
    End Sub

    ''' <summary>
    ''' Rebuilds pointList and surfacePointList and numbers surface points in order. Points excluded
    ''' from the surface through either parameter slot get no new surfaceIndex and keep any old
    ''' value. For members A, B (excluded) and C, A gets 0 and C gets 1. Civil 3D groups re-read
    ''' Civil 3D first and build a surface list only when used for stringing.
    ''' </summary>
    Private Sub updatePointLists()
        If Not isCivil3D Then
            pointList.Clear()
            surfacePointList.Clear()
            Dim idx As Integer = 0
            For Each curPoint In BELVETECCogoPointManager.pointList
                ' Civil 3D points are left out even if they carry this group's GUID; those are
                ' handled only through the Civil 3D branch.
                If curPoint.pointGroupGUIDS.Contains(Me.GUID) And Not curPoint.isCivil3D Then
                    Me.pointList.Add(curPoint)
                    Dim addToSurfacePList As Boolean = True
                    If curPoint.pointParameter1 = BELVETECEnums.cogoPointParameter.surfaceExclude Then addToSurfacePList = False
                    If curPoint.pointParameter2 = BELVETECEnums.cogoPointParameter.surfaceExclude Then addToSurfacePList = False
                    If addToSurfacePList Then
                        surfacePointList.Add(curPoint.pointDetails.clone)
                        curPoint.surfaceIndex = idx
                        idx += 1
                    End If

                End If
            Next
        Else
            If isCivil3D Then
                updatePointsFromCivil3D()
                updateCivil3DPointNaming()
                If isUsedForCivil3DStringing Then
                    surfacePointList.Clear()
                    Dim idx As Integer = 0
                    For Each curPoint In Me.pointList
                        Dim addToSurfacePList As Boolean = True
                        If curPoint.pointParameter1 = BELVETECEnums.cogoPointParameter.surfaceExclude Then addToSurfacePList = False
                        If curPoint.pointParameter2 = BELVETECEnums.cogoPointParameter.surfaceExclude Then addToSurfacePList = False
                        If addToSurfacePList Then
                            surfacePointList.Add(curPoint.pointDetails.clone)
                            curPoint.surfaceIndex = idx
                            idx += 1
                        End If
                    Next
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds or updates the group's surface. For Civil 3D stringing groups it sends breaklines,
    ''' either as an FLT file or as feature lines; for other groups it builds a LANTERIX surface
    ''' from surfacePointList and index breaklines. Civil 3D groups ignore createSurface, while
    ''' other groups need it or forceRebuild.
    ''' </summary>
    Public Sub buildSurface(Optional forceRebuild As Boolean = False)
        If isCivil3D And surfaceName = "" Then Exit Sub
        Dim canContinue As Boolean = createSurface
        If forceRebuild Then
            canContinue = True
        End If
        If Not isCivil3D And Not canContinue Then Exit Sub
        Dim newSurface As Boolean
        ' Must run before any breakline call, since it resets surfacePointList and the
        ' surfaceIndex values those calls depend on.
        updatePointLists()


        If isCivil3D And isUsedForCivil3DStringing Then
            If surfaceName <> "" Then

                If useBreaklineFile Then
                    Dim fPath As String = zdat.filePaths.datafolder & surfaceName & ".flt"
                    createFLTFile(fPath)
                    addFLTFileToSurface(surfaceName, fPath)
                Else
                    Dim isUpdatingSurface As Boolean = False
                    Dim surveyStringsWithEditedPoints As List(Of BELVETECSurveyString)
                    Dim breaklinesAsStrings As List(Of featureLine)

                    ' When edited points are pending and nothing was erased, only strings touching
                    ' those points are sent, as an update; otherwise every breakline string is
                    ' sent.
                    If ardLibraries.AJEBC3DCogoPointUtils.editedPointsList.Count > 0 And ardLibraries.AJEBC3DCogoPointUtils.cogoPointErased = False Then

                        surveyStringsWithEditedPoints = getEditedSurveyStrings(ardLibraries.AJEBC3DCogoPointUtils.editedPointsList)
                        breaklinesAsStrings = Me.getBreaklinesAsStrings(True, surveyStringsWithEditedPoints)
                        isUpdatingSurface = True

                    Else
                        breaklinesAsStrings = Me.getBreaklinesAsStrings(True)

                    End If


                    If Not breaklinesAsStrings Is Nothing Then addBreakslinesToSurface(surfaceName, breaklinesAsStrings, isUpdatingSurface)
                End If

            End If
            ' The pending edit list and erase flag are cleared after each pass, whichever route
            ' was taken.
            AJEBC3DCogoPointUtils.editedPointsList.Clear()
            AJEBC3DCogoPointUtils.cogoPointErased = False
        End If

        If Not isCivil3D Then
            If canContinue And surfaceName <> "" Then

                Dim breaklines As List(Of breakline) = getBreaklines()
                If Not breaklines Is Nothing Then
                    If breaklines.Count = 0 Then
                        breaklines.Add(New breakline(0, 0)) 'add a dummy breakline
                    End If
                End If
                ' At least three points are needed, the fewest that form a triangle; with fewer,
                ' no surface call is made.
                If surfacePointList.Count > 2 Then LANTERIXApi.Utilities.CreateLANTERIXSurface("", surfaceName, surfacePointList, True, False, newSurface, "Standard", Nothing, breaklines, Nothing)
            End If
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Re-evaluates membership and refreshes everything that depends on it. The group GUID is
    ''' cleared from all points, added by the include pass and then removed by the exclude pass, so
    ''' exclusion wins. For example, a point matching include "Code Equals KERB" and exclude
    ''' "Elevation Greater than 100" with Z 105 ends outside the group. Lists, surface, grid and the
    ''' string manager follow in that order.
    ''' </summary>
    Public Sub update(Optional curDGV As DataGridView = Nothing, Optional buildSurface As Boolean = True)
        updateHasBeenRun = True

        clearPointGroupFromPoints()


        For Each pnt In BELVETECCogoPointManager.pointList
            ' Several matching include entries can add the GUID more than once; the exclude pass
            ' and clearPointGroupFromPoints remove every copy.
            If Not pnt.isCivil3D Then checkIncludePoint(pnt)
        Next

        For Each pnt In BELVETECCogoPointManager.pointList
            If Not pnt.isCivil3D Then checkExcludePoint(pnt)
        Next

        updatePointLists()

        ' Unlike buildSurface, the non-Civil 3D branch below also requires createSurface, and
        ' surfaces are built only when buildSurface is True.
        If buildSurface And isCivil3D And isUsedForCivil3DStringing Then
            If surfaceName <> "" Then

                If Me.useBreaklineFile Then
                    Dim fPath As String = zdat.filePaths.datafolder & surfaceName & ".flt"
                    createFLTFile(fPath)
                    addFLTFileToSurface(surfaceName, fPath)
                Else
                    Dim isUpdatingSurface As Boolean = False
                    Dim surveyStringsWithEditedPoints As List(Of BELVETECSurveyString)
                    Dim breaklinesAsStrings As List(Of featureLine)

                    If ardLibraries.AJEBC3DCogoPointUtils.editedPointsList.Count > 0 And ardLibraries.AJEBC3DCogoPointUtils.cogoPointErased = False Then

                        surveyStringsWithEditedPoints = getEditedSurveyStrings(ardLibraries.AJEBC3DCogoPointUtils.editedPointsList)
                        breaklinesAsStrings = getBreaklinesAsStrings(True, surveyStringsWithEditedPoints)
                        isUpdatingSurface = True

                    Else
                        breaklinesAsStrings = getBreaklinesAsStrings(True)

                    End If

                    If Not breaklinesAsStrings Is Nothing Then addBreakslinesToSurface(surfaceName, breaklinesAsStrings, isUpdatingSurface)
                End If

            End If
            AJEBC3DCogoPointUtils.editedPointsList.Clear()
            AJEBC3DCogoPointUtils.cogoPointErased = False
        End If

        If buildSurface And Not isCivil3D Then
            If createSurface And surfaceName <> "" Then

                Dim breaklines As List(Of breakline) = getBreaklines()
                If Not breaklines Is Nothing Then
                    If breaklines.Count = 0 Then
                        breaklines.Add(New breakline(0, 0)) 'add a dummy breakline
                    End If
                End If
                If surfacePointList.Count > 2 Then LANTERIXApi.Utilities.CreateLANTERIXSurface("", surfaceName, surfacePointList, True, False, False, "Standard", Nothing, breaklines, Nothing)

            End If
        End If

        If curDGV IsNot Nothing Then
            refreshDGV(curDGV)
        End If

        ' The string manager is pointed at this group only when StringTheory is loaded.
        If BELVETECStringTheoryLoader.IsStringTheoryLoaded Then
            SurveyStringManager.curPointGroup = Me
        End If
    End Sub

    ''' <summary>
    ''' Returns each string that holds at least one of the given point numbers, once per string.
    ''' Point numbers are matched in their string form, e.g. 1024 matches "1024".
    ''' </summary>
    Public Function getEditedSurveyStrings(c3DPointNumbers As List(Of String)) As List(Of BELVETECSurveyString)
        Dim editedSurveyStrings As New List(Of BELVETECSurveyString)
        For Each curSurveyString In surveyStringsList
            For Each curPoint In curSurveyString.PointList
                If c3DPointNumbers.Contains(curPoint.pointNumber) Then
                    editedSurveyStrings.Add(curSurveyString)
                    Exit For
                End If
            Next
        Next
        Return editedSurveyStrings
    End Function
    ''' <summary>
    ''' Turns every segment of breakline-styled strings into a pair of indices into
    ''' surfacePointList. ARC, TANGENT and RECTANGLE vertices are appended as new surface points
    ''' under the string's stripped code. Other vertices carry a point GUID and reuse that point's
    ''' surfaceIndex unless the point is unknown or the string is an offset string, in which case
    ''' they are appended too. Any exception returns the pairs built so far.
    ''' </summary>
    Public Function getBreaklines() As List(Of breakline)
        Dim returnList As New List(Of breakline)
        Try

            For Each s In surveyStringsList
                If Not s.SurveyStringStyle Is Nothing Then
                    If s.SurveyStringStyle.AddAsBreakline Then
                        ' A vertex shared by two segments is resolved twice. For instance, an ARC
                        ' between points with surfaceIndex 4 and 7, at list size 50, gives pairs
                        ' (4,50) and (51,7).
                        For i = 0 To s.DrawPoints.Count - 2
                            Dim p1 As point = s.DrawPoints(i)
                            Dim p2 As point = s.DrawPoints(i + 1)
                            Dim iPoint1 As Integer = -9999
                            Dim iPoint2 As Integer = -9999
                            Dim createPointInList1 As Boolean = True
                            Dim createPointInList2 As Boolean = True

                            If p1.code = "ARC" Then
                                iPoint1 = surfacePointList.Count
                                Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(s.Code)
                                surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, codeString))
                                createPointInList1 = False
                            End If

                            If p1.code = "TANGENT" Then
                                iPoint1 = surfacePointList.Count
                                Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(s.Code)
                                surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, codeString))
                                createPointInList1 = False
                            End If

                            If p1.code = "RECTANGLE" Then
                                iPoint1 = surfacePointList.Count
                                Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(s.Code)
                                surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, codeString))
                                createPointInList1 = False
                            End If


                            If createPointInList1 Then
                                Dim curP1 = BELVETECCogoPointManager.returnPointGUID(p1.code)

                                If curP1 Is Nothing Or s.IsOffsetString Then
                                    iPoint1 = surfacePointList.Count
                                    Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(p1.code)
                                    surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, codeString))

                                Else
                                    iPoint1 = curP1.surfaceIndex
                                End If

                            End If

                            If p2.code = "ARC" Then
                                iPoint2 = surfacePointList.Count
                                Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(s.Code)
                                surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, codeString))
                                createPointInList2 = False
                            End If

                            If p2.code = "TANGENT" Then
                                iPoint2 = surfacePointList.Count
                                Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(s.Code)
                                surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, codeString))
                                createPointInList2 = False
                            End If

                            If p2.code = "RECTANGLE" Then
                                iPoint2 = surfacePointList.Count
                                Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(s.Code)
                                surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, codeString))
                                createPointInList2 = False
                            End If


                            If createPointInList2 Then
                                Dim curP2 = BELVETECCogoPointManager.returnPointGUID(p2.code)

                                If curP2 Is Nothing Or s.IsOffsetString Then
                                    iPoint2 = surfacePointList.Count
                                    Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(p2.code)
                                    surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, codeString))

                                Else
                                    iPoint2 = curP2.surfaceIndex
                                End If

                            End If


                            If iPoint1 <> -9999 And iPoint2 <> -9999 Then


                                Dim myBreakline As New breakline(iPoint1, iPoint2)

                                returnList.Add(myBreakline)
                            End If

                        Next
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

        Return returnList
    End Function
    '' Function to get breaklines as a list of feature lines from the points and survey strings
    Public Function getBreaklinesAsStrings(Optional retrieveAllBreaklines As Boolean = False, Optional surveyStrings As List(Of BELVETECSurveyString) = Nothing) As List(Of featureLine)
        If surveyStrings Is Nothing Then surveyStrings = Me.surveyStringsList
        Dim returnList As New List(Of featureLine)
        ' The marker is the parameter symbol followed by the surface-exclude parameter text; a
        ' vertex code containing it excludes the whole segment.
        Dim skipCodeString As String = BELVETECCogoPointManager.pointParameters.symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.surfaceExclude)

        Try

            For Each s In surveyStrings
                Dim buildSurveyString As Boolean = False
                If s.RequiresRedraw Or s.IsNewSurveyString Then buildSurveyString = True
                If retrieveAllBreaklines Then buildSurveyString = True
                Dim myFeatureLine As New featureLine(s.Code)
                If s.SurveyStringStyle.AddAsBreakline And buildSurveyString Then

                    For i = 0 To s.DrawPoints.Count - 2
                        Dim p1 As point = s.DrawPoints(i)
                        Dim p2 As point = s.DrawPoints(i + 1)
                        Dim iPoint1 As Integer = -9999
                        Dim iPoint2 As Integer = -9999
                        Dim createPointInList1 As Boolean = True
                        Dim createPointInList2 As Boolean = True
                        If p1.code.Contains(skipCodeString) Or p2.code.Contains(skipCodeString) Then
                            Continue For
                        End If

                        If p1.code = "ARC" Then
                            iPoint1 = surfacePointList.Count
                            surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, s.Code))
                            createPointInList1 = False
                        End If

                        If p1.code = "TANGENT" Then
                            iPoint1 = surfacePointList.Count
                            surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, s.Code))
                            createPointInList1 = False
                        End If

                        If p1.code = "RECTANGLE" Then
                            iPoint1 = surfacePointList.Count
                            surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, s.Code))
                            createPointInList1 = False
                        End If


                        If createPointInList1 Then
                            Dim curP1 = BELVETECCogoPointManager.returnPointGUID(p1.code)
                            iPoint1 = curP1.surfaceIndex

                        End If

                        If p2.code = "ARC" Then
                            iPoint2 = surfacePointList.Count
                            surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, s.Code))
                            createPointInList2 = False
                        End If

                        If p2.code = "TANGENT" Then
                            iPoint2 = surfacePointList.Count
                            surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, s.Code))
                            createPointInList2 = False
                        End If

                        If p2.code = "RECTANGLE" Then
                            iPoint2 = surfacePointList.Count
                            surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, s.Code))
                            createPointInList2 = False
                        End If


                        If createPointInList2 Then
                            Dim curP2 = BELVETECCogoPointManager.returnPointGUID(p2.code)
                            iPoint2 = curP2.surfaceIndex

                        End If


                        If iPoint1 <> -9999 And iPoint2 <> -9999 Then
                            Try
                                ' Both ends of every segment are added, so interior vertices
                                ' appear twice, e.g. three vertices give four entries.
                                myFeatureLine.pointList.Add(surfacePointList(iPoint1))
                                myFeatureLine.pointList.Add(surfacePointList(iPoint2))
                            Catch ex As Autodesk.AutoCAD.Runtime.Exception

                            End Try

                        End If

                    Next
                    ' A string whose segments were all skipped still yields an empty feature line.
                    returnList.Add(myFeatureLine)
                End If
            Next
        Catch ex As Exception

        End Try

        Return returnList
    End Function

    ''' <summary>
    ''' Writes a breakline text file after a comment header. Each run of usable segments starts with
    ''' an "S" line holding the first vertex and the string code, followed by plain "X Y Z" lines,
    ''' two per segment. A skipped segment resets the flag, so the next usable segment starts a new
    ''' "S" run. Vertices are resolved to surfacePointList indices as in getBreaklines, which grows
    ''' that list too.
    ''' </summary>
    Public Sub createFLTFile(fileName As String)
        Try
            Dim skipCodeString As String = BELVETECCogoPointManager.pointParameters.symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.surfaceExclude)

            ' Using closes the file even when a write fails; numbers are written with the current
            ' culture's format.
            Using writer As New System.IO.StreamWriter(fileName)
                writer.WriteLine("# Breakline file created by Civil Site Design")

                For Each curSurveyString In surveyStringsList
                    Dim canCreatePointInSurface As Boolean = True
                    If Not curSurveyString.SurveyStringStyle Is Nothing Then
                        If curSurveyString.SurveyStringStyle.AddAsBreakline = True Then
                            For i = 0 To curSurveyString.DrawPoints.Count - 2
                                Try
                                    Dim p1 As point = curSurveyString.DrawPoints(i)
                                    Dim p2 As point = curSurveyString.DrawPoints(i + 1)
                                    If p1.code.Contains(skipCodeString) Or p2.code.Contains(skipCodeString) Then
                                        canCreatePointInSurface = True
                                        Continue For
                                    End If
                                    Dim iPoint1 As Integer = -9999
                                    Dim iPoint2 As Integer = -9999
                                    Dim createPointInList1 As Boolean = True
                                    Dim createPointInList2 As Boolean = True

                                    If p1.code = "ARC" Then
                                        iPoint1 = surfacePointList.Count
                                        Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curSurveyString.Code)
                                        surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, codeString))
                                        createPointInList1 = False
                                    End If

                                    If p1.code = "TANGENT" Then
                                        iPoint1 = surfacePointList.Count
                                        Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curSurveyString.Code)
                                        surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, codeString))
                                        createPointInList1 = False
                                    End If

                                    If p1.code = "RECTANGLE" Then
                                        iPoint1 = surfacePointList.Count
                                        Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curSurveyString.Code)
                                        surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, codeString))
                                        createPointInList1 = False
                                    End If


                                    If createPointInList1 Then
                                        Dim curP1 = BELVETECCogoPointManager.returnPointGUID(p1.code)

                                        If curP1 Is Nothing Or curSurveyString.IsOffsetString Then
                                            iPoint1 = surfacePointList.Count
                                            Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(p1.code)
                                            surfacePointList.Add(New point(p1.X, p1.Y, p1.Z, codeString))

                                        Else
                                            iPoint1 = curP1.surfaceIndex
                                        End If

                                    End If

                                    If p2.code = "ARC" Then
                                        iPoint2 = surfacePointList.Count
                                        Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curSurveyString.Code)
                                        surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, codeString))
                                        createPointInList2 = False
                                    End If

                                    If p2.code = "TANGENT" Then
                                        iPoint2 = surfacePointList.Count
                                        Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curSurveyString.Code)
                                        surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, codeString))
                                        createPointInList2 = False
                                    End If

                                    If p2.code = "RECTANGLE" Then
                                        iPoint2 = surfacePointList.Count
                                        Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curSurveyString.Code)
                                        surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, codeString))
                                        createPointInList2 = False
                                    End If


                                    If createPointInList2 Then
                                        Dim curP2 = BELVETECCogoPointManager.returnPointGUID(p2.code)

                                        If curP2 Is Nothing Or curSurveyString.IsOffsetString Then
                                            iPoint2 = surfacePointList.Count
                                            Dim codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(p2.code)
                                            surfacePointList.Add(New point(p2.X, p2.Y, p2.Z, codeString))

                                        Else
                                            iPoint2 = curP2.surfaceIndex
                                        End If

                                    End If


                                    If iPoint1 <> -9999 And iPoint2 <> -9999 Then

                                        Try

                                            If canCreatePointInSurface Then
                                                canCreatePointInSurface = False
                                                'First breakline here
                                                Dim point1X As Double = Me.surfacePointList(iPoint1).X
                                                Dim point1Y As Double = Me.surfacePointList(iPoint1).Y
                                                Dim point1Z As Double = Me.surfacePointList(iPoint1).Z
                                                Dim point2X As Double = Me.surfacePointList(iPoint2).X
                                                Dim point2Y As Double = Me.surfacePointList(iPoint2).Y
                                                Dim point2Z As Double = Me.surfacePointList(iPoint2).Z

                                                ' For example, a kerb run begins "S100.5 200.25 12.3
                                                ' KERB" followed by the segment's second vertex on
                                                ' its own line.
                                                writer.WriteLine("S" & point1X & " " & point1Y & " " & point1Z & " " & curSurveyString.Code)
                                                writer.WriteLine(point2X & " " & point2Y & " " & point2Z)
                                            Else
                                                Dim point1X As Double = Me.surfacePointList(iPoint1).X
                                                Dim point1Y As Double = Me.surfacePointList(iPoint1).Y
                                                Dim point1Z As Double = Me.surfacePointList(iPoint1).Z
                                                Dim point2X As Double = Me.surfacePointList(iPoint2).X
                                                Dim point2Y As Double = Me.surfacePointList(iPoint2).Y
                                                Dim point2Z As Double = Me.surfacePointList(iPoint2).Z

                                                writer.WriteLine(point1X & " " & point1Y & " " & point1Z)
                                                writer.WriteLine(point2X & " " & point2Y & " " & point2Z)
                                            End If


                                        Catch ex As Exception

                                        End Try



                                    End If
                                Catch ex As Exception

                                End Try


                            Next
                        End If
                    End If


                Next
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Joins "_" plus each cell's value, e.g. cells 12 and "KERB" give "_12_KERB". The string
    ''' starts as Nothing, which &amp; treats as empty.
    ''' </summary>
    Public Function returnRowID(curRow As DataGridViewRow) As String
        Dim curStr As String
        For Each cell As DataGridViewCell In curRow.Cells
            curStr &= "_" & cell.Value
        Next
        Return curStr
    End Function

    ''' <summary>
    ''' Matches on the row Tag, which refreshDGV sets to the point GUID.
    ''' </summary>
    Public Function returnCOGOPoint(curRow As DataGridViewRow) As BELVETECCogoPoint
        Dim curRowID As String = returnRowID(curRow)
        For Each p In pointList
            If p.GUID = curRow.Tag Then Return p
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first member with that number; refreshDGV highlights numbers that occur more
    ''' than once.
    ''' </summary>
    Public Function returnCOGOPoint(pointNumber As Long) As BELVETECCogoPoint

        For Each p In pointList
            If p.pointNumber = pointNumber Then Return p
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Matches the rowID that refreshDGV builds from the displayed cell values.
    ''' </summary>
    Public Function returnCOGOPoint(rowID As String) As BELVETECCogoPoint
        For Each p In pointList
            If p.rowID = rowID Then Return p
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Refills the grid from pointList, either with one column per displayed property or with a
    ''' fixed eight-column layout. Every row is tagged with the point GUID, and every point gets a
    ''' rowID made of "_" plus each shown value. The second and later occurrences of a point number
    ''' are shaded light blue, while the first stays white.
    ''' </summary>
    Private Sub refreshDGV(ByRef curDGV As DataGridView)
        curDGV.Rows.Clear()
        If usePropertyList Then
            curDGV.Columns.Clear()

            For Each prop In propertyList
                If prop.displayName <> "" Then
                    ' The column name is the property name, which returnFormattedString uses to
                    ' pick each value; properties with no display name get no column.
                    curDGV.Columns.Add(prop.propertyName, prop.displayName)
                End If
            Next

            If curDGV.Columns.Count > 0 Then
                Dim pointNumbers As New List(Of Long)
                For Each curPoint In pointList
                    Dim hasDuplicate As Boolean = False
                    If pointNumbers.Contains(curPoint.pointNumber) Then
                        hasDuplicate = True
                    Else
                        pointNumbers.Add(curPoint.pointNumber)
                    End If
                    curPoint.rowID = ""
                    curDGV.Rows.Add()
                    Dim curRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
                    curRow.Tag = curPoint.GUID

                    For i As Integer = 0 To curDGV.Columns.Count - 1
                        curRow.Cells(i).Value = curPoint.style.returnFormattedString(curDGV.Columns(i).Name, True)
                        curRow.Cells(i).ReadOnly = True
                        If curDGV.Columns(i).Name = "Point Number" Then
                            If hasDuplicate Then
                                curRow.Cells(i).Style.BackColor = Color.LightBlue
                            Else
                                curRow.Cells(i).Style.BackColor = Color.White
                            End If
                        End If
                        curPoint.rowID &= "_" & curRow.Cells(i).Value
                    Next
                Next

            End If
        Else
            curDGV.Columns.Clear()

            curDGV.Columns.Add("Number", "Number")
            curDGV.Columns.Add("X", "X")
            curDGV.Columns.Add("Y", "Y")
            curDGV.Columns.Add("Elevation", "Elevation")
            curDGV.Columns.Add("Code", "Code")
            curDGV.Columns.Add("Layer", "Layer")
            curDGV.Columns.Add("Style", "Style")
            curDGV.Columns.Add("Format", "Format")

            Dim pointNumbers As New List(Of Long)
            For Each curPoint In pointList
                Dim hasDuplicate As Boolean = False
                If pointNumbers.Contains(curPoint.pointNumber) Then
                    hasDuplicate = True
                Else
                    pointNumbers.Add(curPoint.pointNumber)
                End If
                curDGV.Rows.Add()
                curPoint.rowID = ""
                Dim curRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
                curRow.Tag = curPoint.GUID
                curRow.Cells(0).Value = curPoint.pointNumber
                curRow.Cells(0).ReadOnly = True
                curPoint.rowID &= "_" & curRow.Cells(0).Value
                If hasDuplicate Then
                    curRow.Cells(0).Style.BackColor = Color.LightBlue
                Else
                    curRow.Cells(0).Style.BackColor = Color.White
                End If

                curRow.Cells(1).Value = curPoint.style.returnFormattedString("X", True)
                curRow.Cells(1).ReadOnly = True
                curPoint.rowID &= "_" & curRow.Cells(1).Value

                curRow.Cells(2).Value = curPoint.style.returnFormattedString("Y", True)
                curRow.Cells(2).ReadOnly = True
                curPoint.rowID &= "_" & curRow.Cells(2).Value

                curRow.Cells(3).Value = curPoint.style.returnFormattedString("Elevation", True)
                curRow.Cells(3).ReadOnly = True
                curPoint.rowID &= "_" & curRow.Cells(3).Value

                curRow.Cells(4).Value = curPoint.pointDetails.code
                curRow.Cells(4).ReadOnly = True
                curPoint.rowID &= "_" & curRow.Cells(4).Value

                ' The Layer column shows the override layer when one is set, otherwise the style's
                ' layer.
                If curPoint.overrideLayer Then
                    curRow.Cells(5).Value = curPoint.overrideLayerName
                    curRow.Cells(5).ReadOnly = True
                    curPoint.rowID &= "_" & curRow.Cells(5).Value
                Else
                    curRow.Cells(5).Value = curPoint.style.layerName
                    curRow.Cells(5).ReadOnly = True
                    curPoint.rowID &= "_" & curRow.Cells(5).Value
                End If
                ' The Style and Format cells are filled only when present, so the rowID then lacks
                ' those parts.
                If Not curPoint.style Is Nothing Then
                    curRow.Cells(6).Value = curPoint.style.styleName
                    curRow.Cells(6).ReadOnly = True
                    curPoint.rowID &= "_" & curRow.Cells(6).Value
                End If
                If Not curPoint.codeFormat Is Nothing Then
                    curRow.Cells(7).Value = curPoint.codeFormat.name
                    curRow.Cells(7).ReadOnly = True
                    curPoint.rowID &= "_" & curRow.Cells(7).Value
                End If

            Next

        End If
    End Sub

#Region "Filter Point Groups"
    ''' <summary>
    ''' Any matching exclude entry removes this group's GUID from the point. Matches are collected
    ''' first because removing from pointGroupGUIDS while For Each enumerates it would throw.
    ''' </summary>
    Private Sub checkExcludePoint(ByRef curPoint As BELVETECCogoPoint)
        Dim releaseGroupGUIDs As New List(Of String)

        For Each curEntry In excludeFilters.entries
            Dim curValue As String = BELVETECCogoPointUtilities.returnValue(curEntry.propertyName, curPoint, Me)
            If doesValueMeetsCondition(curValue, curEntry, curPoint) Then
                For Each pointGroupGUID In curPoint.pointGroupGUIDS
                    If GUID = pointGroupGUID Then
                        releaseGroupGUIDs.Add(GUID)
                    End If
                Next
            End If
        Next

        For Each curGUID In releaseGroupGUIDs
            curPoint.pointGroupGUIDS.Remove(curGUID)
        Next
    End Sub

    ''' <summary>
    ''' Adds the GUID once for each matching include entry (entries are ORed); includeAllPoints adds
    ''' it once and stops.
    ''' </summary>
    Private Sub checkIncludePoint(ByRef curPoint As BELVETECCogoPoint)
        If includeAllPoints Then
            curPoint.pointGroupGUIDS.Add(GUID)
            Exit Sub
        End If
        For Each curEntry In includeFilters.entries
            Dim curValue As String = BELVETECCogoPointUtilities.returnValue(curEntry.propertyName, curPoint, Me)
            If doesValueMeetsCondition(curValue, curEntry, curPoint) Then
                curPoint.pointGroupGUIDS.Add(GUID)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Tests a value against one filter entry. The test is numeric only when the value, value1 and
    ''' any non-empty value2 all parse as numbers. "Greater than" and "Less than" include equality,
    ''' and "Between" includes both ends, so Between 10 and 20 matches 10 and 20. Non-numeric values
    ''' fail every non-Equals type, and an unknown type returns False.
    ''' </summary>
    Private Function doesValueMeetsCondition(curValue As String, curEntry As BELVETECPointFilterEntry, Optional curPoint As BELVETECCogoPoint = Nothing) As Boolean
        Dim isNumber As Boolean = IsNumeric(curValue)
        If isNumber Then isNumber = IsNumeric(curEntry.value1)
        If isNumber And curEntry.value2 <> "" Then isNumber = IsNumeric(curEntry.value2)
        If curEntry.type = "Equals" Then
            ' "Point Group" tests membership in the named group's current pointList, so the result
            ' depends on that group's last update; an unknown group falls through to the ordinary
            ' comparison.
            If curEntry.propertyName = "Point Group" Then
                Dim pointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(curEntry.value1)
                If pointGroup IsNot Nothing And curPoint IsNot Nothing Then
                    If pointGroup.pointList.Contains(curPoint) Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
            If isNumber Then
                ' The numeric Equals test compares the texts, so "5.0" does not match "5".
                If curValue = curEntry.value1 Then
                    Return True
                Else
                    Return False
                End If

            Else
                Return BELVETECCogoPointUtilities.doStringsEqual(curEntry.value1, curValue)
            End If

        Else
            If isNumber Then
                If curEntry.type = "Greater than" Then
                    If CDbl(curValue) >= CDbl(curEntry.value1) Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf curEntry.type = "Less than" Then
                    If CDbl(curValue) <= CDbl(curEntry.value1) Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf curEntry.type = "Between" Then
                    If CDbl(curValue) >= CDbl(curEntry.value1) And CDbl(curValue) <= CDbl(curEntry.value2) Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Else
                Return False
            End If

        End If
    End Function

    ''' <summary>
    ''' Strips this group's GUID, every copy of it, from every point in the shared list, collecting
    ''' first so the collection is not changed during enumeration.
    ''' </summary>
    Public Sub clearPointGroupFromPoints()
        Try
            For Each curPoint In BELVETECCogoPointManager.pointList
                Dim releaseGroupGUIDs As New List(Of String)
                For Each pointGroupGUID In curPoint.pointGroupGUIDS
                    If GUID = pointGroupGUID Then
                        releaseGroupGUIDs.Add(GUID)
                    End If
                Next
                For Each curGUID In releaseGroupGUIDs
                    curPoint.pointGroupGUIDS.Remove(curGUID)
                Next
            Next
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Copies the settings and both filter sets into the form's controls.
    ''' </summary>
    Public Sub setToForm(ByRef curForm As AJEBfrmCogoPointGroups)
        curForm.txtName.Text = Me.name
        curForm.txtSurfaceName.Text = Me.surfaceName
        curForm.chkCreateSurface.Checked = Me.createSurface
        curForm.chkIncludeAllPoints.Checked = Me.includeAllPoints
        curForm.chkUsePropertyList.Checked = Me.usePropertyList
        curForm.chkShowPoints.Checked = Me.showPoints
        curForm.chkSymbolOnly.Checked = Me.symbolOnly
        populateFilterData(curForm.dgvIncludeConditions, Me.includeFilters)
        populateFilterData(curForm.dgvExcludeConditions, Me.excludeFilters)
    End Sub

    ''' <summary>
    ''' Reads the settings back and rebuilds both filter sets from their grids, replacing the
    ''' previous entries.
    ''' </summary>
    Public Sub setFromForm(curForm As AJEBfrmCogoPointGroups)
        Me.surfaceName = curForm.txtSurfaceName.Text
        Me.createSurface = curForm.chkCreateSurface.Checked
        Me.showPoints = curForm.chkShowPoints.Checked
        Me.symbolOnly = curForm.chkSymbolOnly.Checked
        Me.includeAllPoints = curForm.chkIncludeAllPoints.Checked
        Me.name = curForm.txtName.Text
        attainFilterData(curForm.dgvIncludeConditions, Me.includeFilters)
        attainFilterData(curForm.dgvExcludeConditions, Me.excludeFilters)
        Me.usePropertyList = curForm.chkUsePropertyList.Checked
    End Sub

    ''' <summary>
    ''' Replaces the entries with one per grid row, in row order, reading cells 0 to 3 as property,
    ''' type, value1 and value2.
    ''' </summary>
    Private Sub attainFilterData(curDGV As DataGridView, ByRef data As BELVETECPointFilter)
        data.entries.Clear()
        For Each curRow As DataGridViewRow In curDGV.Rows
            Dim curProperty As String = curRow.Cells(0).Value
            Dim curType As String = curRow.Cells(1).Value
            Dim curValue1 As String = curRow.Cells(2).Value
            Dim curValue2 As String = curRow.Cells(3).Value
            data.entries.Add(New BELVETECPointFilterEntry(curProperty, curType, curValue1, curValue2))
        Next
    End Sub

    ''' <summary>
    ''' Fills each row's combo cells with their choices before setting the values, so the stored
    ''' values appear among the items. Property choices come from propertyList only when
    ''' usePropertyList is set. Columns 0 and 1 must be combo-box columns for the casts to succeed.
    ''' </summary>
    Private Sub populateFilterData(ByRef curDGV As DataGridView, data As BELVETECPointFilter)
        curDGV.Rows.Clear()
        For Each entry In data.entries
            curDGV.Rows.Add()

            Dim curRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
            Dim propCell As DataGridViewComboBoxCell = curRow.Cells(0)
            Dim typeCell As DataGridViewComboBoxCell = curRow.Cells(1)
            If usePropertyList Then
                BELVETECPointGroupUtilities.populateProperty(propCell, Me.propertyList)
            Else
                BELVETECPointGroupUtilities.populateProperty(propCell, Nothing)
            End If


            BELVETECPointGroupUtilities.populateTypes(typeCell)
            curRow.Cells(0).Value = entry.propertyName
            curRow.Cells(1).Value = entry.type
            curRow.Cells(2).Value = entry.value1
            curRow.Cells(3).Value = entry.value2
        Next
    End Sub

End Class
