' Lets the user edit the point-cloud import settings held in the shared BELVETECVisPointCloud
' fields. Load fills the combos, drops surfaces flagged iscivil3d from the surface-filter list,
' and copies each setting into a control, with zero cloth values replaced by defaults. Apply reads
' the controls back into the same shared fields, writes the values under /Settings in
' PointCloud.xml in the data folder, and then closes. The combo texts Apply checks must match the
' strings Load adds exactly, or the matching setting is left as it was.
Imports ardLibraries

''' <summary>
''' Dialog that loads the current BELVETECVisPointCloud import settings into its controls. On Apply
''' it stores them back and saves them to PointCloud.xml.
''' </summary>
Public Class AJEBfrmPointCloudSettings
    ''' <summary>
    ''' Copies every control value into BELVETECVisPointCloud, then saves the values to XML and
    ''' closes.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' Each test compares the text with one of the strings added in Load. If none matches, for
        ' example when the text is empty, groundFilterType keeps its previous value. The display
        ' tests below work the same way.
        If cboFilterType.Text = "Mountain area" Then BELVETECVisPointCloud.groundFilterType = BELVETECEnums.pointCloudFilterType.mountainArea
        If cboFilterType.Text = "Complex area" Then BELVETECVisPointCloud.groundFilterType = BELVETECEnums.pointCloudFilterType.complexArea
        If cboFilterType.Text = "Buildings area" Then BELVETECVisPointCloud.groundFilterType = BELVETECEnums.pointCloudFilterType.highRiseBuildings

        BELVETECVisPointCloud.extractGroundData = chkExtractGroundPoints.Checked

        If cboDisplay.Text = "Colour" Then BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.colour
        If cboDisplay.Text = "Plain" Then BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.plain
        If cboDisplay.Text = "Classification" Then BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.classfication
        If cboDisplay.Text = "Intensity" Then BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.intensity
        ' A raster is requested straight away only when no drape image path is set yet. Otherwise
        ' the user is asked whether to replace it, and answering No keeps the current image.
        If cboDisplay.Text = "Image from drawing" Then
            BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.image
            If BELVETECVisPointCloud.drapeImage.Path = "" Then
                BELVETECVisualisation.GetRasterImageProperties(BELVETECVisPointCloud.drapeImage)
            Else
                Dim r As Integer = MessageBox.Show("Would you like to select another image to drape on to the point cloud?", "Image Drape", MessageBoxButtons.YesNo)
                ' MessageBox.Show returns a DialogResult whose Yes value equals vbYes (6), so
                ' comparing it as an Integer works.
                If r = vbYes Then
                    BELVETECVisualisation.GetRasterImageProperties(BELVETECVisPointCloud.drapeImage)
                End If
            End If

        End If

        BELVETECVisPointCloud.simplify = chkSimplify.Checked
        ' CDbl throws when the text is not numeric, for example an empty box. The fields assigned
        ' above stay changed, nothing is written to XML and the dialog stays open.
        BELVETECVisPointCloud.simplifyRate = CDbl(txtVoxelSize.Text)


        BELVETECVisPointCloud.createGroundSurface = chkCreateGroundSurface.Checked
        BELVETECVisPointCloud.groundSurfaceName = txtGroundSurfaceName.Text


        BELVETECVisPointCloud.xShift = CDbl(txtXShift.Text)
        BELVETECVisPointCloud.yShift = CDbl(txtYShift.Text)
        BELVETECVisPointCloud.zShift = CDbl(txtZShift.Text)

        BELVETECVisPointCloud.surfaceFilter = chkSurfaceFilter.Checked
        BELVETECVisPointCloud.surfaceFilterName = cboSurfaceFilter.Text

        BELVETECVisPointCloud.iterations = CDbl(txtIterations.Text)
        BELVETECVisPointCloud.clothResolution = CDbl(txtResolution.Text)

        'write the settings to xml
        Dim xmlPath As String
        ' The file name is appended directly to datafolder, so that path must already end with a
        ' separator.
        xmlPath = zdat.filePaths.datafolder & "PointCloud.xml"
        ' CStr on an enum gives its numeric value, not its name, so whatever reads this file must
        ' convert the number back. Booleans are written as "True"/"False" and doubles in the
        ' current culture's number format.
        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "colourPointCloud", CStr(BELVETECVisPointCloud.display))
        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "simplify", CStr(BELVETECVisPointCloud.simplify))
        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "simplifyRate", CStr(BELVETECVisPointCloud.simplifyRate))

        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "groundSurfaceName", BELVETECVisPointCloud.groundSurfaceName)

        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "xShift", CStr(BELVETECVisPointCloud.xShift))
        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "yShift", CStr(BELVETECVisPointCloud.yShift))
        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "zShift", CStr(BELVETECVisPointCloud.zShift))

        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "surfaceFilter", CStr(BELVETECVisPointCloud.surfaceFilter))
        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "surfaceFilterName", BELVETECVisPointCloud.surfaceFilterName)

        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "ClothResolution", CStr(BELVETECVisPointCloud.clothResolution))
        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "ClothIterations", CStr(BELVETECVisPointCloud.iterations))

        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "FilterType", CStr(BELVETECVisPointCloud.groundFilterType))
        XMLHelper.Write_XML_Value(xmlPath, "/Settings", "ApplyFilter", CStr(BELVETECVisPointCloud.extractGroundData))

        Me.Close()
    End Sub

    Private Sub AJEBfrmPointCloudSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboSurfaceFilter, True)

        cboDisplay.Items.Add("Colour")
        cboDisplay.Items.Add("Image from drawing")
        cboDisplay.Items.Add("Plain")
        cboDisplay.Items.Add("Classification")
        cboDisplay.Items.Add("Intensity")

        cboFilterType.Items.Add("Mountain area")
        cboFilterType.Items.Add("Complex area")
        cboFilterType.Items.Add("Buildings area")

        'loop through surface list and remove surface from list
        Dim count As Integer
        Dim i As Integer
        ' The items are copied with ToList so that removing entries from cboSurfaceFilter.Items
        ' inside the loop does not break the enumeration. Each entry is compared by name with
        ' zdat.mysurface entries 1 to count and removed when the matching surface has iscivil3d
        ' set.
        For Each itm In cboSurfaceFilter.Items.Cast(Of Object)().ToList()
            count = zdat.mysurface.count
            For i = 1 To count
                If itm = zdat.mysurface.name(i) Then
                    'look for civil 3d surface
                    If zdat.mysurface.iscivil3d(i) Then
                        cboSurfaceFilter.Items.Remove(itm)
                    End If

                End If
            Next
        Next

        ' Setting Checked raises chkExtractGroundPoints_CheckedChanged whenever the value differs
        ' from the designer value, so grpGroundFilter's enabled state follows the loaded setting.
        chkExtractGroundPoints.Checked = BELVETECVisPointCloud.extractGroundData
        ' This reverses the mapping in Apply. If groundFilterType matches none of these values,
        ' the combo keeps whatever text it already has.
        If BELVETECVisPointCloud.groundFilterType = BELVETECEnums.pointCloudFilterType.highRiseBuildings Then cboFilterType.Text = "Buildings area"
        If BELVETECVisPointCloud.groundFilterType = BELVETECEnums.pointCloudFilterType.complexArea Then cboFilterType.Text = "Complex area"
        If BELVETECVisPointCloud.groundFilterType = BELVETECEnums.pointCloudFilterType.mountainArea Then cboFilterType.Text = "Mountain area"

        If BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.colour Then cboDisplay.Text = "Colour"
        If BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.plain Then cboDisplay.Text = "Plain"
        If BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.classfication Then cboDisplay.Text = "Classification"
        If BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.intensity Then cboDisplay.Text = "Intensity"
        If BELVETECVisPointCloud.display = BELVETECEnums.pointCloudDisplay.image Then cboDisplay.Text = "Image from drawing"

        chkSimplify.Checked = BELVETECVisPointCloud.simplify
        ' Numeric fields go into Text through implicit conversion to string in the current
        ' culture. Apply parses them back with CDbl in the same culture.
        txtVoxelSize.Text = BELVETECVisPointCloud.simplifyRate


        chkCreateGroundSurface.Checked = BELVETECVisPointCloud.createGroundSurface
        txtGroundSurfaceName.Text = BELVETECVisPointCloud.groundSurfaceName


        txtXShift.Text = BELVETECVisPointCloud.xShift
        txtYShift.Text = BELVETECVisPointCloud.yShift
        txtZShift.Text = BELVETECVisPointCloud.zShift

        txtResolution.Text = BELVETECVisPointCloud.clothResolution
        txtIterations.Text = BELVETECVisPointCloud.iterations

        chkSurfaceFilter.Checked = BELVETECVisPointCloud.surfaceFilter
        cboSurfaceFilter.Text = BELVETECVisPointCloud.surfaceFilterName

        ' A stored zero is shown as 1 for resolution and 100 for iterations. This changes only the
        ' boxes: for example, clothResolution 0 shows as 1, and only Apply stores the 1.
        If CDbl(txtResolution.Text) = 0 Then txtResolution.Text = 1
        If CDbl(txtIterations.Text) = 0 Then txtIterations.Text = 100

        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' Each GroupBox hover handler puts help text for its group into lblInfo. The text stays until
    ''' another group is hovered.
    ''' </summary>
    Private Sub GroupBox2_MouseHover(sender As Object, e As EventArgs) Handles GroupBox2.MouseHover
        lblInfo.Text = "Specify whether point cloud is displayed in colour or black and white."
    End Sub

    Private Sub GroupBox3_MouseHover(sender As Object, e As EventArgs) Handles GroupBox3.MouseHover
        lblInfo.Text = "Simplify the point cloud using a 'voxel' size. The larger the voxel, the more points will be filtered."
    End Sub

    Private Sub GroupBox4_MouseHover(sender As Object, e As EventArgs) Handles GroupBox4.MouseHover
        lblInfo.Text = "Build a LANTERIX surface using ground data. Ground data is calculated using cloth simulation."
    End Sub

    Private Sub GroupBox6_MouseHover(sender As Object, e As EventArgs) Handles GroupBox6.MouseHover
        lblInfo.Text = "Filter points that are contained within the specified surface."
    End Sub

    Private Sub GroupBox5_MouseHover(sender As Object, e As EventArgs) Handles GroupBox5.MouseHover
        lblInfo.Text = "Specify shift values to perform a transformation of the point cloud."
    End Sub

    Private Sub txtGroundSurfaceName_TextChanged(sender As Object, e As EventArgs) Handles txtGroundSurfaceName.TextChanged

    End Sub

    ''' <summary>
    ''' The ground filter group can be edited only while ground-point extraction is ticked. Apply
    ''' still reads cboFilterType either way, so a disabled combo's text is saved too.
    ''' </summary>
    Private Sub chkExtractGroundPoints_CheckedChanged(sender As Object, e As EventArgs) Handles chkExtractGroundPoints.CheckedChanged
        If chkExtractGroundPoints.Checked = True Then
            grpGroundFilter.Enabled = True
        Else
            grpGroundFilter.Enabled = False
        End If
    End Sub
End Class
