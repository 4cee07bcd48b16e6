Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports LiteDB
Imports ardLibraries
Public Class TableFilter
    Public column As String
    Public operatorSymbol As String
    Public value As String

    Public Sub New(column As String, operatorSymbol As String, value As String)
        Me.column = column
        Me.operatorSymbol = operatorSymbol
        Me.value = value
    End Sub
End Class

<Serializable>
Public Class StringerAttributesValidator
    ' Validates the values of fields in a StringerAttributes document

    Private _name As String = String.Empty ' Name of the validator
    Private _fieldValidators As New List(Of StringerAttributesFieldValidator)

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property FieldValidators() As List(Of StringerAttributesFieldValidator)
        Get
            Return _fieldValidators
        End Get
        Set(ByVal value As List(Of StringerAttributesFieldValidator))
            _fieldValidators = value
        End Set
    End Property

    Public Function IsFieldValid(field As String, value As String) As Boolean
        ' Returns true if the value is valid for the field

        ' Find the field validator for the specified field
        Dim fieldValidator = _fieldValidators.FirstOrDefault(Function(v) v.Field.Equals(field, StringComparison.OrdinalIgnoreCase))

        ' If the field validator is not found, return false
        If fieldValidator Is Nothing Then
            ' An unknown field counts as invalid, not as skipped.
            Return False
        End If

        ' Check if the value is empty
        If String.IsNullOrEmpty(value) Then
            ' Return the CanBeEmpty property of the field validator
            Return fieldValidator.CanBeEmpty
        End If

        ' Check if the value is allowed
        If fieldValidator.AllowedValues IsNot Nothing AndAlso fieldValidator.AllowedValues.Contains(value) Then
            Return True
        End If

        ' Value is not allowed, return false
        Return False
    End Function

    Private Sub Save(fileName As String)
        ' Save the StringerAttributesValidator object to an XML file specified by the filename

        Dim serializer As New Xml.Serialization.XmlSerializer(GetType(StringerAttributesValidator))

        ' FileMode.Create overwrites an existing file.
        Using stream As New FileStream(fileName, FileMode.Create)
            serializer.Serialize(stream, Me)
        End Using
    End Sub

    Public Shared Function Load(fileName As String) As StringerAttributesValidator
        ' Load a StringerAttributesValidator object from an XML file
        Dim serializer As New Xml.Serialization.XmlSerializer(GetType(StringerAttributesValidator))

        ' FileMode.Open throws if the file does not exist.
        Using stream As New FileStream(fileName, FileMode.Open)
            Return DirectCast(serializer.Deserialize(stream), StringerAttributesValidator)
        End Using
    End Function
End Class

<Serializable>
Public Class StringerAttributesFieldValidator
    ' Validates the value of a field in a StringerAttributes document

    Private _field As String ' Field to validate

    Private _allowedValues As List(Of String) ' Allowed values for the field

    Private _defaultFieldOption As String ' Default field option

    Private _canBeEmpty As Boolean ' Flag to indicate if the field can be empty

    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor to rebuild the object in Load.
    ''' </summary>
    Public Sub New()
        ' Create a new StringerAttributesFieldValidator object
    End Sub

    Public Sub New(field As String, allowedValues As List(Of String), defaultFieldOption As String, canBeEmpty As Boolean)
        ' Create a new StringerAttributesFieldValidator object

        _field = field
        _allowedValues = allowedValues
        _defaultFieldOption = defaultFieldOption
        _canBeEmpty = canBeEmpty
    End Sub

    Public Property Field() As String
        Get
            Return _field
        End Get
        Set(ByVal value As String)
            _field = value
        End Set
    End Property

    Public Property AllowedValues() As List(Of String)
        Get
            Return _allowedValues
        End Get
        Set(ByVal value As List(Of String))
            _allowedValues = value
        End Set
    End Property

    Public Property DefaultFieldOption() As String
        Get
            Return _defaultFieldOption
        End Get
        Set(ByVal value As String)
            _defaultFieldOption = value
        End Set
    End Property

    Public Property CanBeEmpty() As Boolean
        Get
            Return _canBeEmpty
        End Get
        Set(ByVal value As Boolean)
            _canBeEmpty = value
        End Set
    End Property
End Class

Public Class StringerAttributesObjectMapping
    Public Property ObjectMaps As New List(Of StringerAttributeObjectMap)

    Public Function GetObjectMapByName(name As String) As StringerAttributeObjectMap
        For Each objectMap In ObjectMaps
            ' Returns the first map whose name matches, or Nothing when none does.
            If objectMap.Name = name Then
                Return objectMap
            End If
        Next
        Return Nothing
    End Function

    Public Sub SaveToFile(filePath As String)
        Using writer As New StreamWriter(filePath, False)
            For Each objectMap In ObjectMaps
                writer.WriteLine($"[{objectMap.Name}]")
                For Each entry In objectMap.ObjectMap
                    writer.WriteLine($"{entry.Key}={entry.Value}")
                Next
                ' The blank line closes the section for LoadFromFile.
                writer.WriteLine()
            Next
        End Using
    End Sub

    Public Shared Function LoadFromFile(filePath As String) As StringerAttributesObjectMapping
        Dim objectMapping As New StringerAttributesObjectMapping()
        ' A missing file gives an empty mapping, never Nothing, so lookups on it just find no map.
        If Not File.Exists(filePath) Then Return objectMapping

        Dim currentObjectMap As StringerAttributeObjectMap = Nothing
        For Each line In File.ReadAllLines(filePath)
            Dim trimmedLine = line.Trim()
            If trimmedLine = "" Then
                If currentObjectMap IsNot Nothing Then
                    objectMapping.ObjectMaps.Add(currentObjectMap)
                    currentObjectMap = Nothing
                End If
            ElseIf trimmedLine.StartsWith("[") AndAlso trimmedLine.EndsWith("]") Then
                ' "[Trees]" gives the name "Trees", and "[]" gives an empty name.
                Dim name = trimmedLine.Substring(1, trimmedLine.Length - 2)
                ' A section is kept only once a blank line or the end of the file closes it. A
                ' header read while another section is still open replaces that open section
                ' without adding it.
                currentObjectMap = New StringerAttributeObjectMap(name, New Dictionary(Of String, String))
            ElseIf currentObjectMap IsNot Nothing AndAlso trimmedLine.Contains("=") Then
                ' Splits on the first "=" only, so "Note=a=b" gives the key "Note" and the value
                ' "a=b". Lines without "=", or before any header, are ignored.
                Dim parts = trimmedLine.Split({"="c}, 2)
                Dim key = parts(0).Trim()
                Dim value = parts(1).Trim()
                ' A repeated key within a section keeps the last value read.
                currentObjectMap.ObjectMap(key) = value
            End If
        Next

        If currentObjectMap IsNot Nothing Then
            objectMapping.ObjectMaps.Add(currentObjectMap)
        End If

        Return objectMapping
    End Function
End Class

Public Class StringerAttributeObjectMap
    ' Maps a StringerAttributes object to a database table

    Private _name As String ' Name of the object map
    Public Property ObjectMap As New Dictionary(Of String, String) ' Map of codes to database tables

    ' Constructor to create a new StringerAttributeObjectMap object
    Public Sub New(name As String, objectMap As Dictionary(Of String, String))
        ' Create a new StringerAttributeObjectMap object

        _name = name
        ' This sets the backing field of the ObjectMap auto-property, so ObjectMap and _objectMap
        ' are the same dictionary.
        _objectMap = objectMap
    End Sub

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Function GetTableForCode(code As String) As String
        ' Check for exact match
        If _objectMap.ContainsKey(code) Then
            Return _objectMap(code)
        End If

        ' Check for wildcard match
        For Each kvp In _objectMap
            Dim key = kvp.Key
            ' Only keys containing "*" are tried as patterns. When several match, the first one
            ' met while enumerating the dictionary wins, so overlapping patterns should be
            ' avoided.
            If key.Contains("*") Then
                ' Wildcard keys use the Visual Basic Like operator, so besides "*" the characters
                ' "?", "#" and "[ ]" in a key also act as pattern symbols. A key such as "TR*"
                ' maps the code "TREE1" to its table.
                If code Like key Then
                    Return kvp.Value
                End If
            End If
        Next

        ' No match found
        Return Nothing
    End Function
End Class

Public Class StringerAttributesProjectSettings
    ' Holds project settings for the StringerAttributesLibrary library
    Private _schemaFilename As String ' The path to the schema file
    Private _cogoPointsTableMapping As String
    Private _surveyStringsTableMapping As String
    Private _syncCurrentCogoPointProperties As Boolean ' Whether to sync the current cogo point properties with the database
    Private _alwaysSyncToCADObjectData As Boolean ' Whether to always sync to CAD object data

    Public IsNewProject As Boolean = True ' Whether the project is new

    Public Sub New()
        ' Default constructor for serialization
    End Sub

    Public Sub New(ByRef schemaFileName As String, ByRef cogoPointsTableMapping As String, ByRef surveyStringsTableMapping As String, ByRef syncCurrentCogoPointProperties As Boolean, ByRef alwaysSyncToCADObjectData As Boolean, ByRef useOtherDatabaseLocation As Boolean, ByRef otherDatabaseLocation As String)
        ' Constructor to initialize the settings with provided values
        _schemaFilename = schemaFileName
        _cogoPointsTableMapping = cogoPointsTableMapping
        _surveyStringsTableMapping = surveyStringsTableMapping
        _syncCurrentCogoPointProperties = syncCurrentCogoPointProperties
        _alwaysSyncToCADObjectData = alwaysSyncToCADObjectData
        _useOtherDatabaseLocation = useOtherDatabaseLocation
        _otherDatabaseLocation = otherDatabaseLocation
    End Sub

    ' Properties for each setting
    Public Property SchemaFileName() As String
        Get
            Return _schemaFilename
        End Get
        Set(ByVal value As String)
            _schemaFilename = value
        End Set
    End Property

    Public Property CogoPointsTableMapping() As String
        Get
            Return _cogoPointsTableMapping
        End Get
        Set(ByVal value As String)
            _cogoPointsTableMapping = value
        End Set
    End Property

    Public Property SurveyStringsTableMapping() As String
        Get
            Return _surveyStringsTableMapping
        End Get
        Set(ByVal value As String)
            _surveyStringsTableMapping = value
        End Set
    End Property

    Public Property SyncCurrentCogoPointProperties() As Boolean
        Get
            Return _syncCurrentCogoPointProperties
        End Get
        Set(ByVal value As Boolean)
            _syncCurrentCogoPointProperties = value
        End Set
    End Property

    Public Property AlwaysSyncToCADObjectData() As Boolean
        Get
            Return _alwaysSyncToCADObjectData
        End Get
        Set(ByVal value As Boolean)
            _alwaysSyncToCADObjectData = value
        End Set
    End Property

    Private _useOtherDatabaseLocation As Boolean = False ' Whether to use a different database location
    Public Property UseOtherDatabaseLocation() As Boolean
        Get
            Return _useOtherDatabaseLocation
        End Get
        Set(ByVal value As Boolean)
            _useOtherDatabaseLocation = value
        End Set
    End Property

    Private _otherDatabaseLocation As String = "" ' Location of a different database
    Public Property OtherDatabaseLocation() As String
        Get
            Return _otherDatabaseLocation
        End Get
        Set(ByVal value As String)
            _otherDatabaseLocation = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer does not write these private fields, so a loaded settings object has no maps
    ''' until LoadObjectMaps or GetTableForCode runs.
    ''' </summary>
    Private cogoPointsTableMap As StringerAttributesObjectMapping ' Cogo points table map

    Private surveyStringsTableMap As StringerAttributesObjectMapping ' Survey strings table map

    Private cogoPointsObjectMap As StringerAttributeObjectMap ' Cogo points object map

    Private surveyStringsObjectMap As StringerAttributeObjectMap ' Survey strings object map

    Public Function LoadObjectMaps()
        ' Load all object maps

        ' Paths of the cogo points and survey strings table maps
        Dim cogoPointsTableMapPath As String = zdat.filePaths.commonFolder & "Connect\CogoPointObjectMapping.json"
        Dim surveyStringsTableMapPath As String = zdat.filePaths.commonFolder & "Connect\SurveyStringObjectMapping.json"

        ' Load the cogo points table map and the survey strings table map from their files
        cogoPointsTableMap = StringerAttributesObjectMapping.LoadFromFile(cogoPointsTableMapPath)
        surveyStringsTableMap = StringerAttributesObjectMapping.LoadFromFile(surveyStringsTableMapPath)

        ' Get the cogo points object map
        If cogoPointsTableMap IsNot Nothing Then
            cogoPointsObjectMap = cogoPointsTableMap.GetObjectMapByName(_cogoPointsTableMapping)
        End If

        ' Get the survey strings object map
        If surveyStringsTableMap IsNot Nothing Then
            surveyStringsObjectMap = surveyStringsTableMap.GetObjectMapByName(_surveyStringsTableMapping)
        End If
    End Function

    Public Function SetupTablesForAllStrings() As Boolean
        ' Setup default values for all strings
        For Each pg In BELVETECCogoPointManager.pointGroupList
            For Each string_ In pg.surveyStringsList
                Dim stringGUID As String = string_.GUID
                Dim stringCode As String = string_.Code
                Dim tableName As String = GetTableForCode(stringCode, StringerAttributesProjectSettings.TableType.SurveyStrings)
                If Not String.IsNullOrEmpty(tableName) Then
                    ' Table found, insert or update the document
                    Using db As New LiteDatabase(StringerAttributeManager.GetConnectionString())
                        Dim collection = db.GetCollection(Of BsonDocument)(tableName)
                        Dim tableDef As TableDefinition = StringerAttributeManager.GetTableDefinition(tableName)
                        ' check that the collection contains a BsonDocument for when _id = the stringGUID
                        Dim doc As BsonDocument = collection.FindOne(Query.EQ("_id", stringGUID))
                        If doc Is Nothing Then
                            ' If the document does not exist, check if there is a document with empty _id (this should occur if rows did not have a _ID set for any reason)
                            Dim docE As BsonDocument = collection.FindOne(Query.EQ("_id", BsonValue.Null))
                            If docE IsNot Nothing Then
                                ' Update the document
                                docE("_id") = stringGUID
                                ApplyDefaultValues(docE, tableDef)
                                collection.Update(docE)
                            Else
                                ' If the document does not exist, insert it and add the default values:
                                Dim newDoc As New BsonDocument
                                newDoc("_id") = stringGUID
                                ApplyDefaultValues(newDoc, tableDef)
                                collection.Insert(newDoc)
                            End If
                        Else
                            ApplyDefaultValues(doc, tableDef)
                            collection.Update(doc)
                        End If
                    End Using
                End If
            Next
        Next
        ' Always returns True. Strings whose codes map to no table are skipped.
        Return True
    End Function

    Public Function SetupTablesForAllPoints() As Boolean
        ' Setup default values for all points
        For Each point In BELVETECCogoPointManager.pointList
            Dim pointGUID As String = point.GUID
            Dim pointCode As String = point.pointDetails.code
            Dim tableName As String = GetTableForCode(pointCode, StringerAttributesProjectSettings.TableType.CogoPoints)
            If Not String.IsNullOrEmpty(tableName) Then
                ' Table found, insert or update the document

                ' Add default values to the document:
                Using db As New LiteDatabase(StringerAttributeManager.GetConnectionString())
                    Dim collection = db.GetCollection(Of BsonDocument)(tableName)
                    Dim tableDef As TableDefinition = StringerAttributeManager.GetTableDefinition(tableName)
                    ' check that the collection contains a BsonDocument for when _id = the pointGUID
                    If Not collection.Exists(Query.EQ("_id", pointGUID)) Then
                        ' Create a new BsonDocument and insert the default values:
                        Dim newDoc As New BsonDocument
                        newDoc("_id") = pointGUID
                        ApplyDefaultValues(newDoc, tableDef)
                        ' PointNumber and Code are written only when the document is first
                        ' created. Existing documents keep their stored values.
                        newDoc("PointNumber") = point.pointNumber.ToString
                        newDoc("Code") = point.pointDetails.code
                        collection.Insert(newDoc)
                    Else
                        Dim doc As BsonDocument = collection.FindOne(Query.EQ("_id", pointGUID))
                        ApplyDefaultValues(doc, tableDef)
                        collection.Update(doc)
                    End If
                End Using
            End If
        Next
        Return True
    End Function

    Private Sub ApplyDefaultValues(ByRef doc As BsonDocument, tableDef As TableDefinition)
        ' Apply default values to a document based on a table definition
        Try
            For Each column In tableDef.Columns()
                Dim columnName As String = column.ColumnName.ToString

                ' Only missing, Nothing or empty columns get the default, so values already
                ' entered are never overwritten.
                If Not doc.ContainsKey(columnName) OrElse doc(columnName) Is Nothing OrElse String.IsNullOrEmpty(doc(columnName).ToString) Then
                    doc(columnName) = column.DefaultValue
                End If
            Next
        Catch ex As Exception

        End Try


    End Sub

    Public Enum TableType
        CogoPoints
        SurveyStrings
    End Enum

    Public Function GetTableForCode(code As String, tableType As TableType) As String
        ' Load the table maps if they are not already loaded
        If cogoPointsTableMap Is Nothing Then
            LoadObjectMaps()
        End If

        ' Get the table for the code
        If tableType = StringerAttributesProjectSettings.TableType.CogoPoints Then
            ' Callers treat both "" from here and Nothing from an unmatched lookup as no table,
            ' using String.IsNullOrEmpty.
            If cogoPointsObjectMap Is Nothing Then Return ""
            Try
                Dim table As String = cogoPointsObjectMap.GetTableForCode(code)
                Return table
            Catch ex As Exception

            End Try
        End If

        If tableType = StringerAttributesProjectSettings.TableType.SurveyStrings Then

            If surveyStringsObjectMap Is Nothing Then Return ""
            Try
                Dim table As String = surveyStringsObjectMap.GetTableForCode(code)
                Return table
            Catch ex As Exception

            End Try
        End If

        ' If no match was found, return an empty string
        Return ""
    End Function

    Public Sub SaveToFile(filePath As String)
        ' Save settings to an XML file
        Try
            ' Set before serializing so that the saved file, and any settings loaded from it,
            ' report False.
            IsNewProject = False
            Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(StringerAttributesProjectSettings))
            Using writer As New StreamWriter(filePath)
                serializer.Serialize(writer, Me)
            End Using
        Catch ex As Exception
            ' The original exception type is not kept; callers only get its message.
            Throw New Exception("Error saving settings to file: " & ex.Message)
        End Try
    End Sub

    Public Shared Function LoadFromFile(filePath As String) As StringerAttributesProjectSettings
        ' Load settings from an XML file
        Try
            If Not File.Exists(filePath) Then
                ' This is thrown inside the Try, so a missing file also reaches the caller as a
                ' plain Exception with the prefixed message.
                Throw New FileNotFoundException("Settings file not found", filePath)
            End If
            Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(StringerAttributesProjectSettings))
            Using reader As New StreamReader(filePath)
                Return CType(serializer.Deserialize(reader), StringerAttributesProjectSettings)
            End Using
        Catch ex As Exception
            Throw New Exception("Error loading settings from file: " & ex.Message)
        End Try
    End Function
End Class
