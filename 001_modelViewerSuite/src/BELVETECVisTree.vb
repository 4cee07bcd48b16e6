' Holds placement data for one item loaded from a file: its size, plan position, surface and
' vertical offset, plus flags. Both constructors give the instance a new GUID and add it to the
' shared AJEBclsVisTrees.TreeList, so creating one has a side effect.
Imports LANTERIXRefreshModule
Imports devDept.Eyeshot.Entities

Public Class BELVETECVisTree
    Public Filename As String
    Public Width As Double
    Public Height As Double
    Public X As Double
    Public Y As Double
    Public newX As Double
    Public newY As Double
    Public newZ As Double
    Public VerticalOffset As Double
    Public SurfaceName As String
    Public EntityIndex As Integer
    Public isSightDistanceCheck As Boolean = False
    Public referencesCogoPoint As Boolean = False
    Public ID As String

    Public Sub New(_FileName As String, _Width As Double, _Height As Double, _X As Double, _Y As Double, _SurfaceName As String, Optional _VerticalOffset As Double = 0, Optional isSightDistanceCheck As Boolean = False)
        Filename = _FileName
        Width = _Width
        Height = _Height
        X = _X
        Y = _Y
        SurfaceName = _SurfaceName
        VerticalOffset = _VerticalOffset
        ' Me. is required because the parameter has the same name as the field and would otherwise
        ' shadow it.
        Me.isSightDistanceCheck = isSightDistanceCheck
        ID = BELVETECUtilities.GenerateGUID()
        AJEBclsVisTrees.TreeList.Add(Me)
    End Sub

    ''' <summary>
    ''' This short form leaves X, Y and VerticalOffset at 0 and SurfaceName at Nothing, and always
    ''' sets the sight distance flag.
    ''' </summary>
    Public Sub New(_FileName As String, _Width As Double, _Height As Double)
        Filename = _FileName
        Width = _Width
        Height = _Height
        isSightDistanceCheck = True
        ID = BELVETECUtilities.GenerateGUID()
        AJEBclsVisTrees.TreeList.Add(Me)
    End Sub
End Class
