''' <summary>
''' Holds the display settings of one pipe network and the pipe/pit elements grouped under it,
''' identified by guid. The manager creates instances either from the saved settings file or, for a
''' guid with no saved entry, through the guid constructor, and then fills elementList. setToForm
''' and setFromForm copy the settings to and from the display form. create turns each element into
''' meshes queued on the manager's shared list for the viewer.
''' </summary>
Public Class AJEBPipeNetwork
    Public name As String
    Public guid As String
    Public displayed As Boolean
    Public displayColour As Color
    Public showMaterial As Boolean      'True if showing material as per guttermap
    Public material As String           'Material to show as per guttermap
    Public cubeStructure As Boolean
    Public structureWidth As Double
    Public structureHeight As Double
    Public structureRadius As Double
    Public showStructureLabels As Boolean
    Public showPipeLabels As Boolean
    Public structureLabelStyle As String
    Public pipeLabelStyle As String
    Public showClashDetection As Boolean
    Public outletElevation As Double
    ''' <summary>
    ''' Starts False. The manager sets it True once a pipe carries this network's guid, and drops
    ''' networks still False after grouping.
    ''' </summary>
    Public exists As Boolean = False

    ''' <summary>
    ''' Filled by the manager from the pipe collection; create walks it in order.
    ''' </summary>
    Public elementList As New List(Of AJEBVisPipePit)
    Public Sub New()
        displayed = True
        displayColour = Color.Blue
        showMaterial = False
        material = ""
        cubeStructure = True
        structureWidth = 1
        structureHeight = 1
        structureRadius = 1
        showStructureLabels = False
        showPipeLabels = False
        structureLabelStyle = "Standard"
        pipeLabelStyle = "Standard"
        showClashDetection = False
    End Sub

    Public Sub New(ByVal guid As String)
        displayed = True
        displayColour = Color.Blue
        showMaterial = False
        material = ""
        cubeStructure = True
        structureWidth = 1
        structureHeight = 1
        structureRadius = 1
        showStructureLabels = False
        showPipeLabels = False
        structureLabelStyle = "Standard"
        pipeLabelStyle = "Standard"
        showClashDetection = False
        Me.guid = guid
        ' Numbering counts the networks already in the manager's collection, so with two present
        ' the new one is named Network3. The name is not checked against existing names here.
        Dim networkCount As Integer = BELVETECPipePitManager.networkCollection.Count + 1
        name = "Network" & networkCount
    End Sub
    Public Sub setFromForm(ByVal curForm As AJEBfrmVisPipePitDisplay)
        Try
            ' An empty name skips the whole update and leaves every setting as it was.
            If name <> "" Then
                ' Passing this network's own guid lets it keep its current name. Only another
                ' network with the same name forces a numbered suffix.
                name = BELVETECPipePitManager.setUniqueName(curForm.txtNetworkName.Text, guid)
                displayed = curForm.rdoDisplayOn.Checked
                displayColour = curForm.btnSetColour.BackColor
                cubeStructure = curForm.rdoCube.Checked
                ' Text is converted implicitly to Double, and non-numeric text throws. The catch
                ' logs it; fields assigned above the failing line keep their new values, and those
                ' below keep the old ones.
                structureWidth = curForm.txtWidth.Text
                structureHeight = curForm.txtHeight.Text
                structureRadius = curForm.txtRadius.Text
                showStructureLabels = curForm.chkPitLabels.Checked
                showPipeLabels = curForm.chkPipeLabels.Checked
                structureLabelStyle = curForm.cboLabelStylePits.Text
                pipeLabelStyle = curForm.cboLabelStylePipes.Text
                showClashDetection = curForm.chkShowClashDection.Checked
                showMaterial = curForm.rdoMaterial.Checked
                material = curForm.cboMaterials.Text
            End If
        Catch ex As Exception
            ardLibraries.modStandardRoutines.debugPrintException(ex)
        End Try
    End Sub

    Public Sub setToForm(ByRef curForm As AJEBfrmVisPipePitDisplay)
        curForm.txtNetworkName.Text = name
        curForm.rdoDisplayOn.Checked = displayed
        curForm.btnSetColour.BackColor = displayColour
        curForm.rdoCube.Checked = cubeStructure
        curForm.txtWidth.Text = structureWidth
        curForm.txtHeight.Text = structureHeight
        curForm.txtRadius.Text = structureRadius
        curForm.chkPitLabels.Checked = showStructureLabels
        curForm.chkPipeLabels.Checked = showPipeLabels
        curForm.cboLabelStylePits.Text = structureLabelStyle
        curForm.cboLabelStylePipes.Text = pipeLabelStyle
        curForm.chkShowClashDection.Checked = showClashDetection
        ' Both radio buttons are set explicitly so the form shows exactly one of colour or
        ' material mode.
        If showMaterial Then
            curForm.rdoColour.Checked = False
            curForm.rdoMaterial.Checked = True
        Else
            curForm.rdoColour.Checked = True
            curForm.rdoMaterial.Checked = False
        End If
        curForm.cboMaterials.Text = material
    End Sub

    ''' <summary>
    ''' Meshes are collected in BELVETECPipePitManager.meshToBeAdded. A missing pipe or pit mesh is
    ''' logged, but a missing outlet pit mesh is not.
    ''' </summary>
    Public Sub create()
        For Each curEntity In elementList
            ' Each element is handed this network and builds its meshes first. The checks below
            ' read the pipe, pit and outlet meshes it left.
            curEntity.createMesh(Me)
            If IsNothing(curEntity.displayMeshPipe) = False Then
                BELVETECPipePitManager.meshToBeAdded.Add(curEntity.displayMeshPipe)
            Else
                BELVETECVisLocalMVSettings.refreshLog.Add("Issue adding pipe: Try opening VGE for the pipe network.")
            End If
            If IsNothing(curEntity.displayMeshPit) = False Then
                BELVETECPipePitManager.meshToBeAdded.Add(curEntity.displayMeshPit)
            Else
                BELVETECVisLocalMVSettings.refreshLog.Add("Issue adding pit: Try opening VGE for the pipe network.")
            End If
            If IsNothing(curEntity.displayMeshOutletPit) = False Then
                BELVETECPipePitManager.meshToBeAdded.Add(curEntity.displayMeshOutletPit)
            End If
        Next
    End Sub

End Class
