' Declares the controls of a designer-generated Windows Forms window, plus a public field for the
' position it works on. The controls are grouped into panels by source: a COGO point for the
' horizontal position, and a COGO point, a 2D polyline or a 3D polyline for the vertical one. Each
' group pairs selection buttons with text boxes for values such as added level, added angle,
' slope, chainage or vertex.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AJEBfrmPosition
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on each control field lets methods of this class handle that control's events
    ''' through Handles clauses, and re-binds those handlers whenever the field is assigned a new
    ''' control.
    ''' </summary>
    Friend WithEvents pnlPolyline3DtxtChainage As TextBox
    Friend WithEvents Label56 As Label
    Friend WithEvents pnlPolyline3DbtnSelChainage As Button
    Friend WithEvents pnlPolyline3DbtnSelectPoly As Button
    Friend WithEvents Label58 As Label
    ''' <summary>
    ''' Horizontal COGO point group: a selection button, the point's text box and number label, and
    ''' an added-angle box.
    ''' </summary>
    Friend WithEvents pnlCogoPointH As Panel
    Friend WithEvents txtCogoPointH As TextBox
    Friend WithEvents btnSelCogoPointH As Button
    Friend WithEvents Label55 As Label
    Friend WithEvents lblCogoPointNumberH As Label
    Friend WithEvents pnlPolyline2DV As Panel
    Friend WithEvents txtPolyline2DtxtPolylineV As TextBox
    Friend WithEvents Label54 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents txtPolyline2DAddedLevel As TextBox
    Friend WithEvents Label59 As Label
    Friend WithEvents pnlPolyline2DbtnSelectPolyV As Button
    ''' <summary>
    ''' Vertical 3D polyline group, with its own added-level and slope boxes, mirroring the 2D
    ''' polyline group above.
    ''' </summary>
    Friend WithEvents pnlPolyline3DV As Panel
    Friend WithEvents txtPolyline3DtxtPolylineV As TextBox
    Friend WithEvents Label60 As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents txtPolyline3DAddedLevel As TextBox
    Friend WithEvents Label62 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents pnlCogoPointV As Panel
    Friend WithEvents txtCogoPointV As TextBox
    Friend WithEvents Label63 As Label
    Friend WithEvents Label64 As Label
    Friend WithEvents txtCogoPointAddedLevel As TextBox
    Friend WithEvents Label65 As Label
    Friend WithEvents btnSelCogoPointV As Button
    Friend WithEvents lblCogoPointNumberV As Label
    Friend WithEvents Label66 As Label
    Friend WithEvents txtCogoPointHAddedAngle As TextBox
    Friend WithEvents Label67 As Label
    Friend WithEvents pnlPolyline3DtxtAddedAngle As TextBox
    Friend WithEvents Label68 As Label
    Friend WithEvents Label69 As Label
    Friend WithEvents txtCogoPointSlope As TextBox
    Friend WithEvents Label70 As Label
    Friend WithEvents Label71 As Label
    Friend WithEvents txtPnl9Slope1 As TextBox
    Friend WithEvents Label72 As Label
    Friend WithEvents Label75 As Label
    Friend WithEvents txtPolyline2DSlope As TextBox
    Friend WithEvents Label76 As Label
    Friend WithEvents Label73 As Label
    Friend WithEvents txtPolyline3DSlope As TextBox
    Friend WithEvents Label74 As Label
    Friend WithEvents Label77 As Label
    Friend WithEvents txtPnl8Slope1 As TextBox
    Friend WithEvents Label78 As Label
    Friend WithEvents Label79 As Label
    Friend WithEvents txtPnl7Slope1 As TextBox
    Friend WithEvents Label80 As Label
    Friend WithEvents pnlPolyline2DtxtVertex As TextBox
    Friend WithEvents Label81 As Label
    Friend WithEvents pnlPolyline2DbtnSelVertex As Button
    Friend WithEvents pnlPolyline3DtxtVertex As TextBox
    Friend WithEvents Label82 As Label
    Friend WithEvents pnlPolyline3DbtnSelVertex As Button

    ''' <summary>
    ''' Public field, so code holding the form can read or replace the position directly; it is
    ''' Nothing until assigned.
    ''' </summary>
    Public curPosition As BELVETECPosition

End Class
