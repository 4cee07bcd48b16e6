Imports ardLibraries
Imports ardLibraries.modPublics

Public Class AJEBfrmVisOutputMeshIntersect

    Public loadedFromMV As Boolean = False

    Sub New(ByVal loadedFromMV As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.loadedFromMV = loadedFromMV
    End Sub
    ''' <summary>
    ''' Function Name: Form Load
    ''' Purpose: This bad boy is the architectural glue that holds the rest of the function together
    ''' Arguments: object sender. System.EventArgs e
    ''' </summary>
    ''' <remarks>
    ''' vers         date      time       by            remarks
    ''' 1.00         09/26/2016                          Functionality
    ''' </remarks>
    Private Sub AJEBfrmVisOutputMeshIntersect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'adjust scaling
        AJEBDPIScaling.RescaleButtonImages(Me)
        BELVETECUtilities.PopulateCADLayersCombo(cboLayerList1)
        BELVETECUtilities.PopulateCADLayersCombo(cboLayerList2)
        BELVETECUtilities.PopulateSurfaceListCombo(cboSurface1, False)
        BELVETECUtilities.PopulateSurfaceListCombo(cboSurface2, False)
        cboLayerList1.Text = "0"
        cboLayerList2.Text = "0"
        Me.Width = AJEBDPIScaling.ScaleValue(401)
        Me.Height = AJEBDPIScaling.ScaleValue(326)

        ' Runs after the combos are filled and reset to "0", so saved settings override those
        ' defaults.
        Call loadForm()

        Call belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' Function Name: loadform
    ''' Purpose: load the form
    ''' Arguments: 
    ''' </summary>
    ''' <remarks>
    ''' vers         date      time       by            remarks
    ''' 1.00         12/14/2020                          Functionality
    ''' </remarks>
    Private Sub loadForm()
        Dim fline As String
        Dim fileName As String

        ' Must match the file name in saveForm; the two methods share one line order.
        fileName = zdat.filePaths.commonFolder + "surfaceIntersect.dat"
        Try
            If System.IO.File.Exists(fileName) Then
                Dim SR As New System.IO.StreamReader(fileName)
                ' The version line is read and ignored.
                fline = SR.ReadLine 'version
                txtTolerance.Text = SR.ReadLine
                fline = SR.ReadLine
                ' Any exception is swallowed, so a bad line leaves the remaining controls at their
                ' current values.
                chkCreate3D.Checked = Convert.ToBoolean(fline)
                fline = SR.ReadLine
                cboLayerList1.Text = fline
                fline = SR.ReadLine
                chkCreate2D.Checked = Convert.ToBoolean(fline)
                fline = SR.ReadLine
                cboLayerList2.Text = fline
                SR.Close()
            End If
        Catch ex As Exception
            'skip error
        End Try

    End Sub
    ''' <summary>
    ''' Function Name: saveform
    ''' Purpose: save the form
    ''' Arguments: 
    ''' </summary>
    ''' <remarks>
    ''' vers         date      time       by            remarks
    ''' 1.00         12/14/2020                          Functionality
    ''' </remarks>
    Private Sub saveForm()
        Dim fileName As String = zdat.filePaths.commonFolder + "surfaceIntersect.dat"
        Try
            Dim SR As New System.IO.StreamWriter(fileName)
            ' Line order must match loadForm: version, tolerance, 3D flag, 3D layer, 2D flag, 2D
            ' layer.
            SR.WriteLine("v1.0")
            SR.WriteLine(txtTolerance.Text)
            ' Booleans are written as "True" or "False", which Convert.ToBoolean reads back.
            SR.WriteLine(chkCreate3D.Checked)
            SR.WriteLine(cboLayerList1.Text)
            SR.WriteLine(chkCreate2D.Checked)
            SR.WriteLine(cboLayerList2.Text)
            SR.Close()
        Catch ex As Exception
            'skip error
        End Try
    End Sub

    ''' <summary>
    ''' Function Name: Close Button
    ''' Purpose: This event will close the form when the close button is clicked
    ''' Arguments: 
    ''' </summary>
    ''' <remarks>
    ''' vers         date      time       by            remarks
    ''' 1.00         05/12/2016                          Functionality
    ''' </remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Function Name: Calculate Button
    ''' Purpose: This event will calculate the surface intersection lines based of the selections
    ''' Arguments: Object sender, System.EventArgs e
    ''' </summary>
    ''' <remarks>
    ''' vers         date      time       by            remarks
    ''' 1.00         09/26/2016                          Functionality
    ''' 1.01         09/30/2016                          Cleaning
    ''' </remarks>
    Private Sub btnAddLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddLabel.Click
        ' Surfaces are compared by their displayed names.
        If cboSurface1.Text = cboSurface2.Text Then
            MsgBox("Please select different surfaces.")
            Exit Sub
        End If

        ' Each missing output layer is created in orange before the calculation, so the lines have
        ' a layer to go on.
        If chkCreate2D.Checked Then
            If AJEBCADUtilities.layerExist(cboLayerList2.Text) = False Then
                Call AJEBCADUtilities.createLayer(cboLayerList2.Text, System.Drawing.Color.Orange, True)
            End If
        End If
        If chkCreate3D.Checked Then
            If AJEBCADUtilities.layerExist(cboLayerList1.Text) = False Then
                Call AJEBCADUtilities.createLayer(cboLayerList1.Text, System.Drawing.Color.Orange, True)
            End If
        End If

        Me.Text = "Processing..."
        btnAddLabel.Enabled = False
        btnClose.Enabled = False
        Me.GroupBox1.Enabled = False
        Me.GroupBox2.Enabled = False
        ' The 2D flag and layer come before the 3D ones here; cboLayerList2 is the 2D layer and
        ' cboLayerList1 the 3D layer. The tolerance must parse as a number for CDbl.
        Call BELVETECUtilities.calculateSurfaceCutLines(cboSurface1.Text, cboSurface2.Text, chkCreate2D.Checked, chkCreate3D.Checked, cboLayerList2.Text, cboLayerList1.Text, CDbl(txtTolerance.Text), loadedFromMV)
        ' Settings are saved only after a calculation, never on Cancel.
        Call saveForm()
        Me.Close()
    End Sub


End Class
