' Adds multi-mode grip behavior for entities that carry BELVETECCogoPointGrip grips, and leaves
' every other grip type unhandled. The grip itself keeps its mode list and its current mode id.
' This class reads that id, offsets it to an index into the grip's Modes, and writes back the id
' the user selects.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.GraphicsInterface


' MultiModesGripPE class that handles multi modes grip interface for BELVETECCogoPointGrip.

Friend Class BELVETECCogoPointGripOverruleMFMGPE
    Inherits MultiModesGripPE

    Friend Sub New(overrule As BELVETECCogoPointGripOverrule)
        m_overrule = overrule
    End Sub

    ' Returns the current mode of a grip.
    Public Overrides Function CurrentMode(entity As Entity, gripData As GripData) As GripMode

        If (TypeOf gripData Is BELVETECCogoPointGripOverrule.BELVETECCogoPointGrip) Then
            ' Mode ids are offset by &H64 (100) from list positions, so the grip's Modes must be
            ' ordered from id 100 upward. For example, id 101 maps to Modes item 1.
            Dim index As Integer = CType(TryCast(gripData, BELVETECCogoPointGripOverrule.BELVETECCogoPointGrip).CurrentModeId, Integer) - &H64
            Return CType(TryCast(gripData, BELVETECCogoPointGripOverrule.BELVETECCogoPointGrip).Modes.Item(index), GripMode)
        End If

        ' Grips that are not BELVETECCogoPointGrip report no current mode.
        Return Nothing
    End Function

    ' Initializes grip mode data and returns the current mode.
    Public Overrides Function GetGripModes(entity As Entity, gripData As GripData, modes As GripModeCollection, ByRef curMode As UInteger) As Boolean

        If (TypeOf gripData Is BELVETECCogoPointGripOverrule.BELVETECCogoPointGrip) Then
            ' The grip fills the mode collection and the current mode itself.
            Return CType(TryCast(gripData, BELVETECCogoPointGripOverrule.BELVETECCogoPointGrip), BELVETECCogoPointGripOverrule.BELVETECCogoPointGrip).GetGripModes(modes, curMode)
        End If

        Return False
    End Function

    ' Returns the grip type of a grip.
    Public Overrides Function GetGripType(entity As Entity, gripData As GripData) As MultiModesGripPE.GripType
        If (TypeOf gripData Is BELVETECCogoPointGripOverrule.BELVETECCogoPointGrip) Then
            ' COGO point grips are reported as secondary and all others as primary.
            Return MultiModesGripPE.GripType.Secondary
        End If

        Return MultiModesGripPE.GripType.Primary
    End Function

    ' Reinitializes the mode properties of all grips.
    Public Overrides Sub Reset(entity As Entity)
    End Sub

    ' Sets the current mode to a grip.
    Public Overrides Function SetCurrentMode(entity As Entity, gripData As GripData, curMode As UInteger) As Boolean
        If (TypeOf gripData Is BELVETECCogoPointGripOverrule.BELVETECCogoPointGrip) Then
            ' The raw mode number is stored as the identifier that CurrentMode later converts
            ' back, by subtracting 100, into a list index.
            TryCast(gripData, BELVETECCogoPointGripOverrule.BELVETECCogoPointGrip).CurrentModeId = CType(CInt(curMode), GripMode.ModeIdentifier)
            Return True
        End If

        Return False
    End Function
    Private m_overrule As BELVETECCogoPointGripOverrule
End Class
