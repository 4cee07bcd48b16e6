' Holds a user's default code set, point style and string set in two variants, one for codes whose
' first three characters are numeric and one for alpha codes, plus a default point group and
' projection settings. SetFromForm and SetToForm copy these values to and from
' AJEBfrmCodeStringDefaults. mellavikProjectStylesDefaultsIO stores them with BinaryFormatter. The
' shared Get helpers read the settings file again on every call and pick the numeric or alpha
' value for the given code. OptionalField together with OnDeserialized lets files lacking the
' three optional fields load with "" in them.
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Windows.Forms.Form
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports ardLibraries.modPublics

''' <summary>
''' BinaryFormatter stores private fields by name, so renaming or retyping a field changes what
''' existing settings files map onto.
''' </summary>
<Serializable()>
Public Class mellavikProjectStylesDefault
    ''' <summary>
    ''' Set True only by read after a successful deserialization; the fallback object from read
    ''' keeps False.
    ''' </summary>
    Private _dataLoaded As Boolean = False
    Private _alphaCodeSet As String
    Private _alphaDefaultPointStyle As String
    Private _alphaStringSet As String
    Private _numericCodeSet As String
    Private _numericDefaultPointStyle As String
    Private _numericStringSet As String

    ''' <summary>
    ''' Deserialization skips field initializers, so a stream without this field leaves it Nothing;
    ''' OnDeserialized turns that back into "".
    ''' </summary>
    <OptionalField()>
    Private _defaultPointGroup As String = ""

    <OptionalField()>
    Private _defaultProjectionCategory As String = ""

    <OptionalField()>
    Private _defaultProjectionSystem As String = ""

    Public Property DefaultPointGroup As String
        Get
            Return _defaultPointGroup
        End Get
        Set(value As String)
            _defaultPointGroup = value
        End Set
    End Property

    Public Property DefaultProjectionCategory As String
        Get
            Return _defaultProjectionCategory
        End Get
        Set(value As String)
            _defaultProjectionCategory = value
        End Set
    End Property

    Public Property DefaultProjectionSystem As String
        Get
            Return _defaultProjectionSystem
        End Get
        Set(value As String)
            _defaultProjectionSystem = value
        End Set
    End Property

    ''' <summary>
    ''' Runs after BinaryFormatter fills the fields.
    ''' </summary>
    <OnDeserialized()>
    Private Sub OnDeserialized(ctx As StreamingContext)
        If _defaultPointGroup Is Nothing Then
            _defaultPointGroup = ""
        End If

        If _defaultProjectionCategory Is Nothing Then
            _defaultProjectionCategory = ""
        End If

        If _defaultProjectionSystem Is Nothing Then
            _defaultProjectionSystem = ""
        End If
    End Sub

    Public Property AlphaCodeSet As String
        Get
            Return _alphaCodeSet
        End Get
        Set(value As String)
            _alphaCodeSet = value
        End Set
    End Property

    Public Property AlphaDefaultPointStyle As String
        Get
            Return _alphaDefaultPointStyle
        End Get
        Set(value As String)
            _alphaDefaultPointStyle = value
        End Set
    End Property

    Public Property AlphaStringSet As String
        Get
            Return _alphaStringSet
        End Get
        Set(value As String)
            _alphaStringSet = value
        End Set
    End Property

    Public Property NumericCodeSet As String
        Get
            Return _numericCodeSet
        End Get
        Set(value As String)
            _numericCodeSet = value
        End Set
    End Property

    Public Property NumericDefaultPointStyle As String
        Get
            Return _numericDefaultPointStyle
        End Get
        Set(value As String)
            _numericDefaultPointStyle = value
        End Set
    End Property

    Public Property NumericStringSet As String
        Get
            Return _numericStringSet
        End Get
        Set(value As String)
            _numericStringSet = value
        End Set
    End Property

    Public Property DataLoaded As Boolean
        Get
            Return _dataLoaded
        End Get
        Set(value As Boolean)
            _dataLoaded = value
        End Set
    End Property
    ''' <summary>
    ''' Numeric means VB IsNumeric accepts the first three characters. "123A" gives True, "12" gives
    ''' False because it is too short, and "1.5X" gives True. A Nothing code throws on Length.
    ''' </summary>
    Public Function IsCodeNumeric(ByVal code As String) As Boolean
        If code.Length < 3 Then
            Return False
        Else
            Return IsNumeric(code.Substring(0, 3))
        End If

    End Function

    ''' <summary>
    ''' Reads from at most 1001 points of the global point list. After 1001 points it stops and uses
    ''' 1000 as the divisor. Example: 950 numeric codes out of 1000 points gives 0.95, so the
    ''' numeric set is chosen; exactly 0.9 falls to alpha.
    ''' </summary>
    Public Sub GetDefaults(ByRef codeSet As String, ByRef defPointStyle As String, ByRef stringSet As String)
        'Figure out whether numeric or alpha
        Dim pointTotal As Integer = BELVETECCogoPointManager.pointList.Count
        Dim numericStart As Integer = 0
        Dim testTotal As Integer = 1000
        Dim testCount As Integer = 0
        For Each curPoint In BELVETECCogoPointManager.pointList
            If curPoint.codeString <> "" Then
                If curPoint.codeString.Length > 2 Then
                    If IsNumeric(curPoint.codeString.Substring(0, 3)) Then
                        numericStart += 1
                    End If
                End If
            End If
            testCount += 1
            If testCount > testTotal Then
                pointTotal = 1000
                Exit For
            End If
        Next


        Dim ratioNumeric As Double
        ' An empty point list gives ratio 0, which selects the alpha defaults.
        If pointTotal > 0 Then ratioNumeric = numericStart / pointTotal Else ratioNumeric = 0

        If ratioNumeric > 0.9 Then
            'Numeric codes
            codeSet = NumericCodeSet
            defPointStyle = NumericDefaultPointStyle
            stringSet = NumericStringSet
        Else
            'Alpha codes 
            codeSet = AlphaCodeSet
            defPointStyle = AlphaDefaultPointStyle
            stringSet = AlphaStringSet
        End If
    End Sub
    ''' <summary>
    ''' Takes the current combo box text as the new value of every setting.
    ''' </summary>
    Public Sub SetFromForm(ByRef curForm As AJEBfrmCodeStringDefaults)
        AlphaCodeSet = curForm.cboAlphaCodeSet.Text
        AlphaDefaultPointStyle = curForm.cboAlphaDefaultStyle.Text
        AlphaStringSet = curForm.cboAlphaStringSet.Text

        NumericCodeSet = curForm.cboNumericCodeSet.Text
        NumericDefaultPointStyle = curForm.cboNumericDefaultStyle.Text
        NumericStringSet = curForm.cboNumericStringSet.Text

        DefaultPointGroup = curForm.cboDefaultPointGroup.Text
        DefaultProjectionCategory = curForm.cboDefaultProjectionCategory.Text
        DefaultProjectionSystem = curForm.cboDefaultProjectionSystem.Text
    End Sub

    ''' <summary>
    ''' The reverse of SetFromForm, putting each stored setting into its matching combo box.
    ''' </summary>
    Public Function SetToForm(ByRef curForm As AJEBfrmCodeStringDefaults)
        curForm.cboAlphaCodeSet.Text = AlphaCodeSet
        curForm.cboAlphaDefaultStyle.Text = AlphaDefaultPointStyle
        curForm.cboAlphaStringSet.Text = AlphaStringSet

        curForm.cboNumericCodeSet.Text = NumericCodeSet
        curForm.cboNumericDefaultStyle.Text = NumericDefaultPointStyle
        curForm.cboNumericStringSet.Text = NumericStringSet

        curForm.cboDefaultPointGroup.Text = DefaultPointGroup
        curForm.cboDefaultProjectionCategory.Text = DefaultProjectionCategory
        curForm.cboDefaultProjectionSystem.Text = DefaultProjectionSystem

    End Function

    ''' <summary>
    ''' Reads the settings file on every call. When the file is missing or unreadable, read returns
    ''' a new object with these fields unset, so the result is Nothing rather than "".
    ''' </summary>
    Public Shared Function GetDefaultPointStyle(ByVal code As String) As String
        Dim curDefault As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")
        If Not curDefault Is Nothing Then
            If curDefault.IsCodeNumeric(code) Then
                Return curDefault.NumericDefaultPointStyle
            Else
                Return curDefault.AlphaDefaultPointStyle
            End If

        Else
            Return ""
        End If
    End Function

    Public Shared Function GetDefaultPointGroup() As String
        Dim curDefault As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")
        If Not curDefault Is Nothing Then
            Return curDefault.DefaultPointGroup
        Else
            Return ""
        End If
    End Function

    Public Shared Function GetDefaultCodeSet(ByVal code As String) As String
        Dim curDefault As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")
        If Not curDefault Is Nothing Then
            If curDefault.IsCodeNumeric(code) Then
                Return curDefault.NumericCodeSet
            Else
                Return curDefault.AlphaCodeSet
            End If

        Else
            Return ""
        End If
    End Function
    Public Shared Function GetDefaultStringSet(ByVal code As String) As String
        Dim curDefault As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")
        If Not curDefault Is Nothing Then
            If curDefault.IsCodeNumeric(code) Then
                Return curDefault.NumericStringSet
            Else
                Return curDefault.AlphaStringSet
            End If

        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Classifies the code of the last point in the string point group. If that group is Nothing or
    ''' empty, no Return runs and the function gives Nothing.
    ''' </summary>
    Public Shared Function GetDefaultCodeSet() As String
        Dim pointGroupContainingStrings As BELVETECCogoPointGroup = BELVETECStringTheoryCommands.GetPointGroupContainingStrings()
        If Not pointGroupContainingStrings Is Nothing Then
            If pointGroupContainingStrings.pointList.Count > 0 Then
                Dim strCode As String = pointGroupContainingStrings.pointList.Item(pointGroupContainingStrings.pointList.Count - 1).codeString
                Dim curDefault As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")
                If Not curDefault Is Nothing Then
                    If curDefault.IsCodeNumeric(strCode) Then
                        Return curDefault.NumericCodeSet
                    Else
                        Return curDefault.AlphaCodeSet
                    End If

                Else
                    Return ""
                End If
            Else
                'empty point group for string theory
            End If
        Else
            'no point group for string theory
        End If

    End Function
    ''' <summary>
    ''' Same last-point lookup as GetDefaultCodeSet, returning the string set instead; a missing or
    ''' empty group gives Nothing.
    ''' </summary>
    Public Shared Function GetDefaultStringSet() As String
        Dim pointGroupContainingStrings As BELVETECCogoPointGroup = BELVETECStringTheoryCommands.GetPointGroupContainingStrings()
        If Not pointGroupContainingStrings Is Nothing Then
            If pointGroupContainingStrings.pointList.Count > 0 Then
                Dim strCode As String = pointGroupContainingStrings.pointList.Item(pointGroupContainingStrings.pointList.Count - 1).codeString
                Dim curDefault As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")
                If Not curDefault Is Nothing Then
                    If curDefault.IsCodeNumeric(strCode) Then
                        Return curDefault.NumericStringSet
                    Else
                        Return curDefault.AlphaStringSet
                    End If

                Else
                    Return ""
                End If
            Else
                'empty point group for string theory
            End If
        Else
            'no point group for string theory
        End If
    End Function
    ''' <summary>
    ''' Reads the file on each call; for files lacking this field, OnDeserialized has already turned
    ''' it into "".
    ''' </summary>
    Public Shared Function GetDefaultProjectionCategory() As String
        Dim curDefault As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")
        If Not curDefault Is Nothing Then
            Return curDefault.DefaultProjectionCategory
        Else
            Return ""
        End If
    End Function

    Public Shared Function GetDefaultProjectionSystem() As String
        Dim curDefault As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")
        If Not curDefault Is Nothing Then
            Return curDefault.DefaultProjectionSystem
        Else
            Return ""
        End If
    End Function
End Class

Public Class mellavikProjectStylesDefaultsIO
    ''' <summary>
    ''' FileMode.Create replaces any existing file. Any exception is caught and ignored, so the
    ''' caller gets no sign of a failed write.
    ''' </summary>
    Public Shared Sub write(filePath As String, curData As mellavikProjectStylesDefault)
        Try

            Dim bFormatter As New BinaryFormatter()
            Using fs As New FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None)
                bFormatter.Serialize(fs, curData)
            End Using

        Catch

        End Try

    End Sub
    ''' <summary>
    ''' A missing file or any deserialization failure returns a new object with DataLoaded False, so
    ''' callers can test DataLoaded to tell a loaded file from the fallback.
    ''' </summary>
    Public Shared Function read(filePath As String) As mellavikProjectStylesDefault
        If File.Exists(filePath) Then
            Try

                Dim bFormatter As New BinaryFormatter()
                bFormatter.Binder = New SearchAssembliesBinder(Assembly.GetExecutingAssembly, True)
                Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None)
                    ' Deserialize returns Object and the assignment relies on implicit conversion;
                    ' a stream holding another type throws here and ends in the fallback.
                    Dim output As mellavikProjectStylesDefault = bFormatter.Deserialize(fs)
                    output.DataLoaded = True
                    Return output


                End Using


            Catch

            End Try
        End If


        Return New mellavikProjectStylesDefault

    End Function

End Class
