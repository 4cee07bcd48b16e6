''' <summary>
''' Holds a forward (F) and reverse (R) style name and numeric offset for each of five sight cases,
''' plus three length-resolution flags. The first flag is on by default. On the form, rows 1 to 5
''' (cboF, txtFOffset, cboR, txtROffset) match, in order: both directions unobstructed, only forward
''' obstructed, only reverse obstructed, both obstructed, and no sight distance. setFromForm changes
''' nothing while name is Nothing or empty. When it runs, it makes the name unique with the style's
''' GUID and converts each offset with CDbl. A non-numeric offset throws and leaves the earlier
''' fields already updated. setToForm writes the offsets into text boxes through VB's implicit
''' conversion to string.
''' </summary>
Public Class BELVETECVisLaneStyle
    Public name As String
    Public guid As String
    Public bothDirectionsUnobstructedFStyle As String
    Public bothDirectionsUnobstructedFOffset As Double
    Public bothDirectionsUnobstructedRStyle As String
    Public bothDirectionsUnobstructedROffset As Double
    Public forwardObstructedReverseUnobstructedFStyle As String
    Public forwardObstructedReverseUnobstructedFOffset As Double
    Public forwardObstructedReverseUnobstructedRStyle As String
    Public forwardObstructedReverseUnobstructedROffset As Double
    Public forwardUnobstructedReverseObstructedFStyle As String
    Public forwardUnobstructedReverseObstructedFOffset As Double
    Public forwardUnobstructedReverseObstructedRStyle As String
    Public forwardUnobstructedReverseObstructedROffset As Double
    Public bothDirectionsObstructedFStyle As String
    Public bothDirectionsObstructedFOffset As Double
    Public bothDirectionsObstructedRStyle As String
    Public bothDirectionsObstructedROffset As Double
    Public noSightDistanceFStyle As String
    Public noSightDistanceFOffset As Double
    Public noSightDistanceRStyle As String
    Public noSightDistanceROffset As Double
    Public lengthResolution1 As Boolean = True
    Public lengthResolution2 As Boolean = False
    Public lengthResolution3 As Boolean = False


    Public Sub New()
        guid = BELVETECUtilities.GenerateGUID
    End Sub

    Public Sub setFromForm(ByVal curForm As AJEBfrmVisLaneStyle)
        If name <> "" Then
            name = BELVETECVisLaneStyleManager.setUniqueNameLaneStyle(curForm.txtName.Text, Me.guid)
            bothDirectionsUnobstructedFStyle = curForm.cboF1.Text
            bothDirectionsUnobstructedFOffset = CDbl(curForm.txtFOffset1.Text)
            bothDirectionsUnobstructedRStyle = curForm.cboR1.Text
            bothDirectionsUnobstructedROffset = CDbl(curForm.txtROffset1.Text)
            forwardObstructedReverseUnobstructedFStyle = curForm.cboF2.Text
            forwardObstructedReverseUnobstructedFOffset = CDbl(curForm.txtFOffset2.Text)
            forwardObstructedReverseUnobstructedRStyle = curForm.cboR2.Text
            forwardObstructedReverseUnobstructedROffset = CDbl(curForm.txtROffset2.Text)
            forwardUnobstructedReverseObstructedFStyle = curForm.cboF3.Text
            forwardUnobstructedReverseObstructedFOffset = CDbl(curForm.txtFOffset3.Text)
            forwardUnobstructedReverseObstructedRStyle = curForm.cboR3.Text
            forwardUnobstructedReverseObstructedROffset = CDbl(curForm.txtROffset3.Text)
            bothDirectionsObstructedFStyle = curForm.cboF4.Text
            bothDirectionsObstructedFOffset = CDbl(curForm.txtFOffset4.Text)
            bothDirectionsObstructedRStyle = curForm.cboR4.Text
            bothDirectionsObstructedROffset = CDbl(curForm.txtROffset4.Text)
            noSightDistanceFStyle = curForm.cboF5.Text
            noSightDistanceFOffset = CDbl(curForm.txtFOffset5.Text)
            noSightDistanceRStyle = curForm.cboR5.Text
            noSightDistanceROffset = CDbl(curForm.txtROffset5.Text)
            lengthResolution1 = curForm.rdoRes1.Checked
            lengthResolution2 = curForm.rdoRes2.Checked
            lengthResolution3 = curForm.rdoRes3.Checked

        End If
    End Sub
    Public Sub setToForm(ByRef curForm As AJEBfrmVisLaneStyle)
        curForm.txtName.Text = name
        curForm.cboF1.Text = bothDirectionsUnobstructedFStyle
        curForm.txtFOffset1.Text = bothDirectionsUnobstructedFOffset
        curForm.cboR1.Text = bothDirectionsUnobstructedRStyle
        curForm.txtROffset1.Text = bothDirectionsUnobstructedROffset

        curForm.cboF2.Text = forwardObstructedReverseUnobstructedFStyle
        curForm.txtFOffset2.Text = forwardObstructedReverseUnobstructedFOffset
        curForm.cboR2.Text = forwardObstructedReverseUnobstructedRStyle
        curForm.txtROffset2.Text = forwardObstructedReverseUnobstructedROffset

        curForm.cboF3.Text = forwardUnobstructedReverseObstructedFStyle
        curForm.txtFOffset3.Text = forwardUnobstructedReverseObstructedFOffset
        curForm.cboR3.Text = forwardUnobstructedReverseObstructedRStyle
        curForm.txtROffset3.Text = forwardUnobstructedReverseObstructedROffset

        curForm.cboF4.Text = bothDirectionsObstructedFStyle
        curForm.txtFOffset4.Text = bothDirectionsObstructedFOffset
        curForm.cboR4.Text = bothDirectionsObstructedRStyle
        curForm.txtROffset4.Text = bothDirectionsObstructedROffset

        curForm.cboF5.Text = noSightDistanceFStyle
        curForm.txtFOffset5.Text = noSightDistanceFOffset
        curForm.cboR5.Text = noSightDistanceRStyle
        curForm.txtROffset5.Text = noSightDistanceROffset

        curForm.rdoRes1.Checked = lengthResolution1
        curForm.rdoRes2.Checked = lengthResolution2
        curForm.rdoRes3.Checked = lengthResolution3

    End Sub

End Class
