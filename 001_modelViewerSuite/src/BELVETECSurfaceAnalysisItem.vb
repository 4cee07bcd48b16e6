' Holds one surface's analysis ranges and colour scheme, and maps an analysed value to the colour
' of the range that contains it.
Imports System.Drawing
Imports ardLibraries

''' <summary>
''' Serializable because SurfaceAnalysisIO saves whole lists of these with BinaryFormatter.
''' </summary>
<Serializable()> _
Public Class BELVETECSurfaceAnalysisItem
   Private _surfaceName As String
   Private _analysisList As New List(Of jalvotecAnalysisRange)
   Private _colourScheme As String
   Public Sub New()
   End Sub
   Public Sub New(ByVal surfaceName As String, ByVal analysisList As List(Of jalvotecAnalysisRange), ByVal colourScheme As String)
       Me.New()
       Me._surfaceName = surfaceName
       Me._analysisList = analysisList
       Me._colourScheme = colourScheme
   End Sub
   Public Property SurfaceName() As String
       Get
           Return Me._surfaceName
       End Get
       Set(ByVal value As String)
           Me._surfaceName = value
       End Set
   End Property
   Public Property AnalysisList() As List(Of jalvotecAnalysisRange)
       Get
           Return Me._analysisList
       End Get
       Set(ByVal value As List(Of jalvotecAnalysisRange))
           Me._analysisList = value
       End Set
   End Property
   Public Property ColourScheme() As String
       Get
           Return Me._colourScheme
       End Get
       Set(ByVal value As String)
           Me._colourScheme = value
       End Set
   End Property
   ''' <summary>
   ''' Ranges are tested in list order and the first containing the value wins; max gets a 0.000001
   ''' allowance for rounding. E.g. with ranges 0–1 and 1–2, the value 1 gets the first colour; with
   ''' absolute values on, -1.5 is tested as 1.5 and gets the second. No ranges, no match or any
   ''' exception gives White.
   ''' </summary>
   Public Function GetColor(value As Single) As Drawing.Color
       Try
           If Me.AnalysisList.Count > 0 Then
               ' The first range's useAbsoluteValue setting decides this for the whole list.
               If Me.AnalysisList.First.useAbsoluteValue Then
                   value = Math.Abs(value)
               End If

               For Each analysis In Me.AnalysisList
                   If value >= analysis.min And value <= analysis.max + 0.000001 Then
                       Return analysis.rangeColour
                   End If
               Next
           End If

           Return Color.White
       Catch ex As Exception
           Return Color.White
       End Try
   End Function
End Class
