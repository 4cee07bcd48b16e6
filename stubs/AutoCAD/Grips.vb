' Stand-in of the CAD host's grips (Autodesk.AutoCAD.DatabaseServices): grip data, grip modes, the grip overrule and the multi-mode grip extension.
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    <Flags> Public Enum GetGripPointsFlags
        GripPointsOnly = 1
        CheckViewportDraw = 2
    End Enum
    <Flags> Public Enum MoveGripPointsFlags
        Polar = 1
        Osnapped = 2
    End Enum

    ''' <summary>A grip of an entity: its point and how it is drawn.</summary>
    Public Class GripData
        Public Enum DrawType
            WcsDrawType = 0
            HoverGrip = 1
            HotGrip = 2
            DragImageGrip = 3
        End Enum
        Public Property GripPoint As Point3d
        Public Overridable Function ViewportDraw(vd As GraphicsInterface.ViewportDraw, entityId As ObjectId, type As DrawType, imageGripPoint As Point3d?, gripSize As Integer) As Boolean
            vd.Geometry.Circle(GripPoint, gripSize, Vector3d.ZAxis)
            Return True
        End Function
    End Class

    Public Class GripDataCollection
        Inherits ObjectModel.Collection(Of GripData)
    End Class

    ''' <summary>One choice of a multi-mode grip (a command to run, a drag, ...).</summary>
    Public Class GripMode
        Public Enum ModeIdentifier As UInteger
            None = 0
            Stretch = 1
            Move = 2
            Rotate = 3
            Scale = 4
            CustomStart = 100
        End Enum
        Public Enum ActionType
            DragOn = 0
            Immediate = 1
            Command = 2
        End Enum
        Public Property ModeId As UInteger
        Public Property DisplayString As String = ""
        Public Property CommandString As String = ""
        Public Property Action As ActionType
    End Class

    Public Class GripModeCollection
        Inherits ObjectModel.Collection(Of GripMode)
    End Class

    ''' <summary>Changes the grips of a class of entities; by default the entity's own corner points.</summary>
    Public MustInherit Class GripOverrule
        Inherits Runtime.Overrule
        Public Overridable Sub GetGripPoints(entity As Entity, grips As GripDataCollection, curViewUnitSize As Double, gripSize As Integer, curViewDir As Vector3d, bitFlags As GetGripPointsFlags)
            For Each p In entity.Bounds().Take(64)
                grips.Add(New GripData() With {.GripPoint = p})
            Next
        End Sub
        ''' <summary>By default moves the whole entity by the offset.</summary>
        Public Overridable Sub MoveGripPointsAt(entity As Entity, grips As GripDataCollection, offset As Vector3d, bitFlags As MoveGripPointsFlags)
            entity.TransformBy(Matrix3d.Displacement(offset))
        End Sub
    End Class

    ''' <summary>The protocol extension that gives grips several modes.</summary>
    Public MustInherit Class MultiModesGripPE
        Inherits Runtime.RXObject
        Public Enum GripType
            Primary = 0
            Secondary = 1
        End Enum
        Public MustOverride Function CurrentMode(entity As Entity, gripData As GripData) As GripMode
        Public MustOverride Function GetGripModes(entity As Entity, gripData As GripData, modes As GripModeCollection, ByRef curMode As UInteger) As Boolean
        Public MustOverride Function GetGripType(entity As Entity, gripData As GripData) As GripType
        Public MustOverride Sub Reset(entity As Entity)
        Public MustOverride Function SetCurrentMode(entity As Entity, gripData As GripData, curMode As UInteger) As Boolean
    End Class

End Namespace
