' Drawing options that a StringCodeEntry pairs with a code, kept as private fields with defaults:
' breakline and supplementary sampling switches, curve chord sampling rates over a range distance,
' optional 2D and 3D polyline output on CAD layers that default to "0", and the linear path's
' colour and thickness.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports LANTERIX_CAD
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports ardLibraries.modPublics.zdat
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary

Public Class StringCodeStyle


    Dim _addAsBreakline As Boolean = False

    Dim _applySupplementSampling As Boolean = False
    Dim _supplementSamplingRate As Double = 0.0

    Dim _curveChordSamplingRateHigh As Double = 1.0
    Dim _curveChordSamplingRateHLow As Double = 0.1
    Dim _curveChordRangeDistance As Double = 10.0

    Dim _create3dPoly As Boolean = False
    Dim _cadLayer3d As String = "0"

    Dim _create2dPoly As Boolean = False
    Dim _cadLayer2d As String = "0"


    Dim _linearPathColour As Color
    Dim _linearPathThickness As Double = 2


End Class
