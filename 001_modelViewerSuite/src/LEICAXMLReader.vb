Imports System.Xml
Imports System.Xml.Linq
Imports LiteDB
Imports System.Text.RegularExpressions

Public Class LEICAXMLReader

    ''' <summary>
    ''' Feature names become LiteDB collection names and table ids, so every code is reduced to a
    ''' short base name.
    ''' </summary>
    Private Shared Function ProcessFeatureName(rawName As String) As String
        If String.IsNullOrEmpty(rawName) Then Return "UnknownFeature"
        ' If the raw name is purely numeric, prefix it (to avoid all-digit table names)
        If Regex.IsMatch(rawName, "^\d+$") Then
            ' All-digit codes keep their digits and get a letter prefix, e.g. "123" becomes
            ' "F123".
            Return "F" & rawName
        Else
            ' Otherwise, split by whitespace and use the first part.
            Dim parts As String() = rawName.Split(" "c)
            Dim baseName As String = parts(0)
            ' Remove any trailing digits (e.g. “REMO17” becomes “REMO”)
            Return Regex.Replace(baseName, "\d+$", "").Trim()
        End If
    End Function

    Public Shared Function LoadPoints(filePath As String) As List(Of XMLPoint)
        Dim loadedPoints As New List(Of XMLPoint)

        ' Load the entire XML file into memory
        Dim doc As XDocument = XDocument.Load(filePath)
        ' The file's elements sit in its default namespace, so every element lookup below adds ns.
        ' The attributes are unqualified and are read without it.
        Dim ns As XNamespace = doc.Root.GetDefaultNamespace()

        ' Select all CgPoint elements from the XML
        Dim cgPoints As XElement = doc.Root.Element(ns + "CgPoints")
        If cgPoints IsNot Nothing Then
            For Each cgPoint As XElement In cgPoints.Elements(ns + "CgPoint")
                Dim pt As New XMLPoint()

                ' Extract base properties.
                ' Leica uses "oID" for unique identifiers.
                pt.ID = cgPoint.Attribute("oID")?.Value
                ' In our XML, the point's name is stored in the "name" attribute.
                pt.Name = cgPoint.Attribute("name")?.Value?.Trim()
                ' The feature code is stored in the "code" attribute.
                pt.Code = cgPoint.Attribute("code")?.Value

                ' Parse the coordinates.
                ' The point’s coordinates are stored as the element’s value (inner text)
                '  in the format "North East Elevation" (space-separated).
                Dim coordsText As String = cgPoint.Value.Trim()
                ' The text is split as North, East, Elevation. With fewer than three parts the
                ' coordinates are left as XMLPoint sets them.
                Dim coordParts As String() = coordsText.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                If coordParts.Length >= 3 Then
                    ' The parse uses the current culture. A value that fails to parse is set to 0
                    ' rather than being skipped.
                    Double.TryParse(coordParts(0), pt.North)
                    Double.TryParse(coordParts(1), pt.East)
                    Double.TryParse(coordParts(2), pt.Elevation)
                End If

                ' Extract additional attributes into our dictionary.
                ' For instance, Leica supplies “desc”, “role”, and “timeStamp” on the CgPoint.
                pt.Attributes = New Dictionary(Of String, String)()
                If cgPoint.Attribute("desc") IsNot Nothing Then
                    pt.Attributes("desc") = cgPoint.Attribute("desc").Value
                End If
                If cgPoint.Attribute("role") IsNot Nothing Then
                    pt.Attributes("role") = cgPoint.Attribute("role").Value
                End If
                If cgPoint.Attribute("timeStamp") IsNot Nothing Then
                    pt.Attributes("timeStamp") = cgPoint.Attribute("timeStamp").Value
                End If

                ' Process and normalize the feature name based on the feature code
                Dim featureCode As String = pt.Code  ' e.g. "REMO17 EAST"
                If Not String.IsNullOrEmpty(featureCode) Then
                    pt.FeatureName = ProcessFeatureName(featureCode)
                End If

                ' Check for an existing point with the same name.
                Dim existingPoint = loadedPoints.FirstOrDefault(Function(p) String.Equals(p.Name, pt.Name, StringComparison.OrdinalIgnoreCase))

                ' The first point with a name keeps its coordinates and code. Later duplicates can
                ' only fill in missing or empty attributes and a blank feature name.
                If existingPoint IsNot Nothing Then
                    ' For each attribute in the new point, add it if missing (or empty) in the existing point.
                    For Each kvp As KeyValuePair(Of String, String) In pt.Attributes
                        If Not existingPoint.Attributes.ContainsKey(kvp.Key) OrElse String.IsNullOrEmpty(existingPoint.Attributes(kvp.Key)) Then
                            existingPoint.Attributes(kvp.Key) = kvp.Value
                        End If
                    Next
                    ' If the new point has a feature name and the existing one is blank, update it.
                    If String.IsNullOrEmpty(existingPoint.FeatureName) AndAlso Not String.IsNullOrEmpty(pt.FeatureName) Then
                        existingPoint.FeatureName = pt.FeatureName
                    End If
                Else
                    loadedPoints.Add(pt)
                End If
            Next
        End If

        Return loadedPoints
    End Function

    Public Shared Sub SetupFeatureTables(filePath As String, connectionString As String)
        ' Load the XML file.
        Dim doc As XDocument = XDocument.Load(filePath)
        Dim ns As XNamespace = doc.Root.GetDefaultNamespace()
        ' This maps each feature name to the union of attribute names seen on any point with that
        ' code. The HashSet removes repeats.
        Dim featureDictionary As New Dictionary(Of String, HashSet(Of String))
        Dim cgPoints As XElement = doc.Root.Element(ns + "CgPoints")

        If cgPoints IsNot Nothing Then
            For Each cgPoint As XElement In cgPoints.Elements(ns + "CgPoint")
                ' Use the full code attribute for the feature name
                Dim featureCode As String = cgPoint.Attribute("code")?.Value
                If Not String.IsNullOrEmpty(featureCode) Then
                    Dim featureName As String = ProcessFeatureName(featureCode)
                    If Not featureDictionary.ContainsKey(featureName) Then
                        featureDictionary.Add(featureName, New HashSet(Of String))
                    End If
                    For Each attr As XAttribute In cgPoint.Attributes()
                        If attr IsNot Nothing Then
                            ' Every attribute on the element becomes a column, including oID, name
                            ' and code, not just the three kept by LoadPoints.
                            featureDictionary(featureName).Add(attr.Name.LocalName)
                        End If
                    Next
                End If
            Next
        End If

        Using db As New LiteDatabase(connectionString)
            Dim tablesCollection As ILiteCollection(Of TableDefinition) = db.GetCollection(Of TableDefinition)("Tables")
            For Each featureName As String In featureDictionary.Keys
                ' An empty name can come from ProcessFeatureName and would make a table with no
                ' name.
                If featureName = "" Then Continue For
                Dim tableDef As New TableDefinition() With {
                    ._id = featureName,
                    .TableName = featureName,
                    .FieldValidatorFileName = ""
                }
                tableDef.Columns.Clear()
                For Each fieldName As String In featureDictionary(featureName)
                    Dim col As New ColumnDefinition() With {
                        .ColumnName = fieldName,
                        .DataType = "TEXT",
                        .Constraints = "",
                        .DefaultValue = "",
                        .FieldValidator = Nothing
                    }
                    tableDef.Columns.Add(col)
                Next
                ' Upsert by _id replaces the whole stored definition, so the columns come only
                ' from this file.
                tablesCollection.Upsert(tableDef)
            Next
        End Using
    End Sub

    Public Shared Sub ImportPointsAsCivil3D(points As List(Of XMLPoint))
        Dim pointNumber As Integer = 0
        Dim foundNamedPoint As Boolean = False
        Dim workingpoints As List(Of ardLibraries.BELVETECGeom.point) = New List(Of ardLibraries.BELVETECGeom.point)

        ' Iterate over each XMLPoint and create a new COGO point.
        For Each xmlPoint As XMLPoint In points
            Try
                '  ----- create and draw and update the cogo point database......
                Dim tryPointNumber As Integer = 0
                ' Numeric names are used as the point number. Other names take a running counter
                ' that counts only non-numeric names, so "A","5","B" give 1,5,2.
                If Integer.TryParse(xmlPoint.Name, tryPointNumber) = False Then
                    pointNumber += 1
                    tryPointNumber = pointNumber
                Else
                    foundNamedPoint = True
                End If

                ' Extract the coordinate and code data.
                Dim north As Double = xmlPoint.North
                Dim east As Double = xmlPoint.East
                Dim elevation As Double = xmlPoint.Elevation
                Dim code As String = xmlPoint.Code
                Dim scale As Double = 1.0
                Dim rotation As Double = 0.0

                ' Create a new COGO point.
                If Double.IsNaN(north) = True Then Continue For
                Dim newPoint As ardLibraries.BELVETECGeom.point = New ardLibraries.BELVETECGeom.point(east, north, elevation, code)
                newPoint.pointNumber = tryPointNumber
                newPoint.data = xmlPoint.Name
                workingpoints.Add(newPoint)
            Catch ex As Exception

            End Try
        Next
        ' Points are collected first and created in one batch. A point that throws while being
        ' built is skipped without a message.
        ardLibraries.AJEBC3DCogoPointUtils.createCivil3DPoints(workingpoints, False, False)
        BELVETECPointGroupUtilities.createUpdateCivil3DPointGroups(False)
        '  Now we put the new CivilPoints into the Style.PropertyList.
        For Each xmlPoint As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
            If xmlPoint.style.doesPropertyExists("Name") = False Then
                Dim nameProperty As BELVETECCogoPointTypes.pointProperty = New BELVETECCogoPointTypes.pointProperty("Name", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Name")
                nameProperty.value = xmlPoint.name
                xmlPoint.style.propertyList.Add(nameProperty)
            Else
                Dim nameProp As BELVETECCogoPointTypes.pointProperty = Nothing
                xmlPoint.doesPropertyExists("Name", nameProp)
                nameProp.value = xmlPoint.name
            End If

        Next
        ' -- write the cogo points...
        Dim filename As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat"
        Dim cogopoints As List(Of BELVETECCogoPoint) = Nothing
        BELVETECCogoPointManager.writePoints(filename, cogopoints, False)


    End Sub

    Public Shared Sub ImportPoints(points As List(Of XMLPoint), defaultStyle As BELVETECCogoPointStyle, codeSet As BELVETECCodeSetTable, ByRef cogoPoints As List(Of BELVETECCogoPoint))
        Dim pointNumber As Integer = 0
        Dim foundNamedPoint As Boolean = False

        ' Iterate over each XMLPoint and create a new COGO point.
        For Each xmlPoint As XMLPoint In points
            Try
                '  ----- create and draw and update the cogo point database......
                Dim tryPointNumber As Integer = 0
                ' Numeric names become the point number. Other names take a counter that counts
                ' only non-numeric names, so "A","5","B" give 1,5,2.
                If Integer.TryParse(xmlPoint.Name, tryPointNumber) = False Then
                    pointNumber += 1
                    tryPointNumber = pointNumber
                Else
                    foundNamedPoint = True
                End If

                ' Extract the coordinate and code data.
                Dim north As Double = xmlPoint.North
                Dim east As Double = xmlPoint.East
                Dim elevation As Double = xmlPoint.Elevation
                Dim code As String = xmlPoint.Code
                Dim scale As Double = 1.0
                Dim rotation As Double = 0.0

                ' The default style is used unless a code set entry names a style that resolves.
                Dim newStyle As BELVETECCogoPointStyle = defaultStyle
                Dim codeSetEntry As BELVETECPointCodeSetEntry = Nothing
                If codeSet IsNot Nothing Then
                    codeSetEntry = BELVETECCogoPointUtilities.returnCodeSetEntry(code, codeSet.name)
                    If codeSetEntry IsNot Nothing Then
                        If String.IsNullOrEmpty(codeSetEntry.pointStyle) = False Then
                            Dim tStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(codeSetEntry.pointStyle)
                            If tStyle IsNot Nothing Then
                                newStyle = tStyle
                            Else
                                newStyle = defaultStyle
                            End If
                        End If
                    End If
                End If

                ' Create a new COGO point.
                If Double.IsNaN(north) = True Then Continue For
                Dim newPoint As BELVETECCogoPoint = New BELVETECCogoPoint(tryPointNumber, east, north, elevation, code, scale, rotation, newStyle)
                newPoint.codeString = code

                ' Code point if a code set entry is provided.
                If codeSetEntry IsNot Nothing Then
                    Dim pointFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(codeSetEntry.codeFormat)
                    If pointFormat IsNot Nothing Then
                        pointFormat.setPropertyValuesFromCode(code, newPoint)

                        If codeSetEntry.overrideLayer = True Then
                            newPoint.overrideLayer = True
                            newPoint.overrideLayerName = codeSetEntry.layer
                        End If
                    End If

                    ' Each string number has its own Try, so a code with no string number does not
                    ' stop the later codes or the rest of the point.
                    Try
                        newPoint.stringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeSetEntry.code, newPoint.pointDetails.code)
                        newPoint.setPropertyValue("First Code String Number", CStr(newPoint.stringNumber))
                    Catch ex As Exception
                        '  i think that the 1st code is a single code??  so there is no string number..
                    End Try
                    Try
                        If String.IsNullOrEmpty(newPoint.secondCode) = False Then
                            newPoint.secondCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeSetEntry.code, newPoint.secondCode)
                            newPoint.setPropertyValue("Second Code String Number", CStr(newPoint.secondCodeStringNumber))
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If String.IsNullOrEmpty(newPoint.thirdCode) = False Then
                            newPoint.thirdCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeSetEntry.code, newPoint.thirdCode)
                            newPoint.setPropertyValue("Third Code String Number", CStr(newPoint.thirdCodeStringNumber))
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        If String.IsNullOrEmpty(newPoint.fourthCode) = False Then
                            newPoint.fourthCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeSetEntry.code, newPoint.fourthCode)
                            newPoint.setPropertyValue("Fourth Code String Number", CStr(newPoint.fourthCodeStringNumber))
                        End If
                    Catch ex As Exception

                    End Try
                End If
                ' save the name in its cogo points style property list
                If newPoint.style.doesPropertyExists("Name") = False Then
                    Dim nameProperty As BELVETECCogoPointTypes.pointProperty = New BELVETECCogoPointTypes.pointProperty("Name", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Name")
                    nameProperty.value = xmlPoint.Name
                    newPoint.style.propertyList.Add(nameProperty)
                Else
                    Dim nameProp As BELVETECCogoPointTypes.pointProperty = Nothing
                    newPoint.doesPropertyExists("Name", nameProp)
                    nameProp.value = xmlPoint.Name
                End If
                newPoint.name = xmlPoint.Name


                cogoPoints.Add(newPoint)
            Catch ex As Exception
                ardLibraries.modStandardRoutines.debugPrintException(ex)
            End Try
        Next
        ' -- write the cogo points...
        Try
            ' Drawing and saving happen once, after all points are built. A failure here is logged
            ' and cogoPoints keeps its contents.
            BELVETECCogoPointManager.drawCOGOPoints()
            Dim filename As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat"
            Dim savedPoints As List(Of BELVETECCogoPoint) = Nothing
            BELVETECCogoPointManager.writePoints(filename, savedPoints, False)

        Catch ex As Exception
            ardLibraries.modStandardRoutines.debugPrintException(ex)
        End Try

    End Sub

    Public Shared Sub CreateNewRecordsForCogoPoints(cogoPoints As List(Of BELVETECCogoPoint), jobXmlPoints As List(Of XMLPoint))
        Using db As New LiteDatabase(StringerAttributeManager.GetConnectionString())
            For Each cogoPoint As BELVETECCogoPoint In cogoPoints
                Dim cogoName As String = ""
                Dim pointName As BELVETECCogoPointTypes.pointProperty = Nothing
                If cogoPoint.doesPropertyExists("Name", pointName) Then
                    cogoName = pointName.value
                End If
                ' The Name property takes precedence over the point's name field, which is used
                ' only when the property is missing or blank.
                If cogoName = "" Then cogoName = cogoPoint.name
                If String.IsNullOrEmpty(cogoName) Then Continue For
                ' Retrieve the feature name from the matching XML point.
                Dim featureName As String = Nothing
                ' This is the same case-insensitive match LoadPoints uses to merge duplicates, so
                ' it finds the merged point.
                Dim xmlPoint As XMLPoint = jobXmlPoints.FirstOrDefault(Function(jp) String.Equals(jp.Name, cogoName, StringComparison.OrdinalIgnoreCase))
                If xmlPoint Is Nothing Then Continue For
                featureName = xmlPoint.FeatureName
                If String.IsNullOrEmpty(featureName) Then Continue For

                ' Retrieve (or create) the collection for this feature.

                ' Create a new record using the cogoPoint's GUID as the _id.
                ' Now iterate over the additional attributes in the XMLPoint and insert them.
                Dim col = db.GetCollection(Of BsonDocument)(featureName)
                Dim rec = New BsonDocument()
                ' Keying the record by the point GUID ties it to the drawn point.
                rec("_id") = cogoPoint.GUID
                For Each kvp As KeyValuePair(Of String, String) In xmlPoint.Attributes
                    rec(kvp.Key) = kvp.Value
                Next
                ' Finally, insert the record into the collection.
                col.Insert(rec)
            Next
        End Using
    End Sub

End Class
