' Adds an extra grip to block references that stand for cogo points and gives that grip a context
' menu of point commands. GetGripPoints finds the cogo point whose block id matches the entity in
' BELVETECCogoPointManager.pointList, keeps the base grips, and appends one
' BELVETECCogoGripOptions grip above the insertion point. That grip draws itself as a circle and
' offers three command modes built from the point it holds. MoveGripPointsAt sends custom grips to
' their own Move and other grips to the base class.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

Public Class BELVETECCogoPointGripOverrule

    Inherits GripOverrule
    Private __theMFMGPE As BELVETECCogoPointGripOverruleMFMGPE = Nothing
    Private Shared mInstance As BELVETECCogoPointGripOverrule
    Dim m_grips(1) As GripData
    Private Shared _ents_handled As New Dictionary(Of ObjectId, GripDataCollection)

    Friend Sub New()
        'For using static MFM instead
        __theMFMGPE = New BELVETECCogoPointGripOverruleMFMGPE(Me)
        ' Registers the MFMGPE object as a protocol extension on the BlockReference runtime class,
        ' keyed by the MFMGPE class, so it can be looked up from any block reference.
        Autodesk.AutoCAD.Runtime.RXObject.GetClass(GetType(BlockReference)).AddX(Autodesk.AutoCAD.Runtime.RXObject.GetClass(GetType(BELVETECCogoPointGripOverruleMFMGPE)), __theMFMGPE)
    End Sub

    Overrides Sub GetGripPoints(ByVal entity As Entity, ByVal grips As GripDataCollection,
                              ByVal curViewUnitSize As Double, ByVal gripSize As Integer,
                              ByVal curViewDir As Vector3d, ByVal bitFlags As GetGripPointsFlags)
        Try
            Dim cogoPoint As BELVETECCogoPoint
            ' Linear search by block ObjectId; if no point matches, cogoPoint stays Nothing and
            ' only the base grips are returned.
            For Each point In BELVETECCogoPointManager.pointList
                If point.objectIDBlock = entity.ObjectId Then
                    cogoPoint = point
                    Exit For
                End If
            Next

            ' Base grips are added first, so the custom grip always follows them in the
            ' collection.
            MyBase.GetGripPoints(entity, grips, curViewUnitSize, gripSize, curViewDir, bitFlags)

            If cogoPoint IsNot Nothing Then

                ' Implicit cast assumes the entity is a BlockReference; any exception here is
                ' caught below and ignored, leaving only the base grips.
                Dim b As BlockReference = entity

                m_grips(0) = New BELVETECCogoGripOptions(cogoPoint)

                ' Offset is twice the point scale on Y, with Z forced to 0; e.g. position (100,
                ' 50) and scale 1.5 give a grip at (100, 53, 0).
                m_grips(0).GripPoint = New Point3d(b.Position.X, b.Position.Y + 2 * cogoPoint.scale, 0)
                grips.Add(m_grips(0))

            End If
        Catch ex As Exception

        End Try

    End Sub

    Public Overrides Sub MoveGripPointsAt(entity As Entity, grips As GripDataCollection, offset As Vector3d, bitFlags As MoveGripPointsFlags)
        Try
            For Each curGrip As GripData In grips
                'Is this grip from your AcGiCustomGrip-derived class?
                'Then do not call the base class, rather handle it   
                'internally within your AcGiCustomGrip-derived class.
                Dim grip As BELVETECCogoPointGrip = TryCast(curGrip, BELVETECCogoPointGrip)
                ' Custom grips are moved by their own class rather than the base overrule.
                If grip IsNot Nothing Then
                    grip.Move(entity, offset)
                Else
                    MyBase.MoveGripPointsAt(entity, grips, offset, bitFlags)
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Friend MustInherit Class BELVETECCogoPointGrip
        Inherits GripData

        Public MustOverride Sub Move(ByVal entity As Entity, ByVal offset As Vector3d)
        Public MustOverride Function GetGripModes(ByRef modes As GripModeCollection, ByRef curMode As UInteger) As Boolean
        ''' <summary>
        ''' New grips start at the first custom mode identifier.
        ''' </summary>
        Private __curModeId As GripMode.ModeIdentifier = GripMode.ModeIdentifier.CustomStart
        Private __modes As New GripModeCollection

        Protected Sub New()
            MyBase.New()
        End Sub

        Public Overridable Overloads Property CurrentModeId As GripMode.ModeIdentifier
            Get
                Return __curModeId
            End Get
            Set(ByVal value As GripMode.ModeIdentifier)
                __curModeId = value
            End Set
        End Property

        Public Overridable Overloads ReadOnly Property Modes As GripModeCollection
            Get
                Return __modes
            End Get
        End Property

        Overrides Function ViewportDraw(ByVal vd As Autodesk.AutoCAD.GraphicsInterface.ViewportDraw, ByVal entityId As ObjectId, ByVal type As GripData.DrawType, ByVal imageGripPoint As Point3d?, ByVal gripSize As Integer) As Boolean

            ' Pixels per drawing unit at the grip position, used to turn the pixel grip size into
            ' drawing units.
            Dim w2pt As Point2d = vd.Viewport.GetNumPixelsInUnitSquare(Me.GripPoint)
            ' E.g. gripSize 10 and 20 pixels per unit give 0.5 units, times 1.5 = radius 0.75.
            Dim gripsize2 As Double = (gripSize / w2pt.X) * 1.5

            ' The circle's normal is the view direction, so it always faces the viewer; returning
            ' True tells AutoCAD the grip was drawn here.
            vd.Geometry.Circle(Me.GripPoint, gripsize2, vd.Viewport.ViewDirection)
            Return True
        End Function

        Protected Sub MoveWorker(ByVal entity As Entity, ByVal offset As Vector3d)
        End Sub


    End Class

End Class

Friend Class BELVETECCogoGripOptions
    Inherits BELVETECCogoPointGripOverrule.BELVETECCogoPointGrip

    ''' <summary>
    ''' The cogo point this grip was created for in GetGripPoints; its GUID feeds the edit command.
    ''' </summary>
    Public curCogoPoint As BELVETECCogoPoint

    Public Sub New(curCogoPoint As BELVETECCogoPoint)
        Me.curCogoPoint = curCogoPoint
    End Sub

    Public Overrides Function GetGripModes(ByRef modes As GripModeCollection, ByRef curMode As UInteger) As Boolean

        If curCogoPoint IsNot Nothing Then

            Dim gm As GripMode = New GripMode
            gm.ModeId = 0
            gm.DisplayString = "Edit COGO Point"
            gm.Action = GripMode.ActionType.Command
            ' The GUID goes after the command name and the trailing line feed submits it, so the
            ' edit command targets this point.
            gm.CommandString = "arduv7BELVETECEditCOGOPointSelect " & curCogoPoint.GUID & vbLf
            modes.Add(gm)


            Dim grpGm As GripMode = New GripMode
            grpGm.ModeId = 0
            grpGm.DisplayString = "View Point Groups"
            grpGm.Action = GripMode.ActionType.Command
            grpGm.CommandString = "arduv7AJEBCOGOPointGroups "
            modes.Add(grpGm)

            Dim grpUpAll As GripMode = New GripMode
            grpUpAll.ModeId = 0
            grpUpAll.DisplayString = "Update All COGO Points"
            grpUpAll.Action = GripMode.ActionType.Command
            grpUpAll.CommandString = "arduv7BELVETECUpdateCOGOPoints "
            modes.Add(grpUpAll)

            ' Selects the first added mode, the edit command.
            curMode = 0

            Return True

        Else
            ' With no point attached, no modes are offered.
            Return False
        End If


    End Function

    Public Overrides Sub Move(entity As Entity, offset As Vector3d)

        Try
            MoveWorker(entity, offset)

        Catch ex As Exception

        End Try
    End Sub




End Class
