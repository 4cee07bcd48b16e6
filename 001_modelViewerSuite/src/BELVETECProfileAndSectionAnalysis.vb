' Keeps the grade-analysis settings for vertical profiles and cross-sections: for each, an on/off
' switch, a grade range, a UseABS flag, a colour scheme name and a list of jalvotecAnalysisRange
' entries. Write hands the whole instance to BELVETECProfileAndSectionAnalysisIO, which stores it
' as one binary file in the data folder. The shared Read returns the stored copy, or a fresh
' instance with the field defaults when no file exists. The IO class catches exceptions itself: a
' failed Write returns normally and a failed Read returns Nothing.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Translators

''' <summary>
''' BinaryFormatter stores the fields by name, so renaming or retyping a private field stops
''' existing mvProfileSectionAnalysis.dat files from reading back. Every type held in the lists must
''' be serializable too.
''' </summary>
<Serializable()>
Public Class BELVETECProfileAndSectionAnalysis

    Private _useVerticalProfileAnalysis As Boolean = False
    Private _useCrossSectionAnalysis As Boolean = False

    ''' <summary>
    ''' The setters replace the list reference, so the caller's list is shared, not copied.
    ''' </summary>
    Private _verticalProfileAnalysis As New List(Of jalvotecAnalysisRange)
    Private _crossSectionAnalysis As New List(Of jalvotecAnalysisRange)

    ''' <summary>
    ''' These initialisers give the defaults for new instances only. A deserialized instance takes
    ''' every value from the file instead.
    ''' </summary>
    Private _verticalProfileMinGrade As Double = 0.0
    Private _verticalProfileMaxGrade As Double = 15.0
    Private _verticalProfileUseABS As Boolean = True
    Private _verticalProfileColourScheme As String = ""

    Private _crossSectionMinGrade As Double = 0.0
    Private _crossSectionMaxGrade As Double = 7.0
    Private _crossSectionUseABS As Boolean = True
    Private _crossSectionColourScheme As String = ""

    Public Property VerticalProfileAnalysis As List(Of jalvotecAnalysisRange)
        Get
            Return _verticalProfileAnalysis
        End Get
        Set(value As List(Of jalvotecAnalysisRange))
            _verticalProfileAnalysis = value
        End Set
    End Property

    Public Property CrossSectionAnalysis As List(Of jalvotecAnalysisRange)
        Get
            Return _crossSectionAnalysis
        End Get
        Set(value As List(Of jalvotecAnalysisRange))
            _crossSectionAnalysis = value
        End Set
    End Property

    Public Property VerticalProfileMinGrade As Double
        Get
            Return _verticalProfileMinGrade
        End Get
        Set(value As Double)
            _verticalProfileMinGrade = value
        End Set
    End Property

    Public Property VerticalProfileMaxGrade As Double
        Get
            Return _verticalProfileMaxGrade
        End Get
        Set(value As Double)
            _verticalProfileMaxGrade = value
        End Set
    End Property

    Public Property VerticalProfileUseABS As Boolean
        Get
            Return _verticalProfileUseABS
        End Get
        Set(value As Boolean)
            _verticalProfileUseABS = value
        End Set
    End Property

    Public Property CrossSectionMinGrade As Double
        Get
            Return _crossSectionMinGrade
        End Get
        Set(value As Double)
            _crossSectionMinGrade = value
        End Set
    End Property

    Public Property CrossSectionMaxGrade As Double
        Get
            Return _crossSectionMaxGrade
        End Get
        Set(value As Double)
            _crossSectionMaxGrade = value
        End Set
    End Property

    Public Property CrossSectioneUseABS As Boolean
        Get
            Return _crossSectionUseABS
        End Get
        Set(value As Boolean)
            _crossSectionUseABS = value
        End Set
    End Property

    Public Property VerticalProfileColourScheme As String
        Get
            Return _verticalProfileColourScheme
        End Get
        Set(value As String)
            _verticalProfileColourScheme = value
        End Set
    End Property

    Public Property CrossSectionColourScheme As String
        Get
            Return _crossSectionColourScheme
        End Get
        Set(value As String)
            _crossSectionColourScheme = value
        End Set
    End Property

    Public Property UseVerticalProfileAnalysis As Boolean
        Get
            Return _useVerticalProfileAnalysis
        End Get
        Set(value As Boolean)
            _useVerticalProfileAnalysis = value
        End Set
    End Property

    Public Property UseCrossSectionAnalysis As Boolean
        Get
            Return _useCrossSectionAnalysis
        End Get
        Set(value As Boolean)
            _useCrossSectionAnalysis = value
        End Set
    End Property

    ''' <summary>
    ''' Overwrites the settings file with this instance. The data folder path is concatenated
    ''' directly, so it must already end with a separator.
    ''' </summary>
    Public Sub Write()
        Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder + "mvProfileSectionAnalysis.dat"
        BELVETECProfileAndSectionAnalysisIO.Write(filePath, Me)
    End Sub

    ''' <summary>
    ''' When the file exists but cannot be read, the IO layer yields Nothing, so callers must check
    ''' for it.
    ''' </summary>
    Public Shared Function Read() As BELVETECProfileAndSectionAnalysis
        Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder + "mvProfileSectionAnalysis.dat"
        If System.IO.File.Exists(filePath) Then
            Return BELVETECProfileAndSectionAnalysisIO.Read(filePath)
        Else
            Return New BELVETECProfileAndSectionAnalysis
        End If
    End Function

End Class

Public Class BELVETECProfileAndSectionAnalysisIO

    ' Methods

    Public Shared Sub Write(filePath As String, curDataStore As BELVETECProfileAndSectionAnalysis)

        Try


            Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' FileMode.Create makes a new file or overwrites the old one. FileShare.None keeps
            ' other openers out while it is written.
            Dim stream As System.IO.Stream = New System.IO.FileStream(filePath, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)

            formatter.Serialize(stream, curDataStore)
            stream.Close()


        Catch ex As Exception

        End Try

    End Sub


    Public Shared Function Read(filePath As String) As BELVETECProfileAndSectionAnalysis

        Try


            Dim data As BELVETECProfileAndSectionAnalysis

            If System.IO.File.Exists(filePath) = True Then

                Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' The binder is set before Deserialize so the type names recorded in the file are
                ' resolved through SearchAssembliesBinder, given the executing assembly.
                formatter.Binder = New SearchAssembliesBinder(System.Reflection.Assembly.GetExecutingAssembly, True)
                Dim stream As System.IO.Stream = New System.IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)

                ' Deserialize returns Object, and assigning it to the typed variable converts it.
                ' A file holding another type raises an exception, which makes Read return
                ' Nothing.
                data = formatter.Deserialize(stream)
                stream.Close()
                Return data
            Else

                Return New BELVETECProfileAndSectionAnalysis

            End If
        Catch ex As Exception

        End Try


    End Function

End Class
