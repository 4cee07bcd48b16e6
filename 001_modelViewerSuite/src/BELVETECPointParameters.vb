' Holds the suffix texts that mark a survey point's string behaviour (arc, line, surface exclude,
' rectangle, close, two-point arc, box, don't-string), plus a map from suffix text to template
' name, and saves them to a binary file in the common folder. Each parsing method splits a point
' code on the first character of Symbol. The text before it is the base code and the text after it
' is the parameter, which is matched against the configured suffixes. addPointParameter and
' clearPointParameter rewrite the manager's copy of a point, rebuild its full code and reapply its
' code format. setToForm and setFromForm copy the settings to and from the editing form, and
' pointParamIO.read and write load and save the whole object.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
<Serializable>
Public Class BELVETECPointParameters
    ''' <summary>
    ''' Only the first character is used as the separator, through CChar, so with the default "."
    ''' the code "KERB.F" splits into "KERB" and "F".
    ''' </summary>
    Private _symbol As String = "."
    Private _arc As String = "F"
    Private _line As String = "L"
    Private _surfaceExclude As String = "X"
    Private _rectangle As String = "R"
    Private _closeString As String = "C"
    Private _arc2pt As String = "A"
    Private _box As String = "B"
    Private _dontString As String = "D"
    ''' <summary>
    ''' Keys are raw parameter texts found after the Symbol, and values are template names.
    ''' getTemplate looks entries up by key and setFromForm refills them.
    ''' </summary>
    Private _templateList As New Dictionary(Of String, String)

    Public Sub New()


    End Sub

    Public Property Symbol As String
        Get
            Return _symbol
        End Get
        Set(value As String)
            _symbol = value
        End Set
    End Property

    Public Property Arc As String
        Get
            Return _arc
        End Get
        Set(value As String)
            _arc = value
        End Set
    End Property

    Public Property Line As String
        Get
            Return _line
        End Get
        Set(value As String)
            _line = value
        End Set
    End Property

    Public Property SurfaceExclude As String
        Get
            Return _surfaceExclude
        End Get
        Set(value As String)
            _surfaceExclude = value
        End Set
    End Property

    Public Property Rectangle As String
        Get
            Return _rectangle
        End Get
        Set(value As String)
            _rectangle = value
        End Set
    End Property

    Public Property CloseString As String
        Get
            Return _closeString
        End Get
        Set(value As String)
            _closeString = value
        End Set
    End Property

    Public Property Arc2pt As String
        Get
            Return _arc2pt
        End Get
        Set(value As String)
            _arc2pt = value
        End Set
    End Property

    Public Property Box As String
        Get
            Return _box
        End Get
        Set(value As String)
            _box = value
        End Set
    End Property

    Public Property DontString As String
        Get
            Return _dontString
        End Get
        Set(value As String)
            _dontString = value
        End Set
    End Property

    ''' <summary>
    ''' The getter recreates the dictionary when it is Nothing, for example after a Nothing was
    ''' assigned, so callers can use it without a null check.
    ''' </summary>
    Public Property TemplateList As Dictionary(Of String, String)
        Get
            If _templateList Is Nothing Then _templateList = New Dictionary(Of String, String)
            Return _templateList
        End Get
        Set(value As Dictionary(Of String, String))
            _templateList = value
        End Set
    End Property

    ''' <summary>
    ''' Looks up the point by GUID through the point manager and edits that object rather than the
    ''' one passed in. It then hands the manager's object back through the ByRef argument.
    ''' </summary>
    Public Sub clearPointParameter(ByRef curPoint As BELVETECCogoPoint)
        Dim resultPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curPoint.GUID)
        Dim curCode As String = resultPoint.firstCode
        ' Keeps only the text before the first Symbol, so "KERB.F" becomes "KERB".
        curCode = returnRemovedPointParameterFromCode(curCode)

        ' The full code is first code, a space, then second code, so "KERB" and "2" give "KERB 2".
        ' An empty second code leaves the trailing space in place.
        resultPoint.pointDetails.code = curCode & " " & resultPoint.secondCode

        resultPoint.firstCode = curCode
        resultPoint.codeString = resultPoint.pointDetails.code

        ' The code format reads the rebuilt code back into the point's properties, so this call
        ' must come after pointDetails.code is set.
        If Not resultPoint.codeFormat Is Nothing Then
            resultPoint.codeFormat.setPropertyValuesFromCode(resultPoint.pointDetails.code, resultPoint)
        End If

        curPoint = resultPoint

    End Sub

    ''' <summary>
    ''' Returns True at the first point whose first or second code carries the DontString suffix. An
    ''' empty point list gives False.
    ''' </summary>
    Public Function isDontString(ByVal curString As BELVETECSurveyString) As Boolean

        For Each curPoint In curString.PointList
            Dim firstParameter As BELVETECEnums.cogoPointParameter = returnPointParameterFromCode(curPoint.firstCode)
            Dim secondParameter As BELVETECEnums.cogoPointParameter = returnPointParameterFromCode(curPoint.secondCode)
            If firstParameter = BELVETECEnums.cogoPointParameter.dontString Then
                Return True
            End If
            If secondParameter = BELVETECEnums.cogoPointParameter.dontString Then
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Walks the points in list order and checks each point's first code before its second. It
    ''' returns the template of the first raw parameter that is a key in TemplateList, or "" when
    ''' none match.
    ''' </summary>
    Public Function getTemplate(ByVal curString As BELVETECSurveyString) As String

        For Each curPoint In curString.PointList
            Dim curTemplate As String
            Dim firstRaw As String = returnRawParameterFromCode(curPoint.firstCode)
            Dim secondRaw As String = returnRawParameterFromCode(curPoint.secondCode)

            If firstRaw <> "" Then
                If TemplateList.TryGetValue(firstRaw, curTemplate) Then
                    Return curTemplate
                End If
            End If

            If secondRaw <> "" Then

                If TemplateList.TryGetValue(secondRaw, curTemplate) Then
                    Return curTemplate
                End If
            End If
        Next
        Return ""

    End Function

    ''' <summary>
    ''' Removes any existing parameter before adding the new one, so a code holds one suffix. With
    ''' the defaults, "KERB.L" plus arc becomes "KERB" and then "KERB.F".
    ''' </summary>
    Public Sub addPointParameter(ByRef curPoint As BELVETECCogoPoint, ByVal parameter As BELVETECEnums.cogoPointParameter)

        Dim resultPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curPoint.GUID)
        Dim curCode As String = resultPoint.firstCode
        curCode = returnRemovedPointParameterFromCode(curCode)
        ' For standard the suffix is empty, so the code ends with the Symbol alone, for example
        ' "KERB.".
        curCode = curCode & Symbol & returnParameterAsString(parameter)
        resultPoint.pointDetails.code = curCode & " " & resultPoint.secondCode


        resultPoint.firstCode = curCode
        resultPoint.codeString = resultPoint.pointDetails.code
        If Not resultPoint.codeFormat Is Nothing Then
            resultPoint.codeFormat.setPropertyValuesFromCode(resultPoint.pointDetails.code, resultPoint)
        End If


        curPoint = resultPoint
    End Sub
    ''' <summary>
    ''' Maps each enum value to its configured suffix. Both standard and any value not listed give
    ''' "".
    ''' </summary>
    Public Function returnParameterAsString(ByVal parameter As BELVETECEnums.cogoPointParameter) As String

        Select Case parameter
            Case BELVETECEnums.cogoPointParameter.arc
                Return Arc
            Case BELVETECEnums.cogoPointParameter.closedString
                Return CloseString
            Case BELVETECEnums.cogoPointParameter.line
                Return Line
            Case BELVETECEnums.cogoPointParameter.rectangle
                Return Rectangle
            Case BELVETECEnums.cogoPointParameter.standard
                Return ""
            Case BELVETECEnums.cogoPointParameter.surfaceExclude
                Return SurfaceExclude
            Case BELVETECEnums.cogoPointParameter.arcByDirection
                Return Arc2pt
            Case BELVETECEnums.cogoPointParameter.box
                Return Box
            Case BELVETECEnums.cogoPointParameter.dontString
                Return DontString
            Case Else
                Return ""
        End Select

    End Function
    ''' <summary>
    ''' Returns only the text between the first and second Symbol. "KERB.F.2" gives "F", and "KERB"
    ''' gives "".
    ''' </summary>
    Public Function returnRawParameterFromCode(ByVal curCode As String) As String

        Dim splitCode As String() = curCode.Split(CChar(Symbol))
        If splitCode.Count > 1 Then
            Return splitCode(1)
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' The comparisons run in a fixed order and the first match wins. If two suffixes are set to
    ''' the same text, the one checked earlier is returned, for example arc before line. Empty codes
    ''' and codes with no Symbol give standard.
    ''' </summary>
    Public Function returnPointParameterFromCode(ByVal curCode As String) As BELVETECEnums.cogoPointParameter
        If curCode <> "" Then
            Dim splitCode As String() = curCode.Split(CChar(Symbol))

            If splitCode.Count > 1 Then

                If splitCode(1) = Arc Then
                    Return BELVETECEnums.cogoPointParameter.arc
                End If

                If splitCode(1) = Line Then
                    Return BELVETECEnums.cogoPointParameter.line
                End If

                If splitCode(1) = SurfaceExclude Then
                    Return BELVETECEnums.cogoPointParameter.surfaceExclude
                End If

                If splitCode(1) = Rectangle Then
                    Return BELVETECEnums.cogoPointParameter.rectangle
                End If

                If splitCode(1) = CloseString Then
                    Return BELVETECEnums.cogoPointParameter.closedString
                End If

                If splitCode(1) = Arc2pt Then
                    Return BELVETECEnums.cogoPointParameter.arcByDirection
                End If

                If splitCode(1) = Box Then
                    Return BELVETECEnums.cogoPointParameter.box
                End If

                If splitCode(1) = DontString Then
                    Return BELVETECEnums.cogoPointParameter.dontString
                End If

            End If
        End If

        Return BELVETECEnums.cogoPointParameter.standard

    End Function
    ''' <summary>
    ''' Returns the text before the first Symbol, so a code that begins with the Symbol gives "". An
    ''' empty code is returned unchanged.
    ''' </summary>
    Public Function returnRemovedPointParameterFromCode(ByVal curCode As String) As String
        If curCode <> "" Then
            Dim splitCode As String() = curCode.Split(CChar(Symbol))
            If splitCode.Count > 0 Then
                Return splitCode(0)
            Else
                Return curCode
            End If
        Else
            Return curCode
        End If

    End Function
    ''' <summary>
    ''' Persists the current settings to the common-folder file through pointParamIO.write.
    ''' </summary>
    Public Sub write()
        pointParamIO.write(Me)
    End Sub

    ''' <summary>
    ''' Copies every suffix into its text box, then rebuilds the template grid with one row per
    ''' TemplateList entry.
    ''' </summary>
    Public Sub setToForm(ByRef curForm As AJEBfrmPointParameter)
        curForm.txtSymbol.Text = Symbol
        curForm.txtArc.Text = Arc
        curForm.txtLine.Text = Line
        curForm.txtSurfaceExclude.Text = SurfaceExclude
        curForm.txtRectangle.Text = Rectangle
        curForm.txtCloseString.Text = CloseString
        curForm.txtArc2pt.Text = Arc2pt
        curForm.txtBox.Text = Box
        curForm.txtDontString.Text = DontString

        curForm.dgvTemplateParams.Rows.Clear()
        For Each curTemplate In TemplateList
            ' Adds a placeholder row, then takes the last row as the new one and overwrites its
            ' cells.
            curForm.dgvTemplateParams.Rows.Add("Blank")
            Dim curRow As DataGridViewRow = curForm.dgvTemplateParams.Rows(curForm.dgvTemplateParams.RowCount - 1)
            curRow.Cells(0).Value = curTemplate.Key
            Dim templateCell As DataGridViewComboBoxCell = CType(curRow.Cells(1), DataGridViewComboBoxCell)
            ' The combo cell's item list is filled before its value is set, since a combo cell's
            ' value is expected to be one of its items.
            BELVETECUtilities.PopulateLANTERIXTemplatesDGV(templateCell)
            curRow.Cells(1).Value = curTemplate.Value
        Next
    End Sub

    ''' <summary>
    ''' Overwrites every setting with the form's contents. TemplateList is cleared and rebuilt from
    ''' all grid rows, and Add raises an ArgumentException if two rows share the same first-column
    ''' text.
    ''' </summary>
    Public Sub setFromForm(ByVal curForm As AJEBfrmPointParameter)
        Symbol = curForm.txtSymbol.Text
        Arc = curForm.txtArc.Text
        Line = curForm.txtLine.Text
        SurfaceExclude = curForm.txtSurfaceExclude.Text
        Rectangle = curForm.txtRectangle.Text
        CloseString = curForm.txtCloseString.Text
        Arc2pt = curForm.txtArc2pt.Text
        Box = curForm.txtBox.Text
        DontString = curForm.txtDontString.Text
        TemplateList.Clear()

        For Each curRow As DataGridViewRow In curForm.dgvTemplateParams.Rows
            TemplateList.Add(CStr(curRow.Cells(0).Value), CStr(curRow.Cells(1).Value))
        Next
    End Sub
End Class
Public Class pointParamIO
    ''' <summary>
    ''' Returns the deserialized settings when the file exists and reads cleanly. When the file is
    ''' missing, or deserialization throws and the inner catch discards the error, it returns a new
    ''' object with the default suffixes instead.
    ''' </summary>
    Public Shared Function read() As BELVETECPointParameters
        Try
            Dim curData As BELVETECPointParameters = Nothing

            Try


                If IO.File.Exists(ardLibraries.modPublics.zdat.filePaths.commonFolder & "pointParameters.dat") Then

                    Dim binaryFormatter As New BinaryFormatter

                    ' Type lookup during deserialization goes through SearchAssembliesBinder,
                    ' built with the executing assembly.
                    binaryFormatter.Binder = New SearchAssembliesBinder(System.Reflection.Assembly.GetExecutingAssembly, True)
                    ' FileShare.None needs exclusive access, so if another handle holds the file
                    ' open the read fails and the defaults are used.
                    Dim reader As Stream = New FileStream(ardLibraries.modPublics.zdat.filePaths.commonFolder & "pointParameters.dat", FileMode.Open, FileAccess.Read, FileShare.None)

                    curData = CType(binaryFormatter.Deserialize(reader), BELVETECPointParameters)
                    reader.Close()
                End If
            Catch ex As Exception
            End Try

            ' Ensures callers get a usable object whenever the inner block produced nothing.
            If curData Is Nothing Then curData = New BELVETECPointParameters

            Return curData

        Catch ex As Exception
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' FileMode.Create creates the file or truncates an existing one, and then the whole object is
    ''' serialized, TemplateList included. Any exception is discarded, so the caller gets no sign
    ''' that a save failed.
    ''' </summary>
    Public Shared Sub write(ByVal curSettings As BELVETECPointParameters)

        Try
            Dim binaryFormatter As New BinaryFormatter
            Dim writer As Stream = New FileStream(ardLibraries.modPublics.zdat.filePaths.commonFolder & "pointParameters.dat", FileMode.Create, FileAccess.Write, FileShare.None)

            ' Serialization covers the private backing fields, which the Serializable attribute on
            ' the class allows.
            binaryFormatter.Serialize(writer, curSettings)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub
End Class
