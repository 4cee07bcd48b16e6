' Copies the settings from the form that creates COGO points from polylines into plain public
' fields, so later code reads these values instead of the form's controls. Text box values are
' assigned straight to Integer and Double fields and rely on implicit conversion, so a blank or
' non-numeric entry throws inside the constructor.
Imports System.Collections.Generic
Imports Autodesk.AutoCAD.DatabaseServices

Public Class BELVETECCogoPolyCreateDetails
    ' Polylines
    Public selectedPolylines As List(Of ObjectId)
    Public code As String
    Public startingNumber As Integer
    Public defaultPointStyle As String
    Public codeSet As String

    ' Elevations
    Public singleElevation As Boolean
    Public elevation As Double
    Public refereceSurface As String
    Public calculateFrontage As Boolean
    Public searchOffset As Double
    Public projectFrontageToRear As Boolean
    ''' <summary>
    ''' These initial values never survive, because New assigns every field from the form.
    ''' </summary>
    Public additionalElevation As Double = 0
    Public frontToRearGrade As Double = 0
    Public frontToRearMinDistance As Double = 10
    Public dynamicElevation As BELVETECPosition

    Public Sub New(ByVal curForm As AJEBfrmCogoPointsFromPoly)
        ' This is the form's own list, not a copy, so changes to either one show in both.
        selectedPolylines = curForm.selectedPolylines
        code = curForm.txtCode.Text
        startingNumber = curForm.txtStartNumber.Text
        defaultPointStyle = curForm.cboDefaultPointStyle.Text
        codeSet = curForm.cboCodeStyleTables.Text

        singleElevation = curForm.rdoSingleElevation.Checked
        elevation = curForm.txtElevation.Text
        refereceSurface = curForm.cboSurfaceList.Text
        calculateFrontage = curForm.chkAutoFrontage.Checked
        searchOffset = curForm.txtRoadSearchOffset.Text
        dynamicElevation = curForm.frontageElevations
        projectFrontageToRear = curForm.chkCalcRearage.Checked
        frontToRearMinDistance = curForm.txtMinimumDistance.Text
        frontToRearGrade = curForm.txtFrontToRearGrade.Text
        additionalElevation = curForm.txtAdditionalElevation.Text
    End Sub
End Class
