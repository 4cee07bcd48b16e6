''' <summary>
''' Holds one group of polyline extrusions: its name, layer, side and top materials, positioning
''' choice and item list. It copies these settings to and from an extrusions form, with setToForm
''' filling the controls and setFromForm reading them back.
''' </summary>
Public Class BELVETECVisPolylineExtrudeGroup

	Public name As String
	Public guid As String
	Public layerName As String

	Public materialName As String
	Public materialTopName As String

	Public elevationPosition As New BELVETECPosition
	Public topPosition As New BELVETECPosition
	Public usePolylineElevation As Boolean = True
	Public useMaximumHeight As Boolean = True

	Public extrudeItems As New List(Of AJEVisPolylineExtrudeItem)

	Public Sub New()
		' Each new group gets a fresh identifier, and setFromForm never changes it.
		guid = BELVETECUtilities.GenerateGUID()
	End Sub

	Public Sub setToForm(ByRef curForm As AJEBfrmVisExtrusions)
		curForm.txtName.Text = name
		curForm.cboLayerList.Text = layerName
		curForm.cboMaterial.Text = materialName
		curForm.cboTopMaterial.Text = materialTopName

		' The two radio buttons are set as a complementary pair, so exactly one is checked.
		If usePolylineElevation Then
			curForm.rdoPolylineElevation.Checked = True
			curForm.rdoDynamicPosition.Checked = False
		Else
			curForm.rdoPolylineElevation.Checked = False
			curForm.rdoDynamicPosition.Checked = True
		End If

		curForm.chkMaxiumHeight.Checked = useMaximumHeight
	End Sub


	Public Sub setFromForm(ByVal curForm As AJEBfrmVisExtrusions)
		' Fields are copied only when name is already non-empty; in VB a Nothing string compares
		' equal to "", so an unnamed group keeps its current values.
		If name <> "" Then
			name = curForm.txtName.Text
			layerName = curForm.cboLayerList.Text
			materialName = curForm.cboMaterial.Text
			materialTopName = curForm.cboTopMaterial.Text
			' Dynamic positioning is stored only as the opposite of this flag.
			usePolylineElevation = curForm.rdoPolylineElevation.Checked
			useMaximumHeight = curForm.chkMaxiumHeight.Checked
		End If

	End Sub

End Class
