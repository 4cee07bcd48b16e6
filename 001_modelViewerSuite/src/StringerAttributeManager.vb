Imports System.IO
Imports System.Text.RegularExpressions
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.Aec.PropertyData.DatabaseServices
Imports LiteDB
Imports NetTopologySuite.Features
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports ObjectId = Autodesk.AutoCAD.DatabaseServices.ObjectId


Public Class StringerAttributeManager
    Public Shared ProjectSettings As StringerAttributesProjectSettings

    Public Shared Sub LoadProjectSettings()
        Try
            ' The data folder is joined by plain concatenation here, so it is expected to end with
            ' a directory separator.
            Dim projectSettingsPath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "StringerAttributesProjectSettings.xml"
            If File.Exists(projectSettingsPath) Then
                ProjectSettings = StringerAttributesProjectSettings.LoadFromFile(projectSettingsPath)
            Else
                ' A missing settings file means a fresh project.
                ProjectSettings = New StringerAttributesProjectSettings With {.IsNewProject = True}
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string when settings are not loaded or no schema name is set, and callers
    ''' treat an empty result as "not set up". Example: data folder C:\Proj\ and schema Topo give
    ''' Filename=C:\Proj\Topo.db;Connection=shared.
    ''' </summary>
    Public Shared Function GetConnectionString() As String
        If ProjectSettings Is Nothing Then Return ""
        If String.IsNullOrEmpty(ProjectSettings.SchemaFileName) Then Return ""
        Dim dbPath As String = Path.Combine(ardLibraries.modPublics.zdat.filePaths.datafolder, ProjectSettings.SchemaFileName & ".db")
        ' OtherDatabaseLocation replaces the whole path, so it must name the database file itself,
        ' not a folder.
        If ProjectSettings.UseOtherDatabaseLocation = True Then
            dbPath = ProjectSettings.OtherDatabaseLocation
        End If
        ' Shared mode coordinates separate LiteDatabase instances on the same file. Several
        ' helpers here open their own instance while another is still open.
        Return $"Filename={dbPath};Connection=shared"
    End Function

    ' Checks if the database is setup and there is at least one table defined.
    Public Shared Function IsDatabaseSetup() As Boolean
        Try
            Dim connectionString As String = GetConnectionString()
            If connectionString = "" Then
                MsgBox("The database is not setup. Please run the Database Setup command.", MsgBoxStyle.Exclamation, "Database Not Setup")
                Return False
            End If
            ' Setup requires at least one table definition. Opening a path that does not exist yet
            ' makes LiteDB create an empty database file there.
            Using db As New LiteDatabase(connectionString)
                Dim tablesCollection As ILiteCollection(Of TableDefinition) = db.GetCollection(Of TableDefinition)("Tables")
                Dim exists As Boolean = tablesCollection.Exists(Query.All())
                If Not exists Then
                    MsgBox("The database is not setup. Please run the Database Setup command.", MsgBoxStyle.Exclamation, "Database Not Setup")
                End If
                Return exists
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox("The database is not setup. Please run the Database Setup command.", MsgBoxStyle.Exclamation, "Database Not Setup")
            Return False
        End Try
    End Function

    ' Returns a list of table names stored in the database.
    Public Shared Function GetTablesFromDatabase() As List(Of String)
        ' Names come from the "Tables" definitions, so data collections without a definition are
        ' not listed. The list is empty when nothing is defined.
        Dim tableNames As New List(Of String)

        Try
            Using db As New LiteDatabase(GetConnectionString)
                Dim tablesCollection As ILiteCollection(Of TableDefinition) = db.GetCollection(Of TableDefinition)("Tables")
                For Each tableDef In tablesCollection.FindAll()
                    tableNames.Add(tableDef.TableName)
                Next
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly)
        End Try

        Return tableNames
    End Function

    ' Finds which table contains a record with the given id.
    Public Shared Function GetTable(id As String) As String
        ' Scans every defined table in turn and returns the first one holding a record with this
        ' id. Returns an empty string when none does. Record lookups throughout this class go
        ' through this scan, so its cost grows with the number of tables.
        Try
            Using db As New LiteDatabase(GetConnectionString)
                Dim tablesCollection As ILiteCollection(Of TableDefinition) = db.GetCollection(Of TableDefinition)("Tables")
                Dim tables As List(Of TableDefinition) = tablesCollection.FindAll().ToList()
                For Each tableDef As TableDefinition In tables
                    Dim tableName As String = tableDef.TableName
                    Dim dataCollection As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)

                    ' The id is compared as a string, so records must store their _id as a string
                    ' to be found.
                    If dataCollection.Exists(Query.EQ("_id", id)) Then
                        Return tableName
                    End If
                Next
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
        Return String.Empty
    End Function

    ' Update the attributes for all cogo points.
    Public Shared Sub UpdateAllCogoPointProperties()
        ' Passes True, so record fields missing from a point's style are added to it.
        For Each pnt As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
            UpdateCogoPointPropertiesFromTable(pnt, True)
        Next
    End Sub

    ' Update the attributes for a cogo point.
    Public Shared Sub UpdateCogoPointPropertiesFromTable(curPoint As BELVETECCogoPoint, Optional createMissingProperties As Boolean = False)
        ' --- 1. Check if the style exists. ---
        If curPoint Is Nothing OrElse curPoint.style Is Nothing Then
            Exit Sub
        End If

        Try
            ' --- 2. Look up the database record for this point using its GUID. ---
            Dim cogoPointGUID As String = curPoint.GUID
            Dim tableName As String = GetTable(cogoPointGUID)
            ' Points without a record in any table are left unchanged.
            If String.IsNullOrEmpty(tableName) Then
                Exit Sub
            End If

            ' --- 3. Open the LiteDB database and get the collection for the associated table. ---
            Using db As New LiteDatabase(GetConnectionString())
                Dim dataCollection = db.GetCollection(Of BsonDocument)(tableName)
                Dim record = dataCollection.FindById(cogoPointGUID)
                If record Is Nothing Then
                    Exit Sub
                End If

                ' --- 4. Build a HashSet of current property names from the style. ---
                Dim styleProps As New HashSet(Of String)
                ' The set is built before the loop, so properties added below are not rechecked.
                ' Names must match exactly, including case.
                For Each prop As BELVETECCogoPointTypes.pointProperty In curPoint.style.propertyList
                    styleProps.Add(prop.propertyName)
                Next

                ' --- 5. Update the style properties from the database record. ---
                '    Loop through all keys in the database record except the "_id".
                For Each key As String In record.Keys
                    If key = "_id" Then Continue For
                    Dim dbValue As String = record(key).AsString

                    If styleProps.Contains(key) Then
                        ' Update existing property.
                        curPoint.setPropertyValue(key, dbValue)
                    ElseIf createMissingProperties Then
                        ' A new property uses the field name as both its name and display name,
                        ' with a scale factor of 1.0.
                        Dim newProperty As New BELVETECCogoPointTypes.pointProperty
                        With newProperty
                            .propertyName = key
                            .displayName = key
                            .scaleFactor = 1.0
                            .value = dbValue
                        End With
                        curPoint.style.propertyList.Add(newProperty)
                    End If
                Next
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Handle any exceptions silently.
        End Try
    End Sub

    ''' <summary>
    ''' The definition is looked up by document id, not by TableName. Each column is a text column
    ''' with ColumnName as both name and header, and a missing definition leaves the grid with no
    ''' columns.
    ''' </summary>
    Private Sub SetupTableDataGrid(tableID As String, ByRef dgv As DataGridView)
        ' Clear any existing columns from the DataGridView.
        dgv.Columns.Clear()

        Dim tableDef As TableDefinition = Nothing

        Using db As New LiteDatabase(GetConnectionString)
            Dim tablesCollection As ILiteCollection(Of TableDefinition) = db.GetCollection(Of TableDefinition)("Tables")
            tableDef = tablesCollection.FindById(tableID)
        End Using

        If tableDef IsNot Nothing Then
            ' Add columns to the DataGridView based on the TableDefinition.
            For Each colDef In tableDef.Columns
                Dim dgvColumn As New DataGridViewTextBoxColumn()
                dgvColumn.Name = colDef.ColumnName
                dgvColumn.HeaderText = colDef.ColumnName
                dgv.Columns.Add(dgvColumn)
            Next
        Else
            MessageBox.Show("Table definition not found for ID: " & tableID)
        End If
    End Sub

    ''' <summary>
    ''' Only row 0 is written, as a whole new document, so fields not present as grid columns are
    ''' dropped from the stored record. Values are stored as strings and null cells as "". With no
    ''' rows the record keeps only _id, and Upsert creates the record if missing.
    ''' </summary>
    Public Shared Sub SaveTableData(recordId As String, tableName As String, dgv As DataGridView)
        Try
            Using db As New LiteDatabase(GetConnectionString)
                Dim dataCollection As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)
                Dim updatedDoc As New BsonDocument
                updatedDoc("_id") = recordId

                ' Assume a single row (index 0) in the DataGridView holds the data.
                If dgv.Rows.Count > 0 Then
                    Dim dataRow As DataGridViewRow = dgv.Rows(0)
                    For Each col As DataGridViewColumn In dgv.Columns
                        If col.Name = "_id" Then Continue For
                        Dim cellValue As String = ""
                        If dataRow.Cells(col.Name).Value IsNot Nothing Then
                            cellValue = dataRow.Cells(col.Name).Value.ToString()
                        End If
                        updatedDoc(col.Name) = cellValue
                    Next
                End If

                dataCollection.Upsert(updatedDoc)
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MessageBox.Show("Error saving table data: " & ex.Message, "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses which point SetupAttributeForSurveyString copies attributes from.
    ''' </summary>
    Public Enum SurveyStringAttributeMethod
        useFirstPoint
        useLastPoint
        useFirstFoundAttributes
    End Enum

    Public Shared Sub SetupAttributesForAllSurveyStrings()
        Try
            ' An AutoCAD exception here is swallowed and the per-string loop still runs.
            ProjectSettings.LoadObjectMaps()
            ProjectSettings.SetupTablesForAllStrings()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try

        For Each group As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            For Each str As BELVETECSurveyString In group.surveyStringsList
                Try
                    ' Always uses the first point. Each string has its own Try, so one failing
                    ' string does not end the loop.
                    SetupAttributeForSurveyString(str, SurveyStringAttributeMethod.useFirstPoint)
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                End Try
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills a survey string's record from one of its points, in a fixed order. Style values go
    ''' first, the point's own table record overrides them, and the string's Code is written last,
    ''' so Code always reflects the live string. Only fields defined in the string's table are
    ''' copied, while Code is written regardless.
    ''' </summary>
    Public Shared Sub SetupAttributeForSurveyString(
    surveyString As BELVETECSurveyString,
    method As SurveyStringAttributeMethod)

        ' 1. Get the target table name for this survey string.
        Dim stringTable As String = GetTable(surveyString.GUID)
        If String.IsNullOrEmpty(stringTable) Then Exit Sub

        ' 2. Get the representative point for the survey string.
        '    Here we now use the new collection property, pointList.
        Dim curPoint As BELVETECCogoPoint = Nothing
        If surveyString.PointList IsNot Nothing AndAlso surveyString.PointList.Count > 0 Then
            Select Case method
                Case SurveyStringAttributeMethod.useFirstPoint
                    ' If the chosen first or last point is Nothing, the method returns without
                    ' writing.
                    curPoint = surveyString.PointList(0)
                Case SurveyStringAttributeMethod.useLastPoint
                    curPoint = surveyString.PointList(surveyString.PointList.Count - 1)
                ' Picks the first point whose style has at least one property. If no point
                ' qualifies, nothing is written.
                Case SurveyStringAttributeMethod.useFirstFoundAttributes
                    For Each pnt As BELVETECCogoPoint In surveyString.PointList
                        If pnt IsNot Nothing _
                    AndAlso pnt.style IsNot Nothing _
                    AndAlso pnt.style.propertyList IsNot Nothing _
                    AndAlso pnt.style.propertyList.Count > 0 Then
                            curPoint = pnt
                            Exit For
                        End If
                    Next
            End Select
        End If

        ' 3. If there's no valid point, exit.
        If curPoint Is Nothing Then Exit Sub

        ' 4. Get the GUID for the survey string.
        Dim surveyStringGUID As String = surveyString.GUID

        ' 5. Open the LiteDB database and get the collection for the survey string's table.
        Try
            Using db As New LiteDatabase(GetConnectionString())
                Dim stringTableDocuments = db.GetCollection(Of BsonDocument)(stringTable)

                ' 6. Retrieve the record for the survey string, if it exists.
                Dim surveyStringRecord = stringTableDocuments.FindById(surveyStringGUID)
                If surveyStringRecord Is Nothing Then
                    surveyStringRecord = New BsonDocument()
                    surveyStringRecord("_id") = surveyStringGUID
                End If

                ' 7. Copy properties from the representative point's style to the survey string record.
                If curPoint.style IsNot Nothing AndAlso curPoint.style.propertyList IsNot Nothing Then
                    For Each curStyleProperty As BELVETECCogoPointTypes.pointProperty In curPoint.style.propertyList
                        Dim field As String = curStyleProperty.propertyName
                        Dim propValue As String = curPoint.style.returnPropertyValue(field)
                        ' IsFieldExist opens the database and loads the definition for every
                        ' property, while this instance is open.
                        If IsFieldExist(stringTable, field) Then
                            surveyStringRecord(field) = propValue
                        End If
                    Next
                End If

                ' 8. Also update using the database record of the representative point's own table (if available).
                Dim pointTable As String = GetTable(curPoint.GUID)
                ' GetTable opens a further instance while db is open. Fields from the point's
                ' record override style values of the same name.
                If Not String.IsNullOrEmpty(pointTable) Then
                    Dim pointDocuments = db.GetCollection(Of BsonDocument)(pointTable)
                    Dim pointToCheckData = pointDocuments.FindById(curPoint.GUID)
                    If pointToCheckData IsNot Nothing Then
                        For Each key As String In pointToCheckData.Keys
                            If key = "_id" Then Continue For
                            If IsFieldExist(stringTable, key) Then
                                surveyStringRecord(key) = pointToCheckData(key).AsString
                            End If
                        Next
                    End If
                End If

                ' 9. Set the survey string's Code field and upsert the record.
                surveyStringRecord("Code") = surveyString.Code

                ' Upsert creates the record if it did not exist yet.
                stringTableDocuments.Upsert(surveyStringRecord)
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Error saving property to LiteDB silently.
        End Try
    End Sub

    ''' <summary>
    ''' Pushes each point's style values into its record. A point without a table gets an empty
    ''' table name, so IsFieldExist finds no definition and nothing is written.
    ''' </summary>
    Public Shared Sub SyncCogoPointPropertiesWithTable()
        For Each pnt As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
            Dim guid As String = pnt.GUID
            Dim tableName As String = GetTable(guid)
            For Each curStyleProperty In pnt.style.propertyList
                Dim field As String = curStyleProperty.propertyName
                Dim value As String = pnt.style.returnPropertyValue(field)
                If IsFieldExist(tableName, field) Then
                    UpdateAttributeField(guid, tableName, field, value)
                End If
            Next
        Next
    End Sub

    ' get the definitiona for the given table
    Public Shared Function GetTableDefinition(tableName As String) As TableDefinition
        Using db As New LiteDB.LiteDatabase(GetConnectionString)
            Dim tablesCollection As ILiteCollection(Of TableDefinition) = db.GetCollection(Of TableDefinition)("Tables")

            Return tablesCollection.FindOne(Query.EQ("TableName", tableName))
        End Using
    End Function

    Public Shared Function GetFieldValidationOptions(tableName As String, fieldName As String) As List(Of String)
        Dim returnValue As New List(Of String)

        Try
            Dim fieldValidator As StringerAttributesFieldValidator = GetFieldValidator(tableName, fieldName)
            If Not fieldValidator Is Nothing Then
                If Not fieldValidator.AllowedValues Is Nothing Then
                    returnValue = fieldValidator.AllowedValues
                End If
            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try

        Return returnValue
    End Function


    ''' <summary>
    ''' Null or empty values are judged only by CanBeEmpty. Otherwise a non-empty allowed list
    ''' requires an exact, case-sensitive match: with Fence and Wall allowed, fence fails. An empty
    ''' allowed list accepts any non-empty value.
    ''' </summary>
    Public Shared Function IsValidValue(validator As StringerAttributesFieldValidator, value As String) As Boolean
        If String.IsNullOrEmpty(value) Then
            Return validator.CanBeEmpty
        End If

        ' If allowed values are defined, check membership.
        If validator.AllowedValues IsNot Nothing AndAlso validator.AllowedValues.Count > 0 Then
            Return validator.AllowedValues.Contains(value)
        End If

        ' Otherwise, skip additional checks.
        Return True
    End Function


    ''' <summary>
    ''' A validator file applies only when FieldValidatorFileName is set and is not "None". With
    ''' commonFolder C:\Common\ and name Survey the file is C:\Common\Connect\Survey.fvf. Field
    ''' names match ignoring case, and the file is read again on every call.
    ''' </summary>
    Public Shared Function GetFieldValidator(tableDef As TableDefinition, fieldName As String) As StringerAttributesFieldValidator
        Try
            If Not tableDef Is Nothing Then
                Dim colDef = tableDef.Columns.FirstOrDefault(Function(c) c.ColumnName.Equals(fieldName, StringComparison.OrdinalIgnoreCase))

                If Not String.IsNullOrEmpty(tableDef.FieldValidatorFileName) AndAlso tableDef.FieldValidatorFileName <> "None" Then
                    ' Load the field validator configuration from a file.
                    Dim validatorDir As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect" & IO.Path.DirectorySeparatorChar
                    Dim validatorFilePath As String = Path.Combine(validatorDir, tableDef.FieldValidatorFileName & ".fvf")
                    If File.Exists(validatorFilePath) Then
                        Dim validatorContainer As StringerAttributesValidator = StringerAttributesValidator.Load(validatorFilePath)
                        If validatorContainer IsNot Nothing AndAlso validatorContainer.FieldValidators IsNot Nothing Then
                            Dim validator = validatorContainer.FieldValidators.
                        FirstOrDefault(Function(v) v.Field.Equals(fieldName, StringComparison.OrdinalIgnoreCase))
                            If validator IsNot Nothing Then
                                Return validator
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try

        Return Nothing
    End Function

    ' Get the field validator for a given table and field name
    Public Shared Function GetFieldValidator(tableName As String, fieldName As String) As StringerAttributesFieldValidator
        ' Same lookup as the overload above, after loading the definition by table name.
        Try
            Dim tableDef As TableDefinition = GetTableDefinition(tableName)

            If Not tableDef Is Nothing Then
                Dim colDef = tableDef.Columns.FirstOrDefault(Function(c) c.ColumnName.Equals(fieldName, StringComparison.OrdinalIgnoreCase))

                If Not String.IsNullOrEmpty(tableDef.FieldValidatorFileName) AndAlso tableDef.FieldValidatorFileName <> "None" Then
                    ' Load the field validator configuration from a file.
                    Dim validatorDir As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect" & IO.Path.DirectorySeparatorChar
                    Dim validatorFilePath As String = Path.Combine(validatorDir, tableDef.FieldValidatorFileName & ".fvf")
                    If File.Exists(validatorFilePath) Then
                        Dim validatorContainer As StringerAttributesValidator = StringerAttributesValidator.Load(validatorFilePath)
                        If validatorContainer IsNot Nothing AndAlso validatorContainer.FieldValidators IsNot Nothing Then
                            Dim validator = validatorContainer.FieldValidators.
                        FirstOrDefault(Function(v) v.Field.Equals(fieldName, StringComparison.OrdinalIgnoreCase))
                            If validator IsNot Nothing Then
                                Return validator
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' True when any defined table holds a record with this id.
    ''' </summary>
    Public Shared Function IsTableExistsOnObject(id As String) As Boolean
        Try
            Dim tableName As String = GetTable(id)

            If String.IsNullOrEmpty(tableName) Then Return False

            Return True
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            Return False
        End Try
    End Function

    ' Checks whether a table with the given name exists in the Tables collection.
    Public Shared Function IsTableExists(tableName As String) As Boolean
        Using db As New LiteDatabase(GetConnectionString)
            Dim tablesCollection As ILiteCollection(Of TableDefinition) = db.GetCollection(Of TableDefinition)("Tables")

            Return tablesCollection.Exists(Query.EQ("TableName", tableName))
        End Using
    End Function

    ' Checks whether a field exists in a the definition table
    Public Shared Function IsFieldExist(tableName As String, fieldName As String) As Boolean
        ' Column names must match exactly. An unknown table returns False.
        Dim tableDef As TableDefinition = GetTableDefinition(tableName)

        If Not tableDef Is Nothing Then
            For Each colDef In tableDef.Columns
                If colDef.ColumnName = fieldName Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    ' This function checks if the given table has any invalid records.
    Public Shared Function TableHasInvalidRecord(tableName As String) As Boolean
        Try
            Using db As New LiteDatabase(GetConnectionString())
                ' Get the table definition from the Tables collection.
                Dim tablesCollection As ILiteCollection(Of TableDefinition) = db.GetCollection(Of TableDefinition)("Tables")
                Dim tableDef As TableDefinition = tablesCollection.FindOne(Query.EQ("TableName", tableName))

                ' A table without a definition counts as having no invalid records.
                If tableDef Is Nothing Then Return False

                ' Get the record collection for the table.
                Dim recordsCollection = db.GetCollection(Of BsonDocument)(tableName)

                ' Only fields present in each record are checked, so a missing field is never
                ' judged here. RecordIsInvalid walks the defined columns instead. The first
                ' invalid value ends the scan, and the validator file is reloaded for every field
                ' of every record.
                For Each doc As BsonDocument In recordsCollection.FindAll()
                    For Each key As String In doc.Keys
                        If key = "_id" Then Continue For
                        Dim fieldValue As String = If(doc(key) IsNot Nothing, doc(key).ToString().Trim(), "")
                        Dim validator As StringerAttributesFieldValidator = GetFieldValidator(tableDef, key)
                        If validator IsNot Nothing Then
                            If Not IsValidValue(validator, fieldValue) Then
                                Return True
                            End If
                        End If
                    Next
                Next
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Silently catch any errors.
        End Try
        Return False
    End Function

    ' This function loops through all the tables in the project and returns a list of tables that have invalid records.
    Public Shared Function GetTablesWithInvalidRecords() As List(Of String)
        Dim invalidTables As New List(Of String)
        ' Each table is opened and fully scanned in turn.
        For Each tbl As String In GetTablesFromDatabase()
            If TableHasInvalidRecord(tbl) Then
                invalidTables.Add(tbl)
            End If
        Next
        Return invalidTables
    End Function


    ''' <summary>
    ''' Only an existing record is changed. Update replaces it with the record carrying the new
    ''' value.
    ''' </summary>
    Public Shared Sub UpdateAttributeField(ID As String, tableName As String, fieldName As String, fieldValue As String)
        Try
            Using db As New LiteDatabase(GetConnectionString)
                Dim dataCollection As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)
                Dim record As BsonDocument = dataCollection.FindById(ID)
                If record IsNot Nothing Then
                    record(fieldName) = fieldValue
                    dataCollection.Update(record)
                Else
                    ' This ApplicationException is not an AutoCAD exception, so the catch below
                    ' lets it reach the caller.
                    Throw New ApplicationException("Record not found.")
                End If
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Moves a record by id. The first table holding it loses the record, and the target table
    ''' receives it with all fields intact. When no table holds it, an empty record with only _id is
    ''' inserted into the target.
    ''' </summary>
    Public Shared Sub ChangeObjectTable(objectId As String, newTableName As String)
        Try
            ' Declare variables to hold the original record data and its original table.
            Dim originalRecord As BsonDocument = Nothing
            Dim originalTableName As String = Nothing

            ' Get all tables from the database (excluding the "Tables" metadata collection).
            Dim allTables As List(Of String) = GetTablesFromDatabase()

            ' Use one instance to find and remove the record.
            For Each tbl As String In allTables
                Using db As New LiteDatabase(GetConnectionString())
                    Dim collection = db.GetCollection(Of BsonDocument)(tbl)
                    Dim existing = collection.FindById(objectId)
                    If existing IsNot Nothing Then
                        originalRecord = existing
                        originalTableName = tbl
                        ' Delete the record within the same instance.
                        collection.Delete(objectId)
                        Exit For
                    End If
                End Using
            Next

            ' If a record was found, use it to upsert into the new table.
            ' Otherwise, create a new record.
            If originalRecord IsNot Nothing Then
                Using db As New LiteDatabase(GetConnectionString())
                    Dim newCollection = db.GetCollection(Of BsonDocument)(newTableName)
                    newCollection.Upsert(originalRecord)
                End Using
            Else
                Dim newRecord As New BsonDocument()
                newRecord("_id") = objectId
                Using db As New LiteDatabase(GetConnectionString())
                    Dim newCollection = db.GetCollection(Of BsonDocument)(newTableName)
                    newCollection.Insert(newRecord)
                End Using
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            Throw New ApplicationException("Error changing table for object " & objectId, ex)
        End Try
    End Sub

    Public Shared Sub BackupDatabase(backupFilePath As String)
        Try
            Dim connectionString As String = GetConnectionString()
            ' Example: "Filename=C:\Proj\Topo.db;Connection=shared" yields C:\Proj\Topo.db. An
            ' empty connection string has no such token and raises ApplicationException.
            Dim filenameToken As String = connectionString.Split(";"c).FirstOrDefault(Function(s) s.StartsWith("Filename=", StringComparison.OrdinalIgnoreCase))
            If Not filenameToken Is Nothing Then
                Dim currentDBFileName As String = filenameToken.Replace("Filename=", "").Trim()
                If File.Exists(currentDBFileName) Then
                    ' An existing file at the backup path is overwritten.
                    File.Copy(currentDBFileName, backupFilePath, True)
                Else
                    Throw New FileNotFoundException("The database file was not found.", currentDBFileName)
                End If
            Else
                Throw New ApplicationException("Invalid connection string: Filename not found.")
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            Throw New ApplicationException("Error backing up the database.", ex)
        End Try
    End Sub
    Public Shared Sub ExportAttributesToCSV(tableName As String, csvFilePath As String)
        Try
            Using db As New LiteDatabase(GetConnectionString)
                Dim collection As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)
                Dim allRecords As List(Of BsonDocument) = collection.FindAll().ToList()
                ' An empty table writes no file. The header is the union of field names across
                ' records in first-seen order, and records missing a field get an empty cell.
                ' Example: records with A,B and B,C give the header A,B,C.
                If allRecords.Count = 0 Then
                    Exit Sub
                End If
                ' Determine the union of all field names (except the id).
                Dim headers As List(Of String) = allRecords.SelectMany(Function(d) d.Keys).Distinct().Where(Function(k) k <> "_id").ToList()
                ' Write the CSV file.
                Using writer As New StreamWriter(csvFilePath)
                    ' Write headers.
                    writer.WriteLine(String.Join(",", headers))
                    ' Write each record's row.
                    For Each doc As BsonDocument In allRecords
                        Dim row As New List(Of String)
                        For Each key As String In headers
                            If doc.ContainsKey(key) Then
                                row.Add(doc(key).AsString)
                            Else
                                row.Add("")
                            End If
                        Next
                        writer.WriteLine(String.Join(",", row))
                    Next
                End Using
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            Throw New ApplicationException("Error exporting attributes to CSV.", ex)
        End Try
    End Sub

    Public Shared Function GetRecordsWhere(tableName As String, fieldName As String, condition As String) As List(Of BsonDocument)
        Dim results As New List(Of BsonDocument)()
        Try
            Using db As New LiteDatabase(GetConnectionString)
                Dim collection As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)
                ' Perform a simple query based on the condition.
                ' Here we split the condition into operator and value.
                ' Example condition: "= 5" or "> 10"
                ' For simplicity, we use basic query methods:
                Dim parts() As String = condition.Split(" "c)
                ' The condition is an operator, one space, then the value, and the value may
                ' itself contain spaces. "= North Wall" compares against "North Wall", while "=5"
                ' has no space and returns nothing.
                If parts.Length < 2 Then Return results
                Dim op As String = parts(0)
                Dim val As String = String.Join(" ", parts.Skip(1))
                Select Case op
                    Case "="
                        results = collection.Find(Query.EQ(fieldName, val)).ToList()
                    ' Greater and less parse the value as Double in the current culture. A value
                    ' that does not parse throws FormatException, which is not caught here.
                    Case ">"
                        ' For numeric conversion, assume val is numeric.
                        results = collection.Find(Query.GT(fieldName, Double.Parse(val))).ToList()
                    Case "<"
                        results = collection.Find(Query.LT(fieldName, Double.Parse(val))).ToList()
                    ' Any other operator returns an empty list.
                    Case Else
                        ' Unsupported operator - return empty.
                End Select
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MessageBox.Show("Error querying records: " & ex.Message)
        End Try
        Return results
    End Function

    ''' <summary>
    ''' Returns False when the table has no definition. Only columns of DataType "Integer" that are
    ''' present in data are checked, and all other columns pass.
    ''' </summary>
    Public Shared Function ValidateData(tableName As String, data As BsonDocument) As Boolean
        Try
            Using db As New LiteDatabase(GetConnectionString)
                Dim tableDefs As ILiteCollection(Of TableDefinition) = db.GetCollection(Of TableDefinition)("Tables")
                ' Retrieve the table definition for tableName.
                Dim tableDef = tableDefs.FindOne(Query.EQ("TableName", tableName))
                If tableDef IsNot Nothing Then
                    ' For each column, check if data contains it and if so, enforce type.
                    For Each col In tableDef.Columns
                        If data.ContainsKey(col.ColumnName) Then
                            Dim value = data(col.ColumnName)
                            If col.DataType = "Integer" Then
                                ' Attempt to convert to number; if not, fail
                                If Not IsNumeric(value) Then
                                    Return False
                                End If
                            End If
                        End If
                    Next
                    Return True
                End If
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Rows come only from records whose id belongs to a current cogo point or survey string of the
    ''' requested kind. Columns come from the table definition, so record fields outside it are not
    ''' shown. Filtering and the invalid-only check use the stored record, so a filter on
    ''' PointNumber or Code tests stored values, not the live ones displayed. Any other table type
    ''' yields only the hidden _id column and no rows.
    ''' </summary>
    Public Shared Sub ShowTableRecords(
        tableName As String,
        tableType As StringerAttributesProjectSettings.TableType,
        tableFilter As TableFilter,
        dgv As DataGridView,
        Optional invalidOnly As Boolean = False)

        ' Create a new DataTable that will hold the final data.
        Dim dt As New System.Data.DataTable()
        ' Ensure the "_id" column is present (hidden later).
        dt.Columns.Add("_id", GetType(String))

        ' Load all records from the specified table.
        Dim allRecords As List(Of BsonDocument)
        Using db As New LiteDatabase(GetConnectionString)
            allRecords = db.GetCollection(Of BsonDocument)(tableName).FindAll().ToList()
        End Using

        ' Retrieve the table definition.
        Dim tblDef As TableDefinition = GetTableDefinition(tableName)

        ' --- Build the DataTable Columns ---
        Select Case tableType
            Case StringerAttributesProjectSettings.TableType.CogoPoints
                ' For CogoPoints, force the "PointNumber" and "Code" columns.
                dt.Columns.Add("PointNumber", GetType(String))
                dt.Columns.Add("Code", GetType(String))
                ' Also add additional columns defined in the table (skip the special ones).
                For Each colDef In GetTableDefinition(tableName).Columns
                    Select Case colDef.ColumnName
                        Case "_id", "PointNumber", "Code"
                            ' Skip these: _id is already added; PointNumber and Code are handled specially.
                        Case Else
                            dt.Columns.Add(colDef.ColumnName, GetType(String))
                    End Select
                Next

            Case StringerAttributesProjectSettings.TableType.SurveyStrings
                ' For SurveyStrings, force the "Code" column.
                dt.Columns.Add("Code", GetType(String))
                For Each colDef In GetTableDefinition(tableName).Columns
                    Select Case colDef.ColumnName
                        Case "_id", "Code"
                            ' Skip these.
                        Case Else
                            dt.Columns.Add(colDef.ColumnName, GetType(String))
                    End Select
                Next
        End Select

        ' --- Populate the DataTable with Filtered Records ---
        For Each doc As BsonDocument In allRecords

            ' Apply the filter to each record using our filter object.
            If tableFilter IsNot Nothing AndAlso Not RecordMatchesFilter(doc, tableFilter) Then
                Continue For
            End If

            ' If invalidOnly is truthy, skip this record if it's not invalid.
            ' (Assumes RecordIsInvalid returns True if the record contains invalid values.)
            If invalidOnly AndAlso Not RecordIsInvalid(doc, tblDef) Then
                Continue For
            End If


            Select Case tableType
                Case StringerAttributesProjectSettings.TableType.CogoPoints
                    Dim recId As String = doc("_id").AsString
                    If Not BELVETECCogoPointManager.IsIDCogoPoint(recId) Then Continue For
                    Dim pnt As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(recId)
                    ' Points with neither a point number nor a code are not listed.
                    If String.IsNullOrWhiteSpace(pnt.pointNumber.ToString) AndAlso String.IsNullOrWhiteSpace(pnt.pointDetails.code) Then
                        Continue For
                    End If

                    ' For CogoPoints, force the PointNumber and Code columns.
                    Dim row As System.Data.DataRow = dt.NewRow()
                    row("_id") = recId
                    ' PointNumber and Code are shown from the live point, not from the record.
                    row("PointNumber") = pnt.pointNumber.ToString
                    row("Code") = pnt.pointDetails.code.ToString
                    ' Then add the other columns (skipping special ones).
                    For Each col As System.Data.DataColumn In dt.Columns
                        Select Case col.ColumnName
                            Case "_id", "PointNumber", "Code"
                                ' Skip these.
                            Case Else
                                If doc.ContainsKey(col.ColumnName) Then
                                    row(col.ColumnName) = doc(col.ColumnName).AsString
                                End If
                        End Select
                    Next
                    dt.Rows.Add(row)

                Case StringerAttributesProjectSettings.TableType.SurveyStrings
                    Dim recId As String = doc("_id").AsString
                    If Not BELVETECCogoPointManager.IsIDSurveyString(recId) Then Continue For

                    Dim surveyStr As BELVETECSurveyString = BELVETECCogoPointManager.returnSurveyStringGUID(recId)
                    ' Strings without a code are not listed.
                    If String.IsNullOrWhiteSpace(surveyStr.Code) Then Continue For

                    Dim row As System.Data.DataRow = dt.NewRow()
                    row("_id") = recId
                    ' For SurveyStrings, force the Code column.
                    row("Code") = surveyStr.Code
                    ' Then add the other columns (skipping special ones).
                    For Each col As System.Data.DataColumn In dt.Columns
                        Select Case col.ColumnName
                            Case "_id", "Code"
                                ' Skip these.
                            Case Else
                                If doc.ContainsKey(col.ColumnName) Then
                                    row(col.ColumnName) = doc(col.ColumnName).AsString
                                End If
                        End Select
                    Next
                    dt.Rows.Add(row)
            End Select
        Next


        ' --- Bind the DataTable to the DataGridView ---
        dgv.SuspendLayout()

        ' Binding generates the grid columns from the DataTable, and the hide and lock steps below
        ' rely on those columns existing.
        dgv.DataSource = dt

        ' Hide the _id column since it should not be user editable.
        If dgv.Columns.Contains("_id") Then
            dgv.Columns("_id").Visible = False
        End If

        ' Lock the force columns (PointNumber and Code) so they cannot be edited.
        If tableType = StringerAttributesProjectSettings.TableType.CogoPoints Then
            If dgv.Columns.Contains("PointNumber") Then
                dgv.Columns("PointNumber").ReadOnly = True
            End If
            If dgv.Columns.Contains("Code") Then
                dgv.Columns("Code").ReadOnly = True
            End If
        Else
            If dgv.Columns.Contains("Code") Then
                dgv.Columns("Code").ReadOnly = True
            End If
        End If

        dgv.ClearSelection()

        dgv.ResumeLayout()
    End Sub

    ''' <summary>
    ''' An empty filter column matches every record, while a record lacking the filter field never
    ''' matches. "=" compares the untrimmed stored value exactly, case included, with the trimmed
    ''' filter value.
    ''' </summary>
    Private Shared Function RecordMatchesFilter(doc As BsonDocument, tableFilter As TableFilter) As Boolean

        If tableFilter Is Nothing Then
            Return True
        Else
            If tableFilter.column = "" Then
                Return True
            Else
                ' Use the filter properties directly.
                Dim columnName As String = tableFilter.column.Trim
                Dim filterOp As String = tableFilter.operatorSymbol.Trim
                Dim filterVal As String = tableFilter.value.Trim

                ' If the document doesn't contain the column, it doesn't match.
                If Not doc.ContainsKey(columnName) Then
                    Return False
                End If

                Dim recValue As String = doc(columnName).AsString

                Select Case filterOp
                    Case "="
                        Return (recValue = filterVal)
                    Case ">"
                        Dim recNum As Double
                        Dim filterNum As Double
                        ' The comparison is numeric when both values parse as Double in the
                        ' current culture, otherwise String.Compare is used. Numerically 10 > 9 is
                        ' true, but B10 > B9 is false because "B10" sorts before "B9".
                        If Double.TryParse(recValue, recNum) AndAlso Double.TryParse(filterVal, filterNum) Then
                            Return (recNum > filterNum)
                        Else
                            Return (String.Compare(recValue, filterVal) > 0)
                        End If
                    Case "<"
                        Dim recNum As Double
                        Dim filterNum As Double
                        If Double.TryParse(recValue, recNum) AndAlso Double.TryParse(filterVal, filterNum) Then
                            Return (recNum < filterNum)
                        Else
                            Return (String.Compare(recValue, filterVal) < 0)
                        End If
                    ' An unknown operator matches every record.
                    Case Else
                        ' If no valid operator is provided, return True.
                        Return True
                End Select
            End If


        End If
    End Function


    Private Shared Function RecordIsInvalid(doc As BsonDocument, tableDef As TableDefinition) As Boolean
        ' Create a list to collect names of invalid fields.
        Dim invalidFields As New List(Of String)()

        ' Loop through each column defined for the table.
        For Each colDef As ColumnDefinition In tableDef.Columns
            If colDef.ColumnName = "_id" Then Continue For

            ' Fields absent from the record are checked as empty, so CanBeEmpty decides them.
            ' Because ToString gives the JSON form, every double quote is removed, including any
            ' inside the value.
            Dim fieldValue As String = ""
            ' If the record has a value for this column...
            If doc.ContainsKey(colDef.ColumnName) AndAlso doc(colDef.ColumnName) IsNot Nothing Then
                ' Retrieve and trim the value.
                fieldValue = doc(colDef.ColumnName).ToString.Trim()
                ' Remove extraneous quotes (in case they exist)
                fieldValue = fieldValue.Replace("""", "")
            End If

            ' Look up any validator for this column (based on property name).
            Dim validator As StringerAttributesFieldValidator = GetFieldValidator(tableDef, colDef.ColumnName)
            If validator IsNot Nothing Then
                ' If the field value is not valid, add its name to the invalid fields list.
                If Not IsValidValue(validator, fieldValue) Then
                    invalidFields.Add(colDef.ColumnName)
                End If
            End If
        Next

        ' Return True if there is at least one invalid field.
        Return invalidFields.Count > 0
    End Function

    ''' <summary>
    ''' Writes one point shapefile and one line shapefile per table. Points and strings are kept
    ''' apart because a shapefile holds a single geometry type.
    ''' </summary>
    Public Shared Sub ExportSHPByTable(filePath As String)
        Try
            ' Initialize a geometry factory (re-used for both points and strings).
            Dim geometryFactory As New GeometryFactory()

            ' Retrieve all table names from the database.
            Dim tableNames As List(Of String) = GetTablesFromDatabase() ' Returns a list of table names

            ' Open the LiteDB database once.
            Using db As New LiteDatabase(GetConnectionString)
                ' --- Process each table for points and survey strings ---
                For Each tbl As String In tableNames
                    ' Get the collection of records for this table.
                    Dim records As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tbl)
                    Dim allRecords As List(Of BsonDocument) = records.FindAll().ToList()

                    ' Separate lists for the two possible output types.
                    Dim pointFeatures As New List(Of Feature)()
                    Dim surveyStringFeatures As New List(Of Feature)()

                    ' --- Process each record to determine if it is a CogoPoint or a SurveyString ---
                    For Each doc As BsonDocument In allRecords
                        ' Use the _id field to look up a CogoPoint.
                        Dim recID As String = doc("_id").AsString

                        ' Try to retrieve the CogoPoint.
                        Dim pnt As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(recID)
                        ' A record is first treated as a cogo point. Only when no point has that
                        ' id is it tried as a survey string. Records matching neither are left out
                        ' of the export.
                        If pnt IsNot Nothing Then
                            ' --- Process CogoPoints ---
                            Dim x As Double = pnt.pointDetails.X
                            Dim y As Double = pnt.pointDetails.Y

                            ' Create a point geometry.
                            Dim agsGeom As Geometry = New NetTopologySuite.Geometries.Point(New Coordinate(x, y))

                            ' Build attributes from the table record.
                            Dim attributes As New AttributesTable()
                            ' These two can be overwritten below by record fields with the same
                            ' name, in which case the table record's value is what gets exported.
                            attributes.Add("PointNumber", pnt.pointNumber.ToString())
                            attributes.Add("Code", pnt.pointDetails.code)
                            ' Add additional fields from the record, removing extra quotes and skipping X, _id, Y.
                            For Each key As String In doc.Keys
                                ' X and Y come from the point geometry, so record fields with
                                ' those names are not copied as attributes.
                                If key <> "_id" AndAlso key <> "X" AndAlso key <> "Y" Then
                                    Dim value As BsonValue = doc(key)
                                    Dim strValue As String = If(value IsNot Nothing AndAlso Not value.IsNull, value.ToString(), "")
                                    ' LiteDB's BsonValue.ToString gives the JSON form, so a string
                                    ' value arrives wrapped in double quotes, and one surrounding
                                    ' pair is removed here. A stored Fence reads as "Fence" and is
                                    ' written as Fence.
                                    If strValue.StartsWith("""") AndAlso strValue.EndsWith("""") Then
                                        strValue = strValue.Substring(1, strValue.Length - 2)
                                    End If
                                    ' Add or update attribute.
                                    If attributes.GetNames().Contains(key) Then
                                        attributes(key) = strValue
                                    Else
                                        attributes.Add(key, strValue)
                                    End If
                                End If
                            Next
                            ' Add additional fields from database record.
                            attributes.Add("DBTable", tbl)

                            ' Create a Feature and add it to the list.
                            Dim feat As New Feature(agsGeom, attributes)
                            pointFeatures.Add(feat)
                        Else
                            ' --- Process SurveyStrings ---
                            ' If not a CogoPoint, try to get a SurveyString.
                            Dim surveyString As BELVETECSurveyString = BELVETECCogoPointManager.returnSurveyStringGUID(recID)
                            If surveyString IsNot Nothing Then
                                ' Build the coordinate list from the survey string's draw points.
                                Dim coords As New List(Of Coordinate)()
                                For Each pt In surveyString.DrawPoints
                                    coords.Add(New Coordinate(pt.X, pt.Y))
                                Next
                                ' A line needs at least two vertices. Strings with fewer draw
                                ' points produce no feature and raise no error.
                                If coords.Count > 1 Then
                                    ' Create a line geometry.
                                    Dim agsGeom As Geometry = New LineString(coords.ToArray())

                                    ' Build attributes from the survey string.
                                    Dim attributes As New AttributesTable()
                                    attributes.Add("Code", surveyString.Code)
                                    attributes.Add("Layer", surveyString.SurveyStringStyle.Layer2D)
                                    attributes.Add("Template", surveyString.SurveyStringStyle.LANTERIXTemplate)
                                    ' Add additional fields from the record, removing extra quotes.
                                    For Each key As String In doc.Keys
                                        ' Code comes from the live survey string and is not
                                        ' overwritten by the record. A record field named
                                        ' DrawPoints is not exported.
                                        If key <> "_id" AndAlso key <> "DrawPoints" AndAlso key <> "Code" Then
                                            Dim value As BsonValue = doc(key)
                                            Dim strValue As String = If(value IsNot Nothing AndAlso Not value.IsNull, value.ToString(), "")
                                            ' Same quote removal as for points: one surrounding
                                            ' pair of double quotes from the JSON form is dropped.
                                            If strValue.StartsWith("""") AndAlso strValue.EndsWith("""") Then
                                                strValue = strValue.Substring(1, strValue.Length - 2)
                                            End If
                                            ' Add or update attribute.
                                            If attributes.GetNames().Contains(key) Then
                                                attributes(key) = strValue
                                            Else
                                                attributes.Add(key, strValue)
                                            End If
                                        End If
                                    Next
                                    ' Add additional fields from database record.
                                    attributes.Add("DBTable", tbl)

                                    ' Create a Feature and add it to the feature list.
                                    Dim feat As New Feature(agsGeom, attributes)
                                    surveyStringFeatures.Add(feat)
                                End If
                            End If
                        End If ' End CogoPoint vs survey string branch
                    Next ' End record loop

                    ' Write out shapefiles for this table if any features were found.
                    Dim directory As String = Path.GetDirectoryName(filePath)
                    Dim baseName As String = Path.GetFileNameWithoutExtension(filePath)
                    ' A table whose records match no live objects produces no files.
                    If pointFeatures.Any() Then
                        NormalizeFeatureAttributeNames(pointFeatures)
                        EnsureUnionAttributes(pointFeatures)
                        ' Names are built from the chosen path, the table and the kind. For
                        ' "C:\Out\Site.shp" and table "Topo" the outputs are
                        ' "C:\Out\Site_Topo_Points.shp" and "C:\Out\Site_Topo_Strings.shp".
                        Dim pointShpFilePath As String = IO.Path.Combine(directory, baseName & "_" & tbl & "_Points.shp")
                        WriteShapefile(pointFeatures, geometryFactory, pointShpFilePath)
                    End If
                    If surveyStringFeatures.Any() Then
                        NormalizeFeatureAttributeNames(surveyStringFeatures)
                        EnsureUnionAttributes(surveyStringFeatures)
                        Dim surveyStringShpFilePath As String = IO.Path.Combine(directory, baseName & "_" & tbl & "_Strings.shp")
                        WriteShapefile(surveyStringFeatures, geometryFactory, surveyStringShpFilePath)
                    End If
                Next tbl
            End Using

            ' This is shown after every table has been processed, even when no table produced a
            ' file.
            MsgBox("Shapefiles created and saved successfully.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, Nothing)
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MsgBox("Error creating shapefiles: " + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub


    '------------------------------------------------------------------------------
    ' Helper: Convert features so that all attribute values are stored as strings.
    Private Shared Sub ConvertAttributesToString(features As List(Of Feature))
        ' Null values become "" and all others their ToString text.
        For Each fet In features
            Dim newAttr As New AttributesTable()
            For Each key As String In fet.Attributes.GetNames()
                Dim value = fet.Attributes(key)
                ' Convert value to string (if null, use empty string)
                newAttr.Add(key, If(value Is Nothing, "", value.ToString()))
            Next
            fet.Attributes = newAttr
        Next
    End Sub

    ''' <summary>
    ''' Shapefile attributes are stored in a DBF file, where field names can be at most 10
    ''' characters. Each distinct name is cut to 10 characters. If that name is already taken, a
    ''' counter replaces its tail. Example: "Description" becomes "Descriptio", a later
    ''' "Descriptions" collides and becomes "Descripti1", and a third becomes "Descripti2". Which
    ''' original keeps the plain form depends on the order the names were first met.
    ''' </summary>
    Private Shared Sub NormalizeFeatureAttributeNames(features As List(Of Feature))
        ' First, load in the list of unique field names.
        Dim attributeNames As New HashSet(Of String)
        For Each fet In features
            For Each key As String In fet.Attributes.GetNames
                attributeNames.Add(key)
            Next
        Next

        ' Now create new full names for all attributes
        Dim dictTempNames As New Dictionary(Of String, String)
        ' Create a lookup table mapping original names to DBF-compatible names.
        ' For each unique attribute name, if its length is > 10, truncate it.
        ' If the truncated name already exists, append an increasing numeric suffix
        ' and adjust the truncated portion so that the final length is at most 10.

        For Each origKey As String In attributeNames
            ' initially truncate the field to 10 characters
            Dim baseName As String = origKey
            If baseName.Length > 10 Then
                baseName = baseName.Substring(0, 10)
            End If

            ' Candidates are checked against names already assigned, so two originals never map to
            ' the same DBF name. A two-digit counter shortens the base to 8 characters, e.g.
            ' "Descript10".
            Dim newKey As String = baseName
            Dim i As Integer = 1

            ' Loop until we find a key that isn't used yet.
            While dictTempNames.Values.Contains(newKey)
                Dim suffix As String = i.ToString()
                Dim maxBaseLength As Integer = 10 - suffix.Length
                If maxBaseLength < 0 Then maxBaseLength = 0
                newKey = baseName.Substring(0, Math.Min(baseName.Length, maxBaseLength)) & suffix
                i += 1
            End While
            dictTempNames(origKey) = newKey
        Next

        ' Now create new features.
        For Each fet In features
            Dim renamedAttributes As New AttributesTable()
            For Each key As String In fet.Attributes.GetNames()
                ' Every key is present in the lookup because it was built from these same
                ' features. Values are re-added as strings.
                Dim newKey As String = dictTempNames(key)
                renamedAttributes.Add(newKey, fet.Attributes(key).ToString)
            Next
            fet.Attributes = renamedAttributes
        Next
    End Sub

    '------------------------------------------------------------------------------
    ' Helper: Ensure that each feature contains every attribute field present in at least one feature.
    Private Shared Sub EnsureUnionAttributes(features As List(Of Feature))
        ' Nothing to do for a missing or empty list.
        If features Is Nothing OrElse features.Count = 0 Then Return

        Dim attributeNames As New HashSet(Of String)
        ' Collect all attribute names in the feature list.
        For Each fet In features
            For Each key As String In fet.Attributes.GetNames()
                attributeNames.Add(key)
            Next
        Next
        ' For each feature, add any missing attribute fields (set to empty string).
        For Each fet In features
            For Each key As String In attributeNames
                ' Missing fields are added as empty strings, so running this twice changes
                ' nothing.
                If Not fet.Attributes.GetNames().Contains(key) Then
                    fet.Attributes.Add(key, "")
                End If
            Next
        Next
    End Sub

    '------------------------------------------------------------------------------
    ' Helper: Write a shapefile (.shp and .dbf) using the NetTopologySuite ShapefileDataWriter.
    Public Shared Sub WriteShapefile(features As List(Of Feature), geometryFactory As GeometryFactory, filePath As String)
        ' Create a new ShapefileDataWriter.
        ' Passing the geometry factory ensures the proper geometry type is set in the DBF.
        EnsureUnionAttributes(features)
        Dim shpWriter As New ShapefileDataWriter(filePath, geometryFactory)

        ' Build a DBF header from the attributes union.
        Dim dbfHeader As New DbaseFileHeader()
        ' Columns follow the order names first appear across the features. After
        ' EnsureUnionAttributes every feature carries every name, which the single fixed DBF
        ' column set requires.
        Dim attributeNames As New List(Of String)()
        For Each fet In features
            For Each key As String In fet.Attributes.GetNames()
                If Not attributeNames.Contains(key) Then
                    attributeNames.Add(key)
                End If
            Next
        Next

        ' Add a string field for each attribute (length 254 maximum allowed in DBF)
        For Each name As String In attributeNames
            ' Every field is a character column of width 254, the widest a DBF character field
            ' allows, so numeric values are exported as text.
            dbfHeader.AddColumn(name, "C"c, 254, 0)
        Next

        ' Re-create the header with the exact record count.
        dbfHeader = ShapefileDataWriter.GetHeader(dbfHeader.Fields, features.Count)
        ' The DBF header holds the record count, so it is rebuilt from the collected fields using
        ' features.Count. The features written must be exactly the ones counted.
        shpWriter.Header = dbfHeader

        ' Write all the features to the shapefile.
        shpWriter.Write(features)

        ' If the DBF file was written with the full file name plus .dbf, rename it.
        Dim dbf2 As String = filePath & ".dbf"
        Dim dbf As String = Path.ChangeExtension(filePath, "dbf")
        ' If the writer produced "name.shp.dbf", it is renamed to "name.dbf" so all shapefile
        ' parts share one base name.
        If File.Exists(dbf2) Then
            File.Move(dbf2, dbf)
        End If
    End Sub


    Public Shared Sub SyncToXData()
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ' One transaction covers every point. If an exception occurs before Commit, the
        ' transaction is disposed uncommitted and none of the XData changes are kept.
        Using tr As Transaction = doc.TransactionManager.StartTransaction()
            For Each pnt As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
                ' Get the ObjectId of the cogo point (typically a block reference).
                Dim pntId As ObjectId = pnt.objectIDBlock
                ' The entity is opened for write because its XData is replaced. Objects that are
                ' not entities are skipped.
                Dim entity As Entity = TryCast(tr.GetObject(pntId, OpenMode.ForWrite), Entity)
                If entity Is Nothing Then
                    Continue For
                End If

                ' Get the database record using the point's GUID.
                Dim recId As String = pnt.GUID
                Dim tableName As String = GetTable(recId)
                If String.IsNullOrEmpty(tableName) Then
                    Continue For
                End If

                ' Look up the record in the database.
                Dim record As BsonDocument = Nothing
                Try
                    Using db As New LiteDatabase(GetConnectionString())
                        Dim recordCollection As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)
                        record = recordCollection.FindById(recId)
                    End Using
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    Continue For
                End Try
                If record Is Nothing Then
                    Continue For
                End If

                ' Build a ResultBuffer with the table name and all the attribute pairs.
                Dim rb As New ResultBuffer()
                ' SyncFromXData reads back this layout. Group code 1001 carries the table name as
                ' the application name, followed by pairs of 1000 strings: field name, then value.
                ' Example for table Topo, field Desc = Fence, point 12: Topo, Desc, Fence,
                ' PointNumber, 12.
                rb.Add(New TypedValue(1001, tableName)) ' AppId with the table name
                For Each fieldName As String In record.Keys
                    If fieldName = "_id" Then
                        Continue For
                    End If
                    Dim val As String = ""
                    If record.ContainsKey(fieldName) Then
                        val = If(record(fieldName) IsNot Nothing, record(fieldName).ToString(), "")
                    End If
                    ' PointNumber and Code are always taken from the live point, not from the
                    ' stored record.
                    If fieldName = "PointNumber" Then
                        val = pnt.pointNumber.ToString
                    ElseIf fieldName = "Code" Then
                        val = pnt.pointDetails.code
                    End If
                    ' ToString gives the JSON form, so leading and trailing double quotes are
                    ' trimmed before storing.
                    val = val.Trim(""""c)
                    rb.Add(New TypedValue(1000, fieldName))
                    rb.Add(New TypedValue(1000, val))
                Next

                ' Assign the XData to the entity.
                entity.XData = rb
            Next
            tr.Commit()
        End Using
    End Sub

    Public Shared Sub SyncFromXData()
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        For Each pnt As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
            Dim pntId As ObjectId = pnt.objectIDBlock
            ' Each point gets its own read-only transaction. Every exit path commits it, and the
            ' final commit happens before the database write below.
            Using tr As Transaction = doc.TransactionManager.StartTransaction()
                Dim entity As Entity = TryCast(tr.GetObject(pntId, OpenMode.ForRead), Entity)
                If entity Is Nothing Then
                    tr.Commit()
                    Continue For
                End If

                ' Get the database record table name for this cogo point.
                Dim recId As String = pnt.GUID
                Dim tableName As String = GetTable(recId)
                If String.IsNullOrEmpty(tableName) Then
                    tr.Commit()
                    Continue For
                End If

                ' Get the entity's XData of the table's application (a point's block carries the point's own first).
                Dim rb As ResultBuffer = entity.GetXDataForApplication(tableName)
                If rb Is Nothing Then
                    tr.Commit()
                    Continue For
                End If
                ' XData is used only when its first value names the point's current table,
                ' compared ignoring case. XData naming any other table is ignored.
                Dim values() As TypedValue = rb.AsArray()
                ' The first value should be the table name; if not, skip.
                If values.Length < 1 OrElse Not values(0).Value.ToString.Equals(tableName, StringComparison.OrdinalIgnoreCase) Then
                    tr.Commit()
                    Continue For
                End If

                ' Reconstruct a new record from XData.
                Dim record As New BsonDocument()
                ' The record is rebuilt from the XData alone. Update replaces the stored document
                ' as a whole, so fields absent from the XData are removed from the record.
                record("_id") = recId
                ' Set the required values
                For i As Integer = 1 To values.Length - 1 Step 2
                    ' Values after the table name are read as name/value pairs. With 4 values the
                    ' pairs are (1,2) and (3, missing), so a trailing name without a value gets an
                    ' empty string.
                    Dim fieldName As String = ""
                    Dim fieldValue As String = ""

                    If (i) < values.Length Then
                        fieldName = values(i).Value.ToString
                    End If
                    If (i + 1) < values.Length Then
                        fieldValue = values(i + 1).Value.ToString
                    End If
                    record(fieldName) = fieldValue.Trim(""""c)
                Next

                ' This is set after the XData pairs, so the live point number and code override
                ' any values carried in XData.
                record("PointNumber") = pnt.pointNumber.ToString
                record("Code") = pnt.pointDetails.code
                tr.Commit()

                ' Upsert the record into the database.
                Try
                    Using db As New LiteDatabase(GetConnectionString())
                        Dim targetTable As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)
                        ' Update changes only an existing record with this id. When none exists
                        ' nothing is written and the result is False.
                        Dim didUpdate As Boolean = targetTable.Update(record)
                    End Using
                Catch ex As Autodesk.AutoCAD.Runtime.Exception

                End Try
            End Using
        Next
    End Sub

    '' Syncronizer for MDB Tables (Property sets)
    ' --- Sync FROM PropertySets to LiteDB for Civil 3D points and survey strings ---
    Public Shared Sub SyncFromPropertySets()
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument

        ' Handle Civil 3D points
        For Each pnt As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
            If pnt.isCivil3D Then
                ' Civil 3D points are found in the drawing by point number, while their record is
                ' keyed by the point's GUID.
                Dim pointId As ObjectId = ardLibraries.AJEBC3DCogoPointUtils.GetC3DPointObjectIdByValue(pnt.pointNumber, False, False)
                If Not pointId.IsNull Then
                    ' Look up the record.
                    Dim recId As String = pnt.GUID
                    Dim tableName As String = GetTable(recId)
                    If String.IsNullOrEmpty(tableName) Then Continue For
                    Dim record As BsonDocument = Nothing
                    Try
                        Using db As New LiteDatabase(GetConnectionString())
                            Dim recordCollection As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)
                            record = recordCollection.FindById(recId)
                        End Using
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        Continue For
                    End Try
                    If record Is Nothing Then Continue For

                    ' Read the properties from the PropertySet.
                    Using tr As Transaction = doc.Database.TransactionManager.StartTransaction()
                        Dim ent As Entity = TryCast(tr.GetObject(pointId, OpenMode.ForRead), Entity)
                        If ent Is Nothing Then
                            tr.Commit()
                            Continue For
                        End If

                        ' Lookup the table defintion
                        Dim pointPSetDef As ObjectId = GetPropertySetDefinitionByName(tableName, doc, tr)
                        ' The property set definition must be named exactly as the table. Points
                        ' without such a definition are skipped.
                        If pointPSetDef.IsNull Then
                            tr.Commit()
                            Continue For
                        End If

                        Dim allPSets As ObjectIdCollection = PropertyDataServices.GetPropertySets(ent)

                        ' Cycle through all the property sets on this point
                        ' find the property set, this assumes only one of each type
                        Dim pset As PropertySet = Nothing
                        For i As Integer = 0 To allPSets.Count - 1
                            Dim testPS As PropertySet = TryCast(tr.GetObject(allPSets(i), OpenMode.ForRead), PropertySet)
                            ' Only the first property set using that definition is read.
                            If testPS IsNot Nothing AndAlso testPS.PropertySetDefinition = pointPSetDef Then
                                pset = testPS
                                Exit For
                            End If
                        Next

                        ' If no property set is associated to this point with the given property set definition then skip
                        If pset Is Nothing Then
                            ' Skip
                        Else
                            ' Get the property set data from the definition
                            Dim pointPsetDefObject As PropertySetDefinition = TryCast(tr.GetObject(pset.PropertySetDefinition, OpenMode.ForRead), PropertySetDefinition)
                            If Not pointPsetDefObject Is Nothing Then
                                For Each psdItem As PropertySetData In pset.PropertySetData
                                    Dim psdDef As PropertyDefinition = GetPropertyDefinitionFromData(psdItem, pointPsetDefObject)
                                    If psdDef IsNot Nothing Then
                                        ' Surrounding double quotes are trimmed before storing.
                                        Dim value As String = psdItem.GetData().ToString().Trim(""""c)
                                        ' The record was loaded from the database, so fields the
                                        ' property set lacks keep their stored values. Property
                                        ' names not yet in the record are added.
                                        record(psdDef.Name) = value
                                    End If
                                Next
                                ' Preserve the PointNumber and Code
                                record("PointNumber") = pnt.pointNumber.ToString
                                ' Set after the property values, together with PointNumber just
                                ' above, so the property set can never change the point number or
                                ' code.
                                record("Code") = pnt.pointDetails.code
                            End If
                        End If
                        tr.Commit()
                    End Using

                    ' Upsert the record into the database.
                    Try
                        Using db As New LiteDatabase(GetConnectionString())
                            Dim targetTable As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)
                            ' Update only writes when the record already exists. No record is
                            ' inserted here.
                            Dim didUpdate As Boolean = targetTable.Update(record)
                        End Using
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception

                    End Try
                End If
            End If
        Next

        ' Handle survey strings
        For Each pg As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            For Each surveyString As BELVETECSurveyString In pg.surveyStringsList
                ' Skip if both poly handles are empty.
                Dim [handles] As New List(Of String)
                ' Both the 2D and the 3D polyline may carry the set. They are read in that order
                ' into the same record, so for a property both share, the 3D value is the one
                ' kept.
                If Not String.IsNullOrEmpty(surveyString.Poly2dHandle) Then [handles].Add(surveyString.Poly2dHandle)
                If Not String.IsNullOrEmpty(surveyString.Poly3dHandle) Then [handles].Add(surveyString.Poly3dHandle)
                If [handles].Count = 0 Then Continue For

                ' Lookup the record in the DB.
                Dim recId As String = surveyString.GUID
                Dim tableName As String = GetTable(recId)
                If String.IsNullOrEmpty(tableName) Then Continue For
                Dim record As BsonDocument = Nothing
                Try
                    Using db As New LiteDatabase(GetConnectionString())
                        Dim recordCollection As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)
                        record = recordCollection.FindById(recId)
                    End Using
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    Continue For
                End Try
                If record Is Nothing Then Continue For

                ' For each survey string entity handle, open the entity, find its PropertySet on the Surveystring definiton, and update the record.
                For Each handle As String In [handles]
                    Dim isHandle As Boolean = False
                    Dim surveystringGeoID As ObjectId = AJEBCADUtilities.returnObjectID(handle, isHandle)
                    If surveystringGeoID = ObjectId.Null Then
                        Continue For
                    End If
                    Using tr As Transaction = doc.Database.TransactionManager.StartTransaction()
                        Dim ent As Entity = TryCast(tr.GetObject(surveystringGeoID, OpenMode.ForRead), Entity)
                        If ent Is Nothing Then
                            tr.Commit()
                            Continue For
                        End If

                        Dim pointPSetDef As ObjectId = GetPropertySetDefinitionByName(tableName, doc, tr)
                        If pointPSetDef.IsNull Then
                            tr.Commit()
                            Continue For
                        End If

                        Dim allPSets As ObjectIdCollection = PropertyDataServices.GetPropertySets(ent)

                        ' Cycle through all the property sets on this string
                        ' find the property set, this assumes only one of each type
                        Dim pset As PropertySet = Nothing
                        For i As Integer = 0 To allPSets.Count - 1
                            Dim testPS As PropertySet = TryCast(tr.GetObject(allPSets(i), OpenMode.ForRead), PropertySet)
                            If testPS IsNot Nothing AndAlso testPS.PropertySetDefinition = pointPSetDef Then
                                pset = testPS
                                Exit For
                            End If
                        Next

                        ' If no property set is associated to this string with the given property set definition then skip
                        If pset Is Nothing Then
                            ' Skip
                        Else
                            ' Get the property set data from the definition
                            Dim pSetDefinitionObject As PropertySetDefinition = TryCast(tr.GetObject(pset.PropertySetDefinition, OpenMode.ForRead), PropertySetDefinition)

                            If Not pSetDefinitionObject Is Nothing Then

                                For Each psdItem As PropertySetData In pset.PropertySetData
                                    Dim psdDef As PropertyDefinition = GetPropertyDefinitionFromData(psdItem, pSetDefinitionObject)
                                    If psdDef IsNot Nothing Then
                                        Dim value As String = psdItem.GetData().ToString().Trim(""""c)
                                        record(psdDef.Name) = value
                                    End If
                                Next
                                ' Preserve the Code
                                record("Code") = surveyString.Code

                                ' Upsert the record into the database.
                                Try
                                    ' The record is written after each handle. The 2D values are
                                    ' stored first and then overwritten by 3D values where names
                                    ' repeat.
                                    Using db As New LiteDatabase(GetConnectionString())
                                        Dim targetTable As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName)
                                        Dim wasUpdated As Boolean = targetTable.Update(record)
                                    End Using
                                Catch ex As Autodesk.AutoCAD.Runtime.Exception

                                End Try

                            End If
                        End If
                        tr.Commit()
                    End Using

                Next
            Next ' Survey string in list
        Next ' Point Group
    End Sub

    Public Shared Sub CreateOrUpdatePropertySetsForSurveyStrings()
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        ' One transaction covers every string. New definitions and property sets are kept only
        ' when it reaches Commit.
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            For Each pg As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                For Each surveyString As BELVETECSurveyString In pg.surveyStringsList

                    Dim [handles] As New List(Of String)
                    If Not String.IsNullOrEmpty(surveyString.Poly2dHandle) Then [handles].Add(surveyString.Poly2dHandle)
                    If Not String.IsNullOrEmpty(surveyString.Poly3dHandle) Then [handles].Add(surveyString.Poly3dHandle)
                    If [handles].Count = 0 Then Continue For

                    ' Use the CodeStringer's unique GUID for lookup.
                    Dim recId As String = surveyString.GUID
                    Dim tableName As String = GetTable(recId)
                    If String.IsNullOrEmpty(tableName) Then Continue For

                    Dim record As BsonDocument = Nothing
                    Try
                        Using dbLite As New LiteDatabase(GetConnectionString())
                            Dim collection As ILiteCollection(Of BsonDocument) = dbLite.GetCollection(Of BsonDocument)(tableName)
                            record = collection.FindById(recId)
                        End Using
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        Continue For
                    End Try
                    If record Is Nothing Then Continue For

                    ' The table's property set definition is created on first use, so each table
                    ' referenced by a string ends up with one.
                    Dim psTypeId As ObjectId = GetOrCreatePropertySetDefinition(tableName, doc, tr)

                    ' For each survey string entity handle, open the entity, find its PropertySet on the table's definition, and update it from the record.
                    For Each handle As String In [handles]
                        Dim isHandle As Boolean = False
                        Dim objID As ObjectId = AJEBCADUtilities.returnObjectID(handle, isHandle)
                        If objID = ObjectId.Null Then Continue For
                        Dim ent As Entity = TryCast(tr.GetObject(objID, OpenMode.ForWrite), Entity)
                        If ent Is Nothing Then Continue For

                        ' Loop through the object and check to see if it has a property set
                        Dim entPSets As ObjectIdCollection = PropertyDataServices.GetPropertySets(ent)
                        Dim found As Boolean = False
                        For i As Integer = 0 To entPSets.Count - 1
                            ' Opened for write because UpdatePropertySetData sets values on it.
                            Dim ps As PropertySet = TryCast(tr.GetObject(entPSets(i), OpenMode.ForWrite), PropertySet)

                            ' If the property set exists and the property set definitiona alligns with this one then update it
                            If ps IsNot Nothing AndAlso ps.PropertySetDefinition = psTypeId Then
                                found = True
                                UpdatePropertySetData(ps, record, tr)
                                Exit For
                            End If
                        Next
                        ' If no property set exists, attempt to add one and update with values
                        If Not found Then
                            ' After attaching a new set, it is looked up again by definition to
                            ' get the PropertySet object to fill.
                            PropertyDataServices.AddPropertySet(ent, psTypeId)
                            Dim ps As PropertySet = GetPropertySetByDefinition(ent, psTypeId, tr)
                            If ps IsNot Nothing Then
                                UpdatePropertySetData(ps, record, tr)
                            End If
                        End If
                    Next
                Next ' string in list
            Next ' Point Group
            tr.Commit()
        End Using
    End Sub

    Public Shared Sub CreateOrUpdatePropertySetsForCivil3DPoints()
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            For Each pnt As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
                If pnt.isCivil3D Then
                    ' Civil 3D points are found by point number, and their record by GUID below.
                    Dim pointId As ObjectId = ardLibraries.AJEBC3DCogoPointUtils.GetC3DPointObjectIdByValue(pnt.pointNumber, False, False)
                    If Not pointId.IsNull Then
                        Dim ent As Entity = TryCast(tr.GetObject(pointId, OpenMode.ForWrite), Entity)
                        If ent Is Nothing Then
                            Continue For
                        End If

                        ' Use the CogoPoint's unique GUID for lookup.
                        Dim recId As String = pnt.GUID
                        Dim tableName As String = GetTable(recId)
                        If String.IsNullOrEmpty(tableName) Then Continue For

                        Dim record As BsonDocument = Nothing
                        Try
                            Using dbLite As New LiteDatabase(GetConnectionString())
                                Dim collection As ILiteCollection(Of BsonDocument) = dbLite.GetCollection(Of BsonDocument)(tableName)
                                record = collection.FindById(recId)
                            End Using
                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                            Continue For
                        End Try
                        If record Is Nothing Then Continue For

                        ' The definition is created on first use, as for survey strings.
                        Dim psTypeId As ObjectId = GetOrCreatePropertySetDefinition(tableName, doc, tr)
                        Dim entPSets As ObjectIdCollection = PropertyDataServices.GetPropertySets(ent)
                        Dim found As Boolean = False
                        For i As Integer = 0 To entPSets.Count - 1
                            Dim ps As PropertySet = TryCast(tr.GetObject(entPSets(i), OpenMode.ForWrite), PropertySet)
                            If ps IsNot Nothing Then
                                If ps.PropertySetDefinition = psTypeId Then
                                    found = True
                                    UpdatePropertySetData(ps, record, tr)
                                    Exit For
                                End If
                            End If
                        Next
                        If Not found Then
                            PropertyDataServices.AddPropertySet(ent, psTypeId)
                            Dim ps As PropertySet = GetPropertySetByDefinition(ent, psTypeId, tr)
                            If ps IsNot Nothing Then
                                UpdatePropertySetData(ps, record, tr)
                            End If
                        End If
                    End If
                End If
            Next
            tr.Commit()
        End Using
    End Sub


    ' Retrieves the ObjectId of an existing PropertySetDefinition with a Name equal to targetName.
    ' If none is found, creates and adds a new one.
    Public Shared Function GetOrCreatePropertySetDefinition(targetName As String, doc As Document, tr As Transaction) As ObjectId
        ' First, search for an existing definition by examining the NamedObjectsDictionary.
        Dim existingId As ObjectId = GetPropertySetDefinitionByName(targetName, doc, tr)
        ' An existing definition is reused, so repeated runs add no second one for the same table.
        If Not existingId.IsNull Then
            Return existingId
        End If

        ' If none exists, create a new PropertySetDefinition.
        Dim newPSDef As New PropertySetDefinition()
        newPSDef.SetToStandard(doc.Database)
        newPSDef.SubSetDatabaseDefaults(doc.Database)
        newPSDef.AlternateName = targetName
        newPSDef.Description = "Created by Stringer Topo"
        newPSDef.IsVisible = True


        ' Add the new definition to this documents NamedObjectsDictionary
        Dim dict As DBDictionary = TryCast(tr.GetObject(doc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite), DBDictionary)
        ' The definition is stored in the named objects dictionary with the table name as its key.
        dict.SetAt(targetName, newPSDef)
        tr.AddNewlyCreatedDBObject(newPSDef, True)

        Return newPSDef.ObjectId
    End Function

    Private Shared Sub UpdatePropertySetData(
    ps As PropertySet,
    record As BsonDocument,
    ByRef tr As Transaction)
        ' Attempt to open the property set definition for write so we can add new property definitions if needed.
        Dim psDef As PropertySetDefinition = TryCast(tr.GetObject(ps.PropertySetDefinition, OpenMode.ForWrite), PropertySetDefinition)
        ' The definition is opened for write because record fields with no matching property
        ' definition get one added as Text.
        If psDef Is Nothing Then Exit Sub

        ' Loop through all fields in the record and see if there is a match
        For Each fieldName As String In record.Keys
            ' Skip fields we do not want to update
            Select Case fieldName
                ' _id is the only field not copied. PointNumber and Code are copied like any other
                ' field.
                Case "_id" : Continue For
            End Select

            Dim fieldValue As String = If(record(fieldName) IsNot Nothing, record(fieldName).ToString(), "")
            ' ToString gives the JSON form, so surrounding quotes are removed. A stored Fence
            ' reaches the property set as Fence.
            fieldValue = fieldValue.Trim(""""c)

            ' Find (or create) the corresponding property definition in the table property set definition
            Dim psdFieldDef As PropertyDefinition = Nothing
            For Each pd As PropertyDefinition In psDef.Definitions
                If pd.Name = fieldName Then
                    psdFieldDef = pd
                    Exit For
                End If
            Next
            If psdFieldDef Is Nothing Then
                psdFieldDef = New PropertyDefinition()
                psdFieldDef.Name = fieldName
                psdFieldDef.DataType = Autodesk.Aec.PropertyData.DataType.Text
                psDef.Definitions.Add(psdFieldDef)
            End If

            ' Find the property set's item that matches this definition and update its value
            For Each psd As PropertySetData In ps.PropertySetData
                ' Values are matched to definitions by Id, not by name.
                If psd.Id = psdFieldDef.Id Then
                    psd.SetData(fieldValue)
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Finds the definition whose Id matches the data item's Id. Returns Nothing when no definition
    ''' has that Id.
    ''' </summary>
    Private Shared Function GetPropertyDefinitionFromData(psdItem As PropertySetData, psdOwner As PropertySetDefinition) As PropertyDefinition
        For Each pd As PropertyDefinition In psdOwner.Definitions
            If pd.Id = psdItem.Id Then Return pd
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Scans only the direct entries of the named objects dictionary, opening each for read.
    ''' Returns the first property set definition whose Name equals targetName, or ObjectId.Null
    ''' when none does.
    ''' </summary>
    Private Shared Function GetPropertySetDefinitionByName(targetName As String, doc As Autodesk.AutoCAD.ApplicationServices.Document, tr As Autodesk.AutoCAD.DatabaseServices.Transaction) As ObjectId
        Dim nod As DBDictionary = TryCast(tr.GetObject(doc.Database.NamedObjectsDictionaryId, OpenMode.ForRead), DBDictionary)
        If nod IsNot Nothing Then
            ' Loop through all entries in the dictionary.
            For Each entry As DBDictionaryEntry In nod
                ' Get the dictionary record based on the value in the record.
                Dim rec As DBObject = tr.GetObject(entry.Value, OpenMode.ForRead)
                If TypeOf rec Is PropertySetDefinition Then
                    Dim psDef As PropertySetDefinition = CType(rec, PropertySetDefinition)
                    ' Check if the definition's Name matches.
                    If psDef.Name = targetName Then
                        Return psDef.ObjectId
                    End If
                End If
            Next
        End If
        Return ObjectId.Null
    End Function
    ' Gets a PropertySet from an entity based on a given PropertySetDefinition.
    ' Returns Nothing if the entity does not have a property set of that definition.
    Private Shared Function GetPropertySetByDefinition(ent As Entity, psdId As ObjectId, tr As Transaction) As PropertySet
        ' get all the property sets for this enity
        Dim allSets As ObjectIdCollection = PropertyDataServices.GetPropertySets(ent)

        ' Cycle through each property set and check to see if the property set definition is equal to the one we are tracking
        For i As Integer = 0 To allSets.Count - 1
            Dim ps As PropertySet = TryCast(tr.GetObject(allSets(i), OpenMode.ForRead), PropertySet)
            If ps IsNot Nothing AndAlso ps.PropertySetDefinition = psdId Then
                Return ps
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Example: "Top-Of Wall" becomes "Top_Of_Wall", "2nd Level" becomes "F2nd_Level", and an empty
    ''' name becomes "F".
    ''' </summary>
    Private Shared Function SanitizeFieldName(name As String) As String
        ' Replace invalid characters with underscore.
        Dim newName As String = System.Text.RegularExpressions.Regex.Replace(name, "[^A-Za-z0-9_]", "_")
        ' Ensure that the name starts with a letter.
        If String.IsNullOrEmpty(newName) OrElse Not Char.IsLetter(newName(0)) Then
            newName = "F" & newName
        End If
        Return newName
    End Function

    Public Shared Sub RestoreDatabase(backupFilePath As String)
        Try
            Dim connectionString As String = GetConnectionString()
            ' The token is found as in BackupDatabase, and the live database file is then
            ' overwritten by the backup.
            Dim filenameToken As String = connectionString.Split(";"c).FirstOrDefault(Function(s) s.StartsWith("Filename="))
            Dim currentDBFileName As String = filenameToken?.Replace("Filename=", "").Trim()
            If File.Exists(backupFilePath) AndAlso currentDBFileName IsNot Nothing Then
                File.Copy(backupFilePath, currentDBFileName, True)
            Else
                ' This exception and any IO errors are not AutoCAD exceptions, so the message box
                ' below does not show them and they reach the caller.
                Throw New FileNotFoundException("Backup or database file not found.")
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            MessageBox.Show("Error restoring database: " & ex.Message)
        End Try
    End Sub

End Class
