''' <summary>
''' Lets the user edit how each pipe network held by BELVETECPipePitManager is displayed, and turn
''' the display of all networks on or off. Picking a network in lstNetworks loads it into
''' currentNetwork, and setToForm fills the controls from it. Each editing handler then calls
''' setFromForm to copy the controls back into that same network. The loading flag stops those
''' handlers from writing back while code is filling the form. Closing through btnClose saves the
''' manager's networks.
''' </summary>
Public Class AJEBfrmVisPipePitDisplay
    ''' <summary>
    ''' Starts as a new instance so handlers that fire before any list selection still have a
    ''' network to write into.
    ''' </summary>
    Public currentNetwork As AJEBPipeNetwork = New AJEBPipeNetwork
    ''' <summary>
    ''' Starts True so events raised while the designer builds the controls are ignored. It is set
    ''' again around every fill of the form, and cleared in both the success and the exception
    ''' paths.
    ''' </summary>
    Private loading As Boolean = True
    Private viewerType As BELVETECEnums.eyeshotModelType = BELVETECEnums.eyeshotModelType.modelViewer

    Public Sub New(Optional viewerType As BELVETECEnums.eyeshotModelType = BELVETECEnums.eyeshotModelType.modelViewer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.viewerType = viewerType

        ' In the subgrade editor the per-network display controls stay visible but cannot be
        ' edited. The global on/off switch is still active.
        If viewerType = BELVETECEnums.eyeshotModelType.subgradeEditor Then
            grpPipeNetworkDisplay.Enabled = False
        End If
    End Sub

    Private Sub AJEBfrmVisPipePitDisplay_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The list height is given at 96 DPI and scaled to the current screen, so 422 becomes
        ' about 633 at 150%.
        lstNetworks.Height = AJEBDPIScaling.ScaleValue(422)

        AJEBDPIScaling.RescaleButtonImages(Me)
        loading = True
        populateCombos()
        BELVETECPipePitManager.initialise()
        AJEBclsModelStyle.PopulateMaterialGroupList(cboMaterials, False, False)

        If Me.viewerType = BELVETECEnums.eyeshotModelType.subgradeEditor Then
            ' This assignment raises rdoGlobalDisplayOn_CheckedChanged, which ignores the loading
            ' flag. So in the subgrade editor the viewer's setting is copied into
            ' BELVETECPipePitManager.displayed.
            rdoGlobalDisplayOn.Checked = BELVETECViewerSession.curViewerManager.ShowPipeNetworks
        Else
            ' This assignment also raises rdoGlobalDisplayOn_CheckedChanged, which writes the same
            ' value back to the manager.
            rdoGlobalDisplayOn.Checked = BELVETECPipePitManager.displayed
        End If


        refreshNetworkList()
        Try
            ' refreshNetworkList has already cleared loading, so this raises
            ' lstNetworks_SelectedIndexChanged, which loads the first network into the form. With
            ' an empty list the assignment throws, and the catch only clears the flag.
            lstNetworks.SelectedIndex = 0
        Catch ex As Exception
            loading = False
        End Try

        belvetecTrans.evaluateForm(Me, True)
        loading = False
    End Sub

    Private Sub populateCombos()
        BELVETECUtilities.PopulateLabelStylesCombo(cboLabelStylePipes, "")
        BELVETECUtilities.PopulateLabelStylesCombo(cboLabelStylePits, "")
    End Sub

    Private Sub refreshNetworkList()
        ' Clearing and refilling the items would raise SelectedIndexChanged, so the flag keeps
        ' that handler from swapping currentNetwork during the rebuild.
        loading = True
        Try
            lstNetworks.Items.Clear()
            For Each nw As AJEBPipeNetwork In BELVETECPipePitManager.networkCollection
                lstNetworks.Items.Add(nw.name)
            Next
            ' With no networks there is nothing to edit, so the whole network group is disabled.
            If lstNetworks.Items.Count = 0 Then
                grpNetwork.Enabled = False
            Else
                grpNetwork.Enabled = True
            End If
        Catch ex As Exception
            loading = False
        End Try
        loading = False
    End Sub

    Private Sub lstNetworks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstNetworks.SelectedIndexChanged
        If Not loading Then
            loading = True
            Try
                ' List positions match collection positions because refreshNetworkList adds the
                ' names in collection order. A SelectedIndex of -1 (no selection) throws here and
                ' is caught.
                currentNetwork = BELVETECPipePitManager.networkCollection.Item(lstNetworks.SelectedIndex)
                currentNetwork.setToForm(Me)
            Catch ex As Exception
                loading = False
            End Try
            loading = False
        End If
    End Sub

    Private Sub txtNetworkName_TextChanged(sender As Object, e As EventArgs) Handles txtNetworkName.TextChanged
        If Not loading Then
            ' A blank name is never saved. After a save the list is rebuilt and its selection is
            ' lost, but currentNetwork still points to the same network, so later edits keep going
            ' to it.
            If txtNetworkName.Text <> "" Then
                currentNetwork.setFromForm(Me)
                refreshNetworkList()
            End If
        End If
    End Sub

    Private Sub rdoDisplayOn_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDisplayOn.CheckedChanged
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If

        ' This runs even while loading, so rdoDisplayOff always ends up opposite rdoDisplayOn,
        ' including when setToForm sets rdoDisplayOn.
        If rdoDisplayOn.Checked Then
            rdoDisplayOff.Checked = False
        Else
            rdoDisplayOff.Checked = True
        End If
    End Sub

    Private Sub btnSetColour_Click(sender As Object, e As EventArgs) Handles btnSetColour.Click
        Try
            ' The picked colour is held only as the button's BackColor. The network is updated
            ' below whether or not the dialog was cancelled.
            If (ColorDialog1.ShowDialog <> DialogResult.Cancel) Then
                btnSetColour.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception

        End Try
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub txtWidth_TextChanged(sender As Object, e As EventArgs) Handles txtWidth.TextChanged
        If Not loading Then
            ' Writing 0 turns the text into "0" and raises this event again with loading False.
            ' That nested call saves, and then the outer call saves a second time. The same
            ' happens for height and radius.
            If Not IsNumeric(txtWidth.Text) Then
                txtWidth.Text = 0
            End If
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub txtHeight_TextChanged(sender As Object, e As EventArgs) Handles txtHeight.TextChanged
        If Not loading Then
            If Not IsNumeric(txtHeight.Text) Then
                txtHeight.Text = 0
            End If
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub txtRadius_TextChanged(sender As Object, e As EventArgs) Handles txtRadius.TextChanged
        If Not loading Then
            If Not IsNumeric(txtRadius.Text) Then
                txtRadius.Text = 0
            End If
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub cboLabelStylePits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLabelStylePits.SelectedIndexChanged
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub cboLabelStylePipes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLabelStylePipes.SelectedIndexChanged
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub chkShowClashDection_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowClashDection.CheckedChanged
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub chkPitLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkPitLabels.CheckedChanged
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub rdoCylinder_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCylinder.CheckedChanged

    End Sub

    Private Sub rdoCube_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCube.CheckedChanged
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If
        ' Only rdoCube has a working handler, so it keeps rdoCylinder opposite and enables the
        ' group that matches the chosen shape. For example, choosing cube disables grpCylinder.
        If rdoCube.Checked Then
            rdoCylinder.Checked = False
            grpCylinder.Enabled = False
            grpCube.Enabled = True
        Else
            rdoCylinder.Checked = True
            grpCylinder.Enabled = True
            grpCube.Enabled = False
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' The networks are saved only through this button. Closing the form any other way does not
        ' call write.
        BELVETECPipePitManager.write()
        Me.Close()
    End Sub

    Private Sub rdoGlobalDisplayOn_CheckedChanged(sender As Object, e As EventArgs) Handles rdoGlobalDisplayOn.CheckedChanged
        ' Unlike the other handlers, this one ignores the loading flag, so the manager's global
        ' flag follows the radio button at all times, including during form load.
        BELVETECPipePitManager.displayed = rdoGlobalDisplayOn.Checked
        If rdoGlobalDisplayOn.Checked Then
            rdoGlobalDisplayOff.Checked = False
        Else
            rdoGlobalDisplayOff.Checked = True
        End If
    End Sub

    Private Sub chkPipeLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkPipeLabels.CheckedChanged
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub grpCylinder_Enter(sender As Object, e As EventArgs) Handles grpCylinder.Enter

    End Sub

    Private Sub rdoColour_CheckedChanged(sender As Object, e As EventArgs) Handles rdoColour.CheckedChanged
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub rdoMaterial_CheckedChanged(sender As Object, e As EventArgs) Handles rdoMaterial.CheckedChanged
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub cboMaterials_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMaterials.SelectedIndexChanged
        If Not loading Then
            currentNetwork.setFromForm(Me)
        End If
    End Sub

    Private Sub rdoGlobalDisplayOff_CheckedChanged(sender As Object, e As EventArgs) Handles rdoGlobalDisplayOff.CheckedChanged

    End Sub
End Class
