Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Xml
Imports Accord
Imports Accord.MachineLearning
Imports AecPropDataMgd
Imports ardLibraries
Imports LiteDB
Imports TermReplacer

''' <summary>
''' Reads the Reductions/Point elements of a job XML file, builds LiteDB table definitions from
''' feature attributes, and turns the points into COGO points with linked attribute records.
''' </summary>
Public Class JOBXMLReader


    ' LoadPoints returns a list of XMLPoint objects, including the ID of each point.
    Public Shared Function LoadPoints(filePath As String) As List(Of XMLPoint)
        ' Points are merged by trimmed Name, case-insensitively, so the list holds one entry per
        ' distinct name in file order. A point with no Name merges with other nameless points.
        Dim pointsList As New List(Of XMLPoint)
        Dim xmlDoc As XDocument = XDocument.Load(filePath)
        ' A file without a Reductions element yields an empty list.
        Dim pointElements = xmlDoc.Root.Element("Reductions")
        If pointElements IsNot Nothing Then
            For Each ptElem In pointElements.Elements("Point")
                Dim pt As New XMLPoint()

                ' Read required ID
                pt.ID = ptElem.Element("ID")?.Value

                ' Read Name: Note that the file stores a position suffix or additional info in the name.
                pt.Name = ptElem.Element("Name")?.Value?.Trim()

                ' Read Code
                pt.Code = ptElem.Element("Code")?.Value

                ' Read Grid
                Dim gridElem = ptElem.Element("Grid")
                ' Without a Grid element the point keeps 0 for North, East and Elevation.
                If gridElem IsNot Nothing Then
                    Dim northStr = gridElem.Element("North")?.Value
                    ' TryParse uses the current culture and leaves 0 when the value is missing or
                    ' unparsable, so such a point lands at 0 rather than being skipped.
                    Double.TryParse(northStr, pt.North)
                    Dim eastStr = gridElem.Element("East")?.Value
                    Double.TryParse(eastStr, pt.East)
                    Dim elevStr = gridElem.Element("Elevation")?.Value
                    Double.TryParse(elevStr, pt.Elevation)
                End If

                pt.Attributes = New Dictionary(Of String, String)()
                Dim featuresElem = ptElem.Element("Features")
                If featuresElem IsNot Nothing Then
                    ' Only the first Feature names the point's table, but the attributes below
                    ' come from every Feature.
                    Dim firstFeature = featuresElem.Element("Feature")
                    If firstFeature IsNot Nothing Then
                        Dim rawFeatureName = firstFeature.Attribute("Name")?.Value
                        ' Apply the processing function to the feature name
                        If Not String.IsNullOrEmpty(rawFeatureName) Then
                            pt.FeatureName = ProcessFeatureName(rawFeatureName)
                        End If
                    End If

                    ' Collect the attributes of all features:
                    For Each featureElem In featuresElem.Elements("Feature")
                        For Each attrElem In featureElem.Elements("Attribute")
                            Dim nameAttr As String = attrElem.Element("Name")?.Value
                            Dim valueAttr As String = attrElem.Element("Value")?.Value
                            If Not String.IsNullOrEmpty(nameAttr) Then
                                ' A later feature with the same attribute name overwrites the
                                ' earlier value. Keys are case-sensitive.
                                pt.Attributes(nameAttr) = valueAttr
                            End If
                        Next
                    Next
                End If

                ' Group points by name - merge if the point already exists in pointsList
                Dim existingPoint = pointsList.FirstOrDefault(Function(p) String.Equals(p.Name, pt.Name, StringComparison.OrdinalIgnoreCase))
                ' The first point of a given name wins. Later duplicates only fill keys that are
                ' missing or empty, and their ID, Code and coordinates are dropped.
                If existingPoint IsNot Nothing Then
                    ' Merge attributes (add or update different key-value pairs)
                    For Each kvp In pt.Attributes
                        If Not existingPoint.Attributes.ContainsKey(kvp.Key) OrElse String.IsNullOrEmpty(existingPoint.Attributes(kvp.Key)) Then
                            existingPoint.Attributes(kvp.Key) = kvp.Value
                        End If
                    Next
                    ' Merge the feature name if it is still empty
                    If String.IsNullOrEmpty(existingPoint.FeatureName) AndAlso Not String.IsNullOrEmpty(pt.FeatureName) Then
                        existingPoint.FeatureName = pt.FeatureName
                    End If
                Else
                    pointsList.Add(pt)
                End If
            Next
        End If

        Return pointsList
    End Function


    ' Process the raw feature name by splitting on spaces and removing trailing digits.
    Private Shared Function ProcessFeatureName(rawName As String) As String
        If String.IsNullOrEmpty(rawName) Then
            Return "UnknownFeature"
        End If
        ' If the entire feature name is numeric then prepend "F" to make a valid table name.
        If System.Text.RegularExpressions.Regex.IsMatch(rawName, "^\d+$") Then
            Return "F" & rawName
        Else
            ' Else, split on spaces and use the first word, removing trailing digits
            Dim parts As String() = rawName.Split(" "c)
            ' A leading space makes parts(0) empty, so the result can be an empty string.
            ' SetupFeatureTables skips that key.
            Dim baseName As String = parts(0)
            Return System.Text.RegularExpressions.Regex.Replace(baseName, "\d+$", "").Trim()
        End If
    End Function


    ' Before inserting points into LiteDB this function opens the Points.xml file,
    ' groups points by their Feature Name (using ProcessFeatureName), collects
    ' the union of attribute names for each feature, then creates or updates the corresponding
    ' feature (table) collection in the LiteDB database.
    Public Shared Sub SetupFeatureTables(filePath As String, connectionString As String)
        ' Load the XML file (Points.xml)
        Dim xmlDoc As XDocument = XDocument.Load(filePath)
        ' Build a dictionary with tableName as key and a HashSet of attribute names as value.
        Dim featureTables As New Dictionary(Of String, HashSet(Of String))()

        ' Loop through all Point elements in Reductions/Point
        Dim pointElements = xmlDoc.Root.Element("Reductions")
        ' Unlike LoadPoints, every Feature of a point contributes a table, not only the first.
        If Not pointElements Is Nothing Then
            For Each ptElem In pointElements.Elements("Point")
                Dim featuresElem = ptElem.Element("Features")
                If Not featuresElem Is Nothing Then
                    For Each featureElem In featuresElem.Elements("Feature")
                        Dim rawFeatureName = featureElem.Attribute("Name")?.Value
                        If Not String.IsNullOrEmpty(rawFeatureName) Then
                            Dim featureName As String = ProcessFeatureName(rawFeatureName)
                            ' Ensure the feature has an entry in the dictionary
                            If Not featureTables.ContainsKey(featureName) Then
                                featureTables.Add(featureName, New HashSet(Of String)())
                            End If
                            ' For every attribute in the feature, add its name to the set.
                            For Each attrElem In featureElem.Elements("Attribute")
                                Dim attrName = attrElem.Element("Name")?.Value
                                If Not String.IsNullOrEmpty(attrName) Then
                                    ' HashSet is case-sensitive here, so attribute names differing
                                    ' only in case become separate columns.
                                    featureTables(featureName).Add(attrName)
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        End If

        ' Now, create or update the LiteDB collections (tables) for each feature.
        Using liteDB As New LiteDatabase(connectionString)
            ' Each feature gets one TableDefinition in the Tables collection, keyed by its
            ' processed name.
            Dim tableDefinitions = liteDB.GetCollection(Of TableDefinition)("Tables")
            For Each fKey In featureTables.Keys
                ' If the feature name is an empty string, skip this iteration.
                If fKey = "" Then
                    ' Skip this iteration if the feature name is empty
                    Continue For
                End If
                ' Upsert on this _id replaces the whole stored definition, so columns from earlier
                ' files that this file lacks are not kept.
                Dim fDef As New TableDefinition With {._id = fKey, .TableName = fKey, .FieldValidatorFileName = ""}
                fDef.Columns.Clear()
                ' For each attribute name, create a new basic column definition.
                Dim atNameLoop As String
                For Each atName In featureTables(fKey)
                    atNameLoop = atName
                    Dim col As New ColumnDefinition With {
                    .ColumnName = atNameLoop,
                    .DataType = "TEXT",  ' Default to TEXT.
                    .Constraints = "",
                    .DefaultValue = "",
                    .FieldValidator = Nothing
                }
                    fDef.Columns.Add(col)
                Next
                ' Upsert the table definition into the Tables collection.
                tableDefinitions.Upsert(fDef)
            Next
        End Using
    End Sub


    ''' <summary>
    ''' Builds geometry points for the Civil 3D route. Point styles and code sets are not applied
    ''' here.
    ''' </summary>
    Public Shared Sub ImportPointsAsCivil3D(points As List(Of XMLPoint))
        Dim behaviorCounter As Integer = 0
        Dim numericNameFound As Boolean = False
        Dim cogoPoints As New List(Of BELVETECGeom.point)

        For Each pt In points
            ' Any exception drops that point silently and the loop goes on.
            Try
                Dim pointNum As Integer = 0
                ' Names that are not integers get 1, 2, 3... in order, which can repeat a numeric
                ' name: "A", "5", "B", "1" give 1, 5, 2, 1. The counter also advances for points
                ' later skipped.
                If Not Integer.TryParse(pt.Name, pointNum) Then
                    behaviorCounter += 1
                    pointNum = behaviorCounter
                Else
                    numericNameFound = True
                End If

                Dim northingVal As Double = pt.North
                Dim eastingVal As Double = pt.East
                Dim elevationVal As Double = pt.Elevation
                Dim pointcodestring As String = pt.Code
                Dim defaultScaleFactor As Double = 1.0
                Dim defaultRotation As Double = 0.0

                ' Skip if the North coordinate is invalid
                If Double.IsNaN(northingVal) Then Continue For

                Dim cogoPoint As New BELVETECGeom.point(eastingVal, northingVal, elevationVal, pointcodestring)
                cogoPoint.pointNumber = pointNum
                cogoPoint.data = pt.Name
                cogoPoints.Add(cogoPoint)
            Catch ex As Exception
            End Try
        Next


        AJEBC3DCogoPointUtils.createCivil3DPoints(cogoPoints, False, False)

        BELVETECPointGroupUtilities.createUpdateCivil3DPointGroups(False)

        ' Walks every point held by the manager, not only those just imported.
        For Each cp As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
            Dim nameProp As BELVETECCogoPointTypes.pointProperty
            Dim existingNameProp As BELVETECCogoPointTypes.pointProperty
            If cp.style.doesPropertyExists("Name") = False Then
                nameProp = New BELVETECCogoPointTypes.pointProperty("Name", "", ".001", False, 1.0, "None", "None", "None", "", "", "", "", "Name")
                nameProp.value = cp.name
                cp.style.propertyList.Add(nameProp)
            Else
                cp.doesPropertyExists("Name", existingNameProp)
                existingNameProp.value = cp.name
            End If
        Next

        ' datafolder is joined by plain concatenation, so it must end with a path separator.
        Dim pointsFile As String = zdat.filePaths.datafolder & "cogoPoints.dat"
        Dim pointDict As List(Of BELVETECCogoPoint) = Nothing
        BELVETECCogoPointManager.writePoints(pointsFile, pointDict, False)
    End Sub


    ''' <summary>
    ''' Creates styled COGO points, applying the code set's style, format properties, layer override
    ''' and string numbers, then draws and saves all points. Points are appended to cogoPoints,
    ''' which is not cleared first.
    ''' </summary>
    Public Shared Sub ImportPoints(points As List(Of XMLPoint), defaultStyle As BELVETECCogoPointStyle, codeSet As BELVETECCodeSetTable, ByRef cogoPoints As List(Of BELVETECCogoPoint))
        Dim behaviorCounter As Integer = 0
        Dim numericNameFound As Boolean = False

        For Each pt In points
            Try
                Dim pointNum As Integer = 0
                ' Numbering works as in ImportPointsAsCivil3D: non-integer names take 1, 2, 3...
                ' and may coincide with numeric names.
                If Not Integer.TryParse(pt.Name, pointNum) Then
                    behaviorCounter += 1
                    pointNum = behaviorCounter
                Else
                    numericNameFound = True
                End If

                Dim northingVal As Double = pt.North
                Dim eastingVal As Double = pt.East
                Dim elevationVal As Double = pt.Elevation
                Dim pointcodestring As String = pt.Code
                Dim defaultScaleFactor As Double = 1.0
                Dim defaultRotation As Double = 0.0

                ' Style falls back to defaultStyle when there is no code set, no matching entry,
                ' an empty style name, or a style name the manager cannot find.
                Dim pointStyle As BELVETECCogoPointStyle = defaultStyle
                Dim codeSetEntry As BELVETECPointCodeSetEntry = Nothing
                If codeSet IsNot Nothing Then
                    codeSetEntry = BELVETECCogoPointUtilities.returnCodeSetEntry(pointcodestring, codeSet.name)
                    If codeSetEntry IsNot Nothing Then
                        If Not String.IsNullOrEmpty(codeSetEntry.pointStyle) Then
                            Dim cpStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(codeSetEntry.pointStyle)
                            If cpStyle IsNot Nothing Then
                                pointStyle = cpStyle
                            Else
                                pointStyle = defaultStyle
                            End If
                        End If
                    End If
                End If

                ' Skip if the North coordinate is invalid
                If Double.IsNaN(northingVal) Then Continue For

                Dim cogoPoint As New BELVETECCogoPoint(pointNum, eastingVal, northingVal, elevationVal, pointcodestring, defaultScaleFactor, defaultRotation, pointStyle)
                cogoPoint.codeString = pointcodestring

                ' Format properties and the layer override apply only when the entry's code format
                ' resolves. String numbers are attempted regardless.
                If Not codeSetEntry Is Nothing Then
                    Dim pff As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(codeSetEntry.codeFormat)
                    If Not pff Is Nothing Then
                        pff.setPropertyValuesFromCode(pointcodestring, cogoPoint)
                        If codeSetEntry.overrideLayer Then
                            cogoPoint.overrideLayer = True
                            cogoPoint.overrideLayerName = codeSetEntry.layer
                        End If
                    End If
                    ' Each string number sits in its own Try, so a failure on one code still lets
                    ' the others be set.
                    Try
                        cogoPoint.stringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeSetEntry.code, cogoPoint.pointDetails.code)
                        cogoPoint.setPropertyValue("First Code String Number", CStr(cogoPoint.stringNumber))
                    Catch ex As Exception
                    End Try
                    Try
                        If cogoPoint.secondCode <> "" Then
                            cogoPoint.secondCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeSetEntry.code, cogoPoint.secondCode)
                            cogoPoint.setPropertyValue("Second Code String Number", CStr(cogoPoint.secondCodeStringNumber))
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If cogoPoint.thirdCode <> "" Then
                            cogoPoint.thirdCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeSetEntry.code, cogoPoint.thirdCode)
                            cogoPoint.setPropertyValue("Third Code String Number", CStr(cogoPoint.thirdCodeStringNumber))
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If cogoPoint.fourthCode <> "" Then
                            cogoPoint.fourthCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeSetEntry.code, cogoPoint.fourthCode)
                            cogoPoint.setPropertyValue("Fourth Code String Number", CStr(cogoPoint.fourthCodeStringNumber))
                        End If
                    Catch ex As Exception
                    End Try
                End If
                Dim nameProp As BELVETECCogoPointTypes.pointProperty
                Dim existingNameProp As BELVETECCogoPointTypes.pointProperty
                If cogoPoint.style.doesPropertyExists("Name") = False Then
                    nameProp = New BELVETECCogoPointTypes.pointProperty("Name", "", ".001", False, 1.0, "None", "None", "None", "", "", "", "", "Name")
                    ' Assign the original XML point name ("Name" attribute)
                    nameProp.value = pt.Name
                    cogoPoint.style.propertyList.Add(nameProp)
                Else
                    cogoPoint.doesPropertyExists("Name", existingNameProp)
                    ' Overwrite any existing property value with the actual XML attribute
                    existingNameProp.value = pt.Name
                End If
                ' CreateNewRecordsForCogoPoints matches on the Name property, falling back to
                ' name, against XMLPoint.Name.
                cogoPoint.name = pt.Name

                cogoPoints.Add(cogoPoint)
            Catch ex As Exception
                ' Errors are logged per point, and the rest still import.
                debugPrintException(ex)
            End Try
        Next

        Try
            ' Drawing and saving run once after all points, under one shared error handler.
            BELVETECCogoPointManager.drawCOGOPoints()
            Dim pointsFile As String = zdat.filePaths.datafolder & "cogoPoints.dat"
            Dim pointDict As List(Of BELVETECCogoPoint) = Nothing
            BELVETECCogoPointManager.writePoints(pointsFile, pointDict, False)
        Catch ex As Exception
            debugPrintException(ex)
        End Try


    End Sub


    ' After writing points using ImportPoints, if a point has a FeatureName then create a DB record for it
    Public Shared Sub CreateNewRecordsForCogoPoints(cogoPoints As List(Of BELVETECCogoPoint), jobXmlPoints As List(Of XMLPoint))
        ' Writes one record per point whose name matches an XMLPoint with a FeatureName. Points
        ' without a match are skipped.
        Using liteDB As New LiteDatabase(modelViewerSuite.StringerAttributeManager.GetConnectionString())
            For Each cogoP As BELVETECCogoPoint In cogoPoints
                Dim nameProp As BELVETECCogoPointTypes.pointProperty = Nothing
                Dim pointName As String = ""
                If cogoP.doesPropertyExists("Name", nameProp) Then pointName = nameProp.value
                If pointName = "" Then pointName = cogoP.name
                If String.IsNullOrEmpty(pointName) Then Continue For

                ' Find the corresponding XML point (by Name)
                Dim xmlPt As XMLPoint = jobXmlPoints.FirstOrDefault(Function(jp) String.Equals(jp.Name, pointName, StringComparison.OrdinalIgnoreCase))
                If xmlPt Is Nothing Then Continue For

                ' FeatureName comes from the first Feature only, while Attributes hold keys from
                ' every feature, so a record can carry fields beyond its table's columns.
                Dim featureTable As String = xmlPt.FeatureName
                If String.IsNullOrEmpty(featureTable) Then Continue For

                ' Get the collection for this feature
                Dim tableCollection = liteDB.GetCollection(Of BsonDocument)(featureTable)

                ' Create a new BsonDocument record using the BELVETECCogoPoint GUID as the record ID
                Dim record As New BsonDocument()
                ' The GUID links the record to the CAD point. Insert is used rather than Upsert,
                ' so a GUID already present makes LiteDB throw, and nothing here catches it,
                ' ending the run.
                record("_id") = cogoP.GUID

                For Each kvp In xmlPt.Attributes
                    record(kvp.Key) = kvp.Value
                Next

                ' Insert the record into the collection
                tableCollection.Insert(record)
            Next
        End Using
    End Sub

End Class
