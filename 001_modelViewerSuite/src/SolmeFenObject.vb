''' <summary>
''' Plain data record for a block insertion: source file and block name, placed either at a single
''' point or repeatedly along an alignment between chainages at an interval and offset, with scale,
''' a transform matrix, surface draping, elevation and animation options, and backup values of
''' rotation, chainage and insertion point. With no methods, nothing here enforces which options fit
''' together.
''' </summary>
Public Class SolmeFenObject
    Public ID As String
    Public Filename, BlockName As String
    Public InsertionSingle As Boolean
    Public InsertionX, InsertionY, InsertionZ As Double
    Public StartX, StartY, StartZ As Double
    Public InsertionAlignment As Boolean
    Public AlignmentName As String
    Public Offset, Interval, StartChainage, EndChainage As Double
    Public ScaleX, ScaleY, ScaleZ As Double
    ''' <summary>
    ''' Upper bounds of 3 give a 4 by 4 array indexed 0 to 3.
    ''' </summary>
    Public Transformation(3, 3) As Double
    Public SurfaceDrape As Boolean
    Public Surface As String
    Public isCopy As Boolean = False
    Public LevelAdjustment As Double
    Public SetElevation As Double
    Public UseElevation As Boolean = False
    Public visible As Boolean = True
    Public isAnimated As Boolean = False
    Public animationSpeed As Double = 60
    Public animateReverse As Boolean = False
    Public animateReset As Boolean = True
    Public position As New BELVETECPosition
    Public currentRotation As Double = 0
    Public currentGradeRotation As Double = 0
    Public currentRotationAxisGrade As devDept.Geometry.Vector3D
    Public gradeRotationApplied As Boolean = False
    Public backupRotation As Double
    Public backupChainage As Double
    Public backupInsX, backupInsY, backupInsZ As Double
    Public referencesCogoPoint As Boolean = False
End Class

''' <summary>
''' Pairs a file name with a block name; the constructor only stores both.
''' </summary>
Public Class BELVETECVisBlockEntry
    Public fileName As String
    Public blockName As String

    Public Sub New(ByVal fileName As String, ByVal blockName As String)
        Me.fileName = fileName
        Me.blockName = blockName
    End Sub
End Class
