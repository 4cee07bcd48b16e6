' Defines the per-code style records, the named sets that group them, and a shared manager that
' holds every set in memory and saves the list to a binary file. Survey strings find a set by GUID
' through the manager and then a style by GUID inside that set, so both GUIDs must stay stable for
' those links to hold. A set moves its data to and from the editor form by fixed grid column
' positions. Reading goes through SearchAssembliesBinder, which limits deserialized types to the
' two serializable classes plus primitives, strings, arrays and lists of those, and maps the older
' assembly names onto the loaded LANTERIX.BIM assembly.
Imports System.Windows.Forms
Imports AcDb = Autodesk.AutoCAD.DatabaseServices

Imports ardLibraries
Imports ardLibraries.modPublics.zdat

''' <summary>
''' One row of a style set: whether strings with this code become breaklines and 2D or 3D linework,
''' and on which layers.
''' </summary>
<Serializable()>
Public Class BELVETECSurveyStringStyle
    Private _code As String
    Private _addAsBreakline As Boolean = True
    Private _create2DLinework As Boolean = True
    Private _layer2D As String
    Private _create3DLinework As Boolean = False
    Private _layer3D As String
    Private _LANTERIXTemplate As String = "None"
    ''' <summary>
    ''' Each instance created with New gets a freshly generated GUID, including every row that
    ''' setFromForm rebuilds.
    ''' </summary>
    Private _GUID As String = BELVETECUtilities.GenerateGUID()
    Public Property Code As String
        Get
            Code = _code
        End Get
        Set(value As String)
            _code = value
        End Set
    End Property

    Public Property AddAsBreakline As Boolean
        Get
            AddAsBreakline = _addAsBreakline
        End Get
        Set(value As Boolean)
            _addAsBreakline = value
        End Set
    End Property

    Public Property Create2DLinework As Boolean
        Get
            Create2DLinework = _create2DLinework
        End Get
        Set(value As Boolean)
            _create2DLinework = value
        End Set
    End Property

    Public Property Layer2D As String
        Get
            Layer2D = _layer2D
        End Get
        Set(value As String)
            _layer2D = value
        End Set
    End Property

    Public Property Create3DLinework As Boolean
        Get
            Create3DLinework = _create3DLinework
        End Get
        Set(value As Boolean)
            _create3DLinework = value
        End Set
    End Property

    Public Property Layer3D As String
        Get
            Layer3D = _layer3D
        End Get
        Set(value As String)
            _layer3D = value
        End Set
    End Property

    Public Property LANTERIXTemplate As String
        Get
            LANTERIXTemplate = _LANTERIXTemplate
        End Get
        Set(value As String)
            _LANTERIXTemplate = value
        End Set
    End Property

    Public Property GUID As String
        Get
            GUID = _GUID
        End Get
        Set(value As String)
            _GUID = value
        End Set
    End Property
End Class

<Serializable()>
Public Class BELVETECSurveyStringSetTable
    ''' <summary>
    ''' Format stamp checked by read. Sets loaded with version 0 get both output flags switched on
    ''' before they are restamped as 2.
    ''' </summary>
    Private _fileVersion As Integer = 2
    Private _name As String
    Private _GUID As String = BELVETECUtilities.GenerateGUID()
    Private _surveyStringsList As New List(Of BELVETECSurveyStringStyle)
    Private _onlyProcessStringNumbers As Boolean = False
    Private _output2dLineWork As Boolean = True
    Private _output3dLineWork As Boolean = True

    Public Property Name As String
        Get
            Name = _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property GUID As String
        Get
            GUID = _GUID
        End Get
        Set(value As String)
            _GUID = value
        End Set
    End Property

    Public Property SurveyStringsList As List(Of BELVETECSurveyStringStyle)
        Get
            SurveyStringsList = _surveyStringsList
        End Get
        Set(value As List(Of BELVETECSurveyStringStyle))
            _surveyStringsList = value
        End Set
    End Property

    Public Property OnlyProcessStringNumbers As Boolean
        Get
            OnlyProcessStringNumbers = _onlyProcessStringNumbers
        End Get
        Set(value As Boolean)
            _onlyProcessStringNumbers = value
        End Set
    End Property

    Public Property Output2dLineWork As Boolean
        Get
            Output2dLineWork = _output2dLineWork
        End Get
        Set(value As Boolean)
            _output2dLineWork = value
        End Set
    End Property

    Public Property Output3dLineWork As Boolean
        Get
            Output3dLineWork = _output3dLineWork
        End Get
        Set(value As Boolean)
            _output3dLineWork = value
        End Set
    End Property

    Public Property FileVersion As Integer
        Get
            FileVersion = _fileVersion
        End Get
        Set(value As Integer)
            _fileVersion = value
        End Set
    End Property

    ''' <summary>
    ''' Linear search by GUID that returns Nothing when no style in the list matches.
    ''' </summary>
    Public Function returnStyle(guid As String) As BELVETECSurveyStringStyle
        For Each style As BELVETECSurveyStringStyle In _surveyStringsList
            If style.GUID = guid Then
                Return style
            End If
        Next
    End Function

    ''' <summary>
    ''' Fills the editor form from this set. Grid columns are fixed by position: 0 code, 1
    ''' breakline, 2 create 2D, 3 2D layer, 4 create 3D, 5 3D layer, 6 template. Each combo cell
    ''' gets its item list before its value is set, because a combo cell whose value is not among
    ''' its items raises a DataGridView data error.
    ''' </summary>
    Public Sub setToForm(ByRef curForm As AJEBfrmSurveyStringSetTable)
        curForm.txtName.Text = Name
        ' The rows are cleared first so that repeated calls do not append duplicate rows.
        curForm.dgvStringList.Rows.Clear()
        curForm.chkOnlyUseStringNumbers.Checked = Me.OnlyProcessStringNumbers
        curForm.chkOutput2dLinework.Checked = Output2dLineWork
        curForm.chkOutput3dLinework.Checked = Output3dLineWork

        For Each surveyString As BELVETECSurveyStringStyle In SurveyStringsList

            curForm.dgvStringList.Rows.Add()
            Dim newRow As DataGridViewRow = curForm.dgvStringList.Rows(curForm.dgvStringList.RowCount - 1)
            Dim layerCell2D As DataGridViewComboBoxCell = newRow.Cells(3)
            Dim layerCell3D As DataGridViewComboBoxCell = newRow.Cells(5)
            Dim templateCell As DataGridViewComboBoxCell = newRow.Cells(6)
            BELVETECUtilities.PopulateCADLayersDGV(layerCell2D)
            BELVETECUtilities.PopulateCADLayersDGV(layerCell3D)
            BELVETECUtilities.PopulateLANTERIXTemplatesDGV(templateCell)
            newRow.Cells(0).Value = surveyString.Code
            newRow.Cells(1).Value = surveyString.AddAsBreakline
            newRow.Cells(2).Value = surveyString.Create2DLinework
            newRow.Cells(3).Value = surveyString.Layer2D
            newRow.Cells(4).Value = surveyString.Create3DLinework
            newRow.Cells(5).Value = surveyString.Layer3D
            newRow.Cells(6).Value = surveyString.LANTERIXTemplate

        Next
    End Sub

    ''' <summary>
    ''' Replaces the whole style list from the form. Each kept row becomes a new style object with a
    ''' fresh GUID, so style GUIDs are not carried over from before the edit.
    ''' </summary>
    Public Sub setFromForm(ByVal curForm As AJEBfrmSurveyStringSetTable)
        SurveyStringsList.Clear()
        Name = curForm.txtName.Text
        OnlyProcessStringNumbers = curForm.chkOnlyUseStringNumbers.Checked
        Output2dLineWork = curForm.chkOutput2dLinework.Checked
        Output3dLineWork = curForm.chkOutput3dLinework.Checked
        For Each row As DataGridViewRow In curForm.dgvStringList.Rows
            Dim newString As New BELVETECSurveyStringStyle
            ' Rows whose code cell is blank are skipped.
            If row.Cells(0).Value <> "" Then
                newString.Code = row.Cells(0).Value
                newString.AddAsBreakline = Convert.ToBoolean(row.Cells(1).Value)
                newString.Create2DLinework = Convert.ToBoolean(row.Cells(2).Value)
                newString.Layer2D = row.Cells(3).Value
                newString.Create3DLinework = Convert.ToBoolean(row.Cells(4).Value)
                newString.Layer3D = row.Cells(5).Value
                newString.LANTERIXTemplate = row.Cells(6).Value
                SurveyStringsList.Add(newString)
            End If
        Next

    End Sub
End Class

''' <summary>
''' Process-wide store of all style sets; survey strings resolve their set through
''' returnStringSetUsingGUID.
''' </summary>
Public Class BELVETECSurveyStringSetTableManager
    Public Shared surveyStringSetTableList As New List(Of BELVETECSurveyStringSetTable)
    ''' <summary>
    ''' Returns a name that no other set uses, ignoring the set with the given GUID so that a set
    ''' can keep its own name. On a clash it appends an index to the original name and restarts the
    ''' scan: setting i to -1 makes Next bring it back to 0. With sets named A and A (1) under other
    ''' GUIDs, asking for A tries A (1), then A (2), and returns A (2).
    ''' </summary>
    Public Shared Function setUniqueNameCodeSet(name As String, guid As String) As String
        Dim newName As String = name
        Dim needIndex As Boolean = False
        Dim index As Integer = 0
        For i = 0 To surveyStringSetTableList.Count - 1
            If surveyStringSetTableList(i).Name = name And Not (surveyStringSetTableList(i).GUID = guid) Then
                needIndex = True
                index = index + 1
                name = newName & " (" & index & ")"
                i = -1
            End If
        Next
        setUniqueNameCodeSet = name
    End Function

    ''' <summary>
    ''' Returns Nothing when no set in the list has the GUID.
    ''' </summary>
    Public Shared Function returnStringSetUsingGUID(guid As String) As BELVETECSurveyStringSetTable
        For Each stringSet As BELVETECSurveyStringSetTable In surveyStringSetTableList
            If stringSet.GUID = guid Then
                Return stringSet
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the first set whose name matches, or Nothing if none does.
    ''' </summary>
    Public Shared Function returnStringSet(name As String) As BELVETECSurveyStringSetTable
        For Each stringSet As BELVETECSurveyStringSetTable In surveyStringSetTableList
            If stringSet.Name = name Then
                Return stringSet
            End If
        Next
    End Function
    ''' <summary>
    ''' Replaces the whole in-memory list from a binary file, falling back to surveyStringsSets.dat
    ''' in the common folder when the given path does not exist. If deserialization throws, the
    ''' exception is only printed and the previous list stays in place, because the assignment never
    ''' runs.
    ''' </summary>
    Public Shared Sub read(ByVal filePath As String)
        If Not System.IO.File.Exists(filePath) Then
            filePath = filePaths.commonFolder & "surveyStringsSets.dat"
        End If
        Try
            If System.IO.File.Exists(filePath) Then
                Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' The binder restricts which types the file may contain; any other type stops
                ' deserialization with a SerializationException.
                formatter.Binder = New SearchAssembliesBinder(Reflection.Assembly.GetExecutingAssembly, True, {GetType(BELVETECSurveyStringSetTable), GetType(BELVETECSurveyStringStyle)})
                ' The file is opened with no sharing, so other readers and writers are locked out
                ' until Close.
                Dim fs As System.IO.Stream = New System.IO.FileStream(filePath, System.IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
                surveyStringSetTableList = formatter.Deserialize(fs)
                fs.Close()
                'upgrade each existing surveyStringSetTable to new version
                For Each stringSet As BELVETECSurveyStringSetTable In surveyStringSetTableList
                    ' Sets stored as version 0 get both output flags turned on, and every loaded
                    ' set is then restamped as version 2.
                    If stringSet.FileVersion = 0 Then
                        stringSet.Output2dLineWork = True
                        stringSet.Output3dLineWork = True
                    End If
                    stringSet.FileVersion = 2
                Next

            End If

        Catch ex As Exception
            debugPrintException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Serializes the entire list and replaces any existing file at the path; errors are printed
    ''' and not rethrown.
    ''' </summary>
    Public Shared Sub write(ByVal filePath As String)
        Try
            Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            Dim fs As System.IO.Stream = New System.IO.FileStream(filePath, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            formatter.Serialize(fs, surveyStringSetTableList)
            fs.Close()
        Catch ex As Exception
            debugPrintException(ex)
        End Try
    End Sub

End Class

''' <summary>
''' Resolves type names during binary deserialization by searching the given assembly and,
''' optionally, its referenced assemblies. When it is given an allowed-type list, it rejects any
''' type outside that list.
''' </summary>
Friend NotInheritable Class SearchAssembliesBinder
    Inherits System.Runtime.Serialization.SerializationBinder

    Private ReadOnly _searchInDlls As Boolean
    Private ReadOnly _currentAssembly As System.Reflection.Assembly
    Private ReadOnly _allowedTypes As HashSet(Of Type)
    ''' <summary>
    ''' This is shared across instances, so the AssemblyResolve handler is attached to the
    ''' application domain only once, however many binders are created.
    ''' </summary>
    Public Shared AssemblyResolveHandlerSet As Boolean = False

    Public Sub New(currentAssembly As System.Reflection.Assembly, searchInDlls As Boolean)
        _currentAssembly = currentAssembly
        _searchInDlls = searchInDlls
        If Not AssemblyResolveHandlerSet Then
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf OnAssemblyResolve
            AssemblyResolveHandlerSet = True
        End If
    End Sub

    ''' <summary>
    ''' With this overload every bound type is checked. The two-argument overload leaves
    ''' _allowedTypes Nothing, which turns the check off.
    ''' </summary>
    Public Sub New(currentAssembly As System.Reflection.Assembly, searchInDlls As Boolean, allowedTypes As IEnumerable(Of Type))
        Me.New(currentAssembly, searchInDlls)
        _allowedTypes = New HashSet(Of Type)(allowedTypes)
    End Sub

    ''' <summary>
    ''' Accepts arrays by their element type, primitives, String, the listed types, and List(Of T)
    ''' when every type argument is accepted. For example, a List(Of BELVETECSurveyStringSetTable)
    ''' passes when that class is listed, while a Dictionary of the same is refused.
    ''' </summary>
    Private Function IsAllowedType(t As Type) As Boolean
        If t.IsArray Then
            Return IsAllowedType(t.GetElementType())
        End If
        If t.IsPrimitive OrElse t Is GetType(String) OrElse _allowedTypes.Contains(t) Then
            Return True
        End If
        If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(List(Of )) Then
            Return t.GetGenericArguments().All(Function(a) IsAllowedType(a))
        End If
        Return False
    End Function

    ''' <summary>
    ''' Tries the current assembly first and then, when enabled, its references, forming
    ''' assembly-qualified names for Type.GetType. With an allowed list, a type that is found but
    ''' not allowed and a type found nowhere both throw. Without the list, a type that is not found
    ''' yields Nothing, which leaves resolution to the formatter.
    ''' </summary>
    Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
        Dim assemblyNames As New List(Of System.Reflection.AssemblyName)
        assemblyNames.Add(_currentAssembly.GetName())
        If _searchInDlls Then
            assemblyNames.AddRange(_currentAssembly.GetReferencedAssemblies())
        End If
        For Each an As System.Reflection.AssemblyName In assemblyNames
            Dim foundType As Type = GetTypeToDeserialize(typeName, an)
            If foundType IsNot Nothing Then
                If _allowedTypes IsNot Nothing AndAlso Not IsAllowedType(foundType) Then
                    Throw New System.Runtime.Serialization.SerializationException("Type not permitted in this file: " & typeName)
                End If
                Return foundType
            End If
        Next
        If _allowedTypes IsNot Nothing Then
            Throw New System.Runtime.Serialization.SerializationException("Type not permitted in this file: " & typeName)
        End If
        Return Nothing
    End Function

    Private Shared Function GetTypeToDeserialize(typeName As String, an As System.Reflection.AssemblyName) As Type
        ' Joins the type name and the assembly's full name with a comma to form the
        ' assembly-qualified name that Type.GetType expects. A load through that name can raise
        ' AssemblyResolve, which OnAssemblyResolve answers.
        Dim fullTypeName As String = String.Format("{0}, {1}", typeName, an.FullName)
        Dim foundType As Type = Type.GetType(fullTypeName)
        Return foundType
    End Function

    ''' <summary>
    ''' Requests for assemblies named modelViewerSuite or stringTheory are answered with the
    ''' first loaded assembly whose full name contains LANTERIX.BIM, so files whose stored types
    ''' name those assemblies still load. Any other request, or no such loaded assembly, returns
    ''' Nothing.
    ''' </summary>
    Private Shared Function OnAssemblyResolve(sender As Object, reArgs As ResolveEventArgs) As System.Reflection.Assembly
        If reArgs.Name.StartsWith("modelViewerSuite,") Then
            Dim requestedName As New System.Reflection.AssemblyName(reArgs.Name)
            requestedName.Name = requestedName.Name.Replace("modelViewerSuite", "LANTERIX.BIM")
            Dim loadedAssemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each loadedAssembly As System.Reflection.Assembly In loadedAssemblies
                Dim loadedName As System.Reflection.AssemblyName = loadedAssembly.GetName()
                If loadedName.FullName.Contains("LANTERIX.BIM") Then
                    Return loadedAssembly
                End If
            Next
        End If
        If reArgs.Name.StartsWith("stringTheory,") Then
            Dim requestedName As New System.Reflection.AssemblyName(reArgs.Name)
            requestedName.Name = requestedName.Name.Replace("stringTheory", "LANTERIX.BIM")
            Dim loadedAssemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each loadedAssembly As System.Reflection.Assembly In loadedAssemblies
                Dim loadedName As System.Reflection.AssemblyName = loadedAssembly.GetName()
                If loadedName.FullName.Contains("LANTERIX.BIM") Then
                    Return loadedAssembly
                End If
            Next
        End If
        Return Nothing
    End Function
End Class
