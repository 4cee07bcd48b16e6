''' <summary>
''' A log entry from the Eyeshot model viewer
''' </summary>
''' <remarks></remarks>
Public Class katoLogEntry

    ''' <summary>
    ''' Text associated with the log
    ''' </summary>
    ''' <remarks></remarks>
    Public textString As String

    ''' <summary>
    ''' What type of log (info, error)
    ''' </summary>
    ''' <remarks></remarks>
    Public type As jalvotecEnums.logType

    ''' <summary>
    ''' When
    ''' </summary>
    ''' <remarks></remarks>
    Public curTime As String

    Public Sub New(_textString As String, _type As jalvotecEnums.logType)
        textString = _textString
        type = _type
        ' Only the short time in the current culture is kept, with no date part, so entries from
        ' different days cannot be ordered by it.
        curTime = Date.Now.ToShortTimeString
    End Sub


End Class
''' <summary>
''' Edge of a triangle
''' </summary>
''' <remarks></remarks>
Public Class katoEdge
    ''' <summary>
    ''' The indices are kept in the order given. Equals is not overridden, so two edges compare by
    ''' reference even when they hold the same indices.
    ''' </summary>
    Public index1 As Integer
    Public index2 As Integer
    Public Sub New(_index1 As Integer, _index2 As Integer)
        index1 = _index1
        index2 = _index2
    End Sub
End Class

''' <summary>
''' Any analysis ranges required
''' </summary>
''' <remarks></remarks>
<Serializable()> Public Class jalvotecAnalysisRange
    ''' <summary>
    ''' Min and max are stored as given, with no check on their order.
    ''' </summary>
    Public min As Double
    Public max As Double
    Public rangeColour As System.Drawing.Color
    ''' <summary>
    ''' The constructor always overwrites this default.
    ''' </summary>
    Public useAbsoluteValue As Boolean = False
    Public Sub New(_min As Double, _max As Double, _rangeColour As System.Drawing.Color, _useABS As Boolean)
        min = _min
        max = _max
        rangeColour = _rangeColour
        useAbsoluteValue = _useABS
    End Sub
End Class

''' <summary>
''' Face of a cell
''' </summary>
''' <remarks></remarks>
Public Class hecrasFace
    ''' <summary>
    ''' Holds two cell indices plus shear stress and velocity lists, which are empty on
    ''' construction.
    ''' </summary>
    Public cellIndex1 As Integer
    Public cellIndex2 As Integer
    Public shearStress As New List(Of Single)
    Public velocity As New List(Of Single)
    Public Sub New(_cellIndex1 As Integer, _cellIndex2 As Integer)
        cellIndex1 = _cellIndex1
        cellIndex2 = _cellIndex2
    End Sub
End Class
