<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmSectionalVolumesGridSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        okButton = New Button()
        CancelButton = New Button()
        txtGridRows = New TextBox()
        txtGridColumns = New TextBox()
        txtVerticalExaggeration = New TextBox()
        txtXSpacing = New TextBox()
        txtYSpacing = New TextBox()
        txtPaddingDistance = New TextBox()
        txtChainageTextSize = New TextBox()
        txtChainagePadding = New TextBox()
        txtMaterialsTableTextSize = New TextBox()
        txtCutFillTableTextSize = New TextBox()
        txtMaterialsTableXOffset = New TextBox()
        txtMaterialsTableYOffset = New TextBox()
        txtCutFillTableXOffset = New TextBox()
        txtCutFillTableYOffset = New TextBox()
        chkShowPolygons = New CheckBox()
        chkShowSubgradeLine = New CheckBox()
        chkShowDesignLine = New CheckBox()
        chkShowDesignCodes = New CheckBox()
        chkShowMaterialsTable = New CheckBox()
        chkShowCutFillTable = New CheckBox()
        designLineColorButton = New Button()
        subgradeLineColorButton = New Button()
        polygonCutColorButton = New Button()
        polygonFillColorButton = New Button()
        chainageTextColorButton = New Button()
        lblGridRows = New Label()
        lblGridColumns = New Label()
        lblVerticalExaggeration = New Label()
        lblXSpacing = New Label()
        lblYSpacing = New Label()
        lblPaddingDistance = New Label()
        lblChainageTextSize = New Label()
        lblChainagePadding = New Label()
        lblMaterialsTableTextSize = New Label()
        lblCutFillTableTextSize = New Label()
        lblMaterialsTableXOffset = New Label()
        lblMaterialsTableYOffset = New Label()
        lblCutFillTableXOffset = New Label()
        lblCutFillTableYOffset = New Label()
        lblDesignLineColor = New Label()
        lblSubgradeLineColor = New Label()
        lblPolygonCutColor = New Label()
        lblPolygonFillColor = New Label()
        lblChainageTextColor = New Label()
        colorDialog = New ColorDialog()
        GroupBox1 = New GroupBox()
        Label1 = New Label()
        GroupBox2 = New GroupBox()
        fileMenu = New ToolStripMenuItem()
        importStylesMenu = New ToolStripMenuItem()
        exportStylesMenu = New ToolStripMenuItem()
        menuStrip = New MenuStrip()
        GroupBox3 = New GroupBox()
        strippingColorButton = New Button()
        Label5 = New Label()
        tablesColorButton = New Button()
        Label4 = New Label()
        GroupBox4 = New GroupBox()
        GroupBox5 = New GroupBox()
        Label3 = New Label()
        txtChainageSuffix = New TextBox()
        Label2 = New Label()
        txtChainagePrefix = New TextBox()
        chkShowMaterials = New CheckBox()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        menuStrip.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox4.SuspendLayout()
        GroupBox5.SuspendLayout()
        SuspendLayout()
        ' 
        ' okButton
        ' 
        okButton.Font = New Font("Segoe UI Semibold", 9F)
        okButton.Location = New Point(443, 460)
        okButton.Name = "okButton"
        okButton.Size = New Size(80, 30)
        okButton.TabIndex = 1
        okButton.Text = "OK"
        okButton.UseVisualStyleBackColor = True
        ' 
        ' CancelButton
        ' 
        CancelButton.Location = New Point(529, 460)
        CancelButton.Name = "CancelButton"
        CancelButton.Size = New Size(80, 30)
        CancelButton.TabIndex = 2
        CancelButton.Text = "Cancel"
        CancelButton.UseVisualStyleBackColor = True
        ' 
        ' txtGridRows
        ' 
        txtGridRows.Location = New Point(167, 28)
        txtGridRows.Name = "txtGridRows"
        txtGridRows.Size = New Size(100, 23)
        txtGridRows.TabIndex = 4
        ' 
        ' txtGridColumns
        ' 
        txtGridColumns.Location = New Point(167, 57)
        txtGridColumns.Name = "txtGridColumns"
        txtGridColumns.Size = New Size(100, 23)
        txtGridColumns.TabIndex = 6
        ' 
        ' txtVerticalExaggeration
        ' 
        txtVerticalExaggeration.Location = New Point(167, 173)
        txtVerticalExaggeration.Name = "txtVerticalExaggeration"
        txtVerticalExaggeration.Size = New Size(100, 23)
        txtVerticalExaggeration.TabIndex = 0
        ' 
        ' txtXSpacing
        ' 
        txtXSpacing.Location = New Point(167, 86)
        txtXSpacing.Name = "txtXSpacing"
        txtXSpacing.Size = New Size(100, 23)
        txtXSpacing.TabIndex = 8
        ' 
        ' txtYSpacing
        ' 
        txtYSpacing.Location = New Point(167, 115)
        txtYSpacing.Name = "txtYSpacing"
        txtYSpacing.Size = New Size(100, 23)
        txtYSpacing.TabIndex = 10
        ' 
        ' txtPaddingDistance
        ' 
        txtPaddingDistance.Location = New Point(167, 144)
        txtPaddingDistance.Name = "txtPaddingDistance"
        txtPaddingDistance.Size = New Size(100, 23)
        txtPaddingDistance.TabIndex = 12
        ' 
        ' txtChainageTextSize
        ' 
        txtChainageTextSize.Location = New Point(167, 30)
        txtChainageTextSize.Name = "txtChainageTextSize"
        txtChainageTextSize.Size = New Size(100, 23)
        txtChainageTextSize.TabIndex = 14
        ' 
        ' txtChainagePadding
        ' 
        txtChainagePadding.Location = New Point(167, 59)
        txtChainagePadding.Name = "txtChainagePadding"
        txtChainagePadding.Size = New Size(100, 23)
        txtChainagePadding.TabIndex = 16
        ' 
        ' txtMaterialsTableTextSize
        ' 
        txtMaterialsTableTextSize.Location = New Point(167, 24)
        txtMaterialsTableTextSize.Name = "txtMaterialsTableTextSize"
        txtMaterialsTableTextSize.Size = New Size(100, 23)
        txtMaterialsTableTextSize.TabIndex = 18
        ' 
        ' txtCutFillTableTextSize
        ' 
        txtCutFillTableTextSize.Location = New Point(167, 53)
        txtCutFillTableTextSize.Name = "txtCutFillTableTextSize"
        txtCutFillTableTextSize.Size = New Size(100, 23)
        txtCutFillTableTextSize.TabIndex = 20
        ' 
        ' txtMaterialsTableXOffset
        ' 
        txtMaterialsTableXOffset.Location = New Point(167, 82)
        txtMaterialsTableXOffset.Name = "txtMaterialsTableXOffset"
        txtMaterialsTableXOffset.Size = New Size(100, 23)
        txtMaterialsTableXOffset.TabIndex = 22
        ' 
        ' txtMaterialsTableYOffset
        ' 
        txtMaterialsTableYOffset.Location = New Point(167, 112)
        txtMaterialsTableYOffset.Name = "txtMaterialsTableYOffset"
        txtMaterialsTableYOffset.Size = New Size(100, 23)
        txtMaterialsTableYOffset.TabIndex = 24
        ' 
        ' txtCutFillTableXOffset
        ' 
        txtCutFillTableXOffset.Location = New Point(167, 142)
        txtCutFillTableXOffset.Name = "txtCutFillTableXOffset"
        txtCutFillTableXOffset.Size = New Size(100, 23)
        txtCutFillTableXOffset.TabIndex = 26
        ' 
        ' txtCutFillTableYOffset
        ' 
        txtCutFillTableYOffset.Location = New Point(167, 172)
        txtCutFillTableYOffset.Name = "txtCutFillTableYOffset"
        txtCutFillTableYOffset.Size = New Size(100, 23)
        txtCutFillTableYOffset.TabIndex = 28
        ' 
        ' chkShowPolygons
        ' 
        chkShowPolygons.AutoSize = True
        chkShowPolygons.Checked = True
        chkShowPolygons.CheckState = CheckState.Checked
        chkShowPolygons.Location = New Point(13, 28)
        chkShowPolygons.Name = "chkShowPolygons"
        chkShowPolygons.Size = New Size(107, 19)
        chkShowPolygons.TabIndex = 0
        chkShowPolygons.Text = "Show Polygons"
        ' 
        ' chkShowSubgradeLine
        ' 
        chkShowSubgradeLine.AutoSize = True
        chkShowSubgradeLine.Checked = True
        chkShowSubgradeLine.CheckState = CheckState.Checked
        chkShowSubgradeLine.Location = New Point(13, 53)
        chkShowSubgradeLine.Name = "chkShowSubgradeLine"
        chkShowSubgradeLine.Size = New Size(133, 19)
        chkShowSubgradeLine.TabIndex = 0
        chkShowSubgradeLine.Text = "Show Subgrade Line"
        ' 
        ' chkShowDesignLine
        ' 
        chkShowDesignLine.AutoSize = True
        chkShowDesignLine.Location = New Point(13, 103)
        chkShowDesignLine.Name = "chkShowDesignLine"
        chkShowDesignLine.Size = New Size(119, 19)
        chkShowDesignLine.TabIndex = 0
        chkShowDesignLine.Text = "Show Design Line"
        chkShowDesignLine.UseVisualStyleBackColor = True
        ' 
        ' chkShowDesignCodes
        ' 
        chkShowDesignCodes.AutoSize = True
        chkShowDesignCodes.Location = New Point(13, 128)
        chkShowDesignCodes.Name = "chkShowDesignCodes"
        chkShowDesignCodes.Size = New Size(130, 19)
        chkShowDesignCodes.TabIndex = 0
        chkShowDesignCodes.Text = "Show Design Codes"
        chkShowDesignCodes.UseVisualStyleBackColor = True
        ' 
        ' chkShowMaterialsTable
        ' 
        chkShowMaterialsTable.AutoSize = True
        chkShowMaterialsTable.Location = New Point(13, 153)
        chkShowMaterialsTable.Name = "chkShowMaterialsTable"
        chkShowMaterialsTable.Size = New Size(136, 19)
        chkShowMaterialsTable.TabIndex = 0
        chkShowMaterialsTable.Text = "Show Materials Table"
        chkShowMaterialsTable.UseVisualStyleBackColor = True
        ' 
        ' chkShowCutFillTable
        ' 
        chkShowCutFillTable.AutoSize = True
        chkShowCutFillTable.Location = New Point(13, 178)
        chkShowCutFillTable.Name = "chkShowCutFillTable"
        chkShowCutFillTable.Size = New Size(127, 19)
        chkShowCutFillTable.TabIndex = 0
        chkShowCutFillTable.Text = "Show Cut/Fill Table"
        chkShowCutFillTable.UseVisualStyleBackColor = True
        ' 
        ' designLineColorButton
        ' 
        designLineColorButton.Location = New Point(107, 21)
        designLineColorButton.Name = "designLineColorButton"
        designLineColorButton.Size = New Size(25, 25)
        designLineColorButton.TabIndex = 30
        designLineColorButton.UseVisualStyleBackColor = True
        ' 
        ' subgradeLineColorButton
        ' 
        subgradeLineColorButton.Location = New Point(107, 52)
        subgradeLineColorButton.Name = "subgradeLineColorButton"
        subgradeLineColorButton.Size = New Size(25, 25)
        subgradeLineColorButton.TabIndex = 32
        subgradeLineColorButton.UseVisualStyleBackColor = True
        ' 
        ' polygonCutColorButton
        ' 
        polygonCutColorButton.Location = New Point(107, 83)
        polygonCutColorButton.Name = "polygonCutColorButton"
        polygonCutColorButton.Size = New Size(25, 25)
        polygonCutColorButton.TabIndex = 34
        polygonCutColorButton.UseVisualStyleBackColor = True
        ' 
        ' polygonFillColorButton
        ' 
        polygonFillColorButton.Location = New Point(107, 114)
        polygonFillColorButton.Name = "polygonFillColorButton"
        polygonFillColorButton.Size = New Size(25, 25)
        polygonFillColorButton.TabIndex = 36
        polygonFillColorButton.UseVisualStyleBackColor = True
        ' 
        ' chainageTextColorButton
        ' 
        chainageTextColorButton.Location = New Point(107, 145)
        chainageTextColorButton.Name = "chainageTextColorButton"
        chainageTextColorButton.Size = New Size(25, 25)
        chainageTextColorButton.TabIndex = 38
        chainageTextColorButton.UseVisualStyleBackColor = True
        ' 
        ' lblGridRows
        ' 
        lblGridRows.AutoSize = True
        lblGridRows.Location = New Point(13, 31)
        lblGridRows.Name = "lblGridRows"
        lblGridRows.Size = New Size(63, 15)
        lblGridRows.TabIndex = 3
        lblGridRows.Text = "Grid Rows:"
        ' 
        ' lblGridColumns
        ' 
        lblGridColumns.AutoSize = True
        lblGridColumns.Location = New Point(14, 60)
        lblGridColumns.Name = "lblGridColumns"
        lblGridColumns.Size = New Size(83, 15)
        lblGridColumns.TabIndex = 5
        lblGridColumns.Text = "Grid Columns:"
        ' 
        ' lblVerticalExaggeration
        ' 
        lblVerticalExaggeration.Location = New Point(0, 0)
        lblVerticalExaggeration.Name = "lblVerticalExaggeration"
        lblVerticalExaggeration.Size = New Size(100, 23)
        lblVerticalExaggeration.TabIndex = 0
        ' 
        ' lblXSpacing
        ' 
        lblXSpacing.AutoSize = True
        lblXSpacing.Location = New Point(14, 89)
        lblXSpacing.Name = "lblXSpacing"
        lblXSpacing.Size = New Size(62, 15)
        lblXSpacing.TabIndex = 7
        lblXSpacing.Text = "X Spacing:"
        ' 
        ' lblYSpacing
        ' 
        lblYSpacing.AutoSize = True
        lblYSpacing.Location = New Point(14, 118)
        lblYSpacing.Name = "lblYSpacing"
        lblYSpacing.Size = New Size(62, 15)
        lblYSpacing.TabIndex = 9
        lblYSpacing.Text = "Y Spacing:"
        ' 
        ' lblPaddingDistance
        ' 
        lblPaddingDistance.AutoSize = True
        lblPaddingDistance.Location = New Point(13, 147)
        lblPaddingDistance.Name = "lblPaddingDistance"
        lblPaddingDistance.Size = New Size(102, 15)
        lblPaddingDistance.TabIndex = 11
        lblPaddingDistance.Text = "Padding Distance:"
        ' 
        ' lblChainageTextSize
        ' 
        lblChainageTextSize.AutoSize = True
        lblChainageTextSize.Location = New Point(14, 33)
        lblChainageTextSize.Name = "lblChainageTextSize"
        lblChainageTextSize.Size = New Size(54, 15)
        lblChainageTextSize.TabIndex = 13
        lblChainageTextSize.Text = "Text Size:"
        ' 
        ' lblChainagePadding
        ' 
        lblChainagePadding.AutoSize = True
        lblChainagePadding.Location = New Point(14, 62)
        lblChainagePadding.Name = "lblChainagePadding"
        lblChainagePadding.Size = New Size(54, 15)
        lblChainagePadding.TabIndex = 15
        lblChainagePadding.Text = "Padding:"
        ' 
        ' lblMaterialsTableTextSize
        ' 
        lblMaterialsTableTextSize.AutoSize = True
        lblMaterialsTableTextSize.Location = New Point(14, 29)
        lblMaterialsTableTextSize.Name = "lblMaterialsTableTextSize"
        lblMaterialsTableTextSize.Size = New Size(135, 15)
        lblMaterialsTableTextSize.TabIndex = 17
        lblMaterialsTableTextSize.Text = "Materials Table Text Size:"
        ' 
        ' lblCutFillTableTextSize
        ' 
        lblCutFillTableTextSize.AutoSize = True
        lblCutFillTableTextSize.Location = New Point(14, 58)
        lblCutFillTableTextSize.Name = "lblCutFillTableTextSize"
        lblCutFillTableTextSize.Size = New Size(126, 15)
        lblCutFillTableTextSize.TabIndex = 19
        lblCutFillTableTextSize.Text = "Cut/Fill Table Text Size:"
        ' 
        ' lblMaterialsTableXOffset
        ' 
        lblMaterialsTableXOffset.AutoSize = True
        lblMaterialsTableXOffset.Location = New Point(14, 87)
        lblMaterialsTableXOffset.Name = "lblMaterialsTableXOffset"
        lblMaterialsTableXOffset.Size = New Size(133, 15)
        lblMaterialsTableXOffset.TabIndex = 21
        lblMaterialsTableXOffset.Text = "Materials Table X Offset:"
        ' 
        ' lblMaterialsTableYOffset
        ' 
        lblMaterialsTableYOffset.AutoSize = True
        lblMaterialsTableYOffset.Location = New Point(14, 116)
        lblMaterialsTableYOffset.Name = "lblMaterialsTableYOffset"
        lblMaterialsTableYOffset.Size = New Size(133, 15)
        lblMaterialsTableYOffset.TabIndex = 23
        lblMaterialsTableYOffset.Text = "Materials Table Y Offset:"
        ' 
        ' lblCutFillTableXOffset
        ' 
        lblCutFillTableXOffset.AutoSize = True
        lblCutFillTableXOffset.Location = New Point(14, 145)
        lblCutFillTableXOffset.Name = "lblCutFillTableXOffset"
        lblCutFillTableXOffset.Size = New Size(124, 15)
        lblCutFillTableXOffset.TabIndex = 25
        lblCutFillTableXOffset.Text = "Cut/Fill Table X Offset:"
        ' 
        ' lblCutFillTableYOffset
        ' 
        lblCutFillTableYOffset.AutoSize = True
        lblCutFillTableYOffset.Location = New Point(14, 175)
        lblCutFillTableYOffset.Name = "lblCutFillTableYOffset"
        lblCutFillTableYOffset.Size = New Size(124, 15)
        lblCutFillTableYOffset.TabIndex = 27
        lblCutFillTableYOffset.Text = "Cut/Fill Table Y Offset:"
        ' 
        ' lblDesignLineColor
        ' 
        lblDesignLineColor.AutoSize = True
        lblDesignLineColor.Location = New Point(10, 26)
        lblDesignLineColor.Name = "lblDesignLineColor"
        lblDesignLineColor.Size = New Size(71, 15)
        lblDesignLineColor.TabIndex = 29
        lblDesignLineColor.Text = "Design Line:"
        ' 
        ' lblSubgradeLineColor
        ' 
        lblSubgradeLineColor.AutoSize = True
        lblSubgradeLineColor.Location = New Point(10, 57)
        lblSubgradeLineColor.Name = "lblSubgradeLineColor"
        lblSubgradeLineColor.Size = New Size(85, 15)
        lblSubgradeLineColor.TabIndex = 31
        lblSubgradeLineColor.Text = "Subgrade Line:"
        ' 
        ' lblPolygonCutColor
        ' 
        lblPolygonCutColor.AutoSize = True
        lblPolygonCutColor.Location = New Point(10, 88)
        lblPolygonCutColor.Name = "lblPolygonCutColor"
        lblPolygonCutColor.Size = New Size(76, 15)
        lblPolygonCutColor.TabIndex = 33
        lblPolygonCutColor.Text = "Polygon Cut:"
        ' 
        ' lblPolygonFillColor
        ' 
        lblPolygonFillColor.AutoSize = True
        lblPolygonFillColor.Location = New Point(10, 119)
        lblPolygonFillColor.Name = "lblPolygonFillColor"
        lblPolygonFillColor.Size = New Size(72, 15)
        lblPolygonFillColor.TabIndex = 35
        lblPolygonFillColor.Text = "Polygon Fill:"
        ' 
        ' lblChainageTextColor
        ' 
        lblChainageTextColor.AutoSize = True
        lblChainageTextColor.Location = New Point(10, 150)
        lblChainageTextColor.Name = "lblChainageTextColor"
        lblChainageTextColor.Size = New Size(84, 15)
        lblChainageTextColor.TabIndex = 37
        lblChainageTextColor.Text = "Chainage Text:"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(lblGridRows)
        GroupBox1.Controls.Add(txtPaddingDistance)
        GroupBox1.Controls.Add(lblPaddingDistance)
        GroupBox1.Controls.Add(txtYSpacing)
        GroupBox1.Controls.Add(lblYSpacing)
        GroupBox1.Controls.Add(txtXSpacing)
        GroupBox1.Controls.Add(lblXSpacing)
        GroupBox1.Controls.Add(txtGridColumns)
        GroupBox1.Controls.Add(lblGridColumns)
        GroupBox1.Controls.Add(txtGridRows)
        GroupBox1.Controls.Add(txtVerticalExaggeration)
        GroupBox1.Location = New Point(11, 29)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(284, 212)
        GroupBox1.TabIndex = 39
        GroupBox1.TabStop = False
        GroupBox1.Text = "Grid"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(13, 176)
        Label1.Name = "Label1"
        Label1.Size = New Size(79, 15)
        Label1.TabIndex = 13
        Label1.Text = "Exaggeration:"
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(txtMaterialsTableTextSize)
        GroupBox2.Controls.Add(lblCutFillTableTextSize)
        GroupBox2.Controls.Add(lblMaterialsTableTextSize)
        GroupBox2.Controls.Add(txtCutFillTableTextSize)
        GroupBox2.Controls.Add(txtMaterialsTableXOffset)
        GroupBox2.Controls.Add(txtCutFillTableYOffset)
        GroupBox2.Controls.Add(lblCutFillTableYOffset)
        GroupBox2.Controls.Add(txtCutFillTableXOffset)
        GroupBox2.Controls.Add(lblMaterialsTableXOffset)
        GroupBox2.Controls.Add(lblCutFillTableXOffset)
        GroupBox2.Controls.Add(txtMaterialsTableYOffset)
        GroupBox2.Controls.Add(lblMaterialsTableYOffset)
        GroupBox2.Location = New Point(11, 243)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(284, 211)
        GroupBox2.TabIndex = 40
        GroupBox2.TabStop = False
        GroupBox2.Text = "Tables"
        ' 
        ' fileMenu
        ' 
        fileMenu.DropDownItems.AddRange(New ToolStripItem() {importStylesMenu, exportStylesMenu})
        fileMenu.Name = "fileMenu"
        fileMenu.Size = New Size(37, 20)
        fileMenu.Text = "File"
        ' 
        ' importStylesMenu
        ' 
        importStylesMenu.Name = "importStylesMenu"
        importStylesMenu.Size = New Size(143, 22)
        importStylesMenu.Text = "Import Styles"
        ' 
        ' exportStylesMenu
        ' 
        exportStylesMenu.Name = "exportStylesMenu"
        exportStylesMenu.Size = New Size(143, 22)
        exportStylesMenu.Text = "Export Styles"
        ' 
        ' menuStrip
        ' 
        menuStrip.Items.AddRange(New ToolStripItem() {fileMenu})
        menuStrip.Location = New Point(0, 0)
        menuStrip.Name = "menuStrip"
        menuStrip.Size = New Size(617, 24)
        menuStrip.TabIndex = 0
        menuStrip.Text = "MenuStrip"
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(strippingColorButton)
        GroupBox3.Controls.Add(Label5)
        GroupBox3.Controls.Add(tablesColorButton)
        GroupBox3.Controls.Add(Label4)
        GroupBox3.Controls.Add(lblDesignLineColor)
        GroupBox3.Controls.Add(designLineColorButton)
        GroupBox3.Controls.Add(subgradeLineColorButton)
        GroupBox3.Controls.Add(lblSubgradeLineColor)
        GroupBox3.Controls.Add(polygonCutColorButton)
        GroupBox3.Controls.Add(lblPolygonCutColor)
        GroupBox3.Controls.Add(polygonFillColorButton)
        GroupBox3.Controls.Add(lblPolygonFillColor)
        GroupBox3.Controls.Add(chainageTextColorButton)
        GroupBox3.Controls.Add(lblChainageTextColor)
        GroupBox3.Location = New Point(468, 29)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(141, 266)
        GroupBox3.TabIndex = 41
        GroupBox3.TabStop = False
        GroupBox3.Text = "Colours"
        ' 
        ' strippingColorButton
        ' 
        strippingColorButton.Location = New Point(107, 207)
        strippingColorButton.Name = "strippingColorButton"
        strippingColorButton.Size = New Size(25, 25)
        strippingColorButton.TabIndex = 42
        strippingColorButton.UseVisualStyleBackColor = True
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(10, 212)
        Label5.Name = "Label5"
        Label5.Size = New Size(58, 15)
        Label5.TabIndex = 41
        Label5.Text = "Stripping:"
        ' 
        ' tablesColorButton
        ' 
        tablesColorButton.Location = New Point(107, 176)
        tablesColorButton.Name = "tablesColorButton"
        tablesColorButton.Size = New Size(25, 25)
        tablesColorButton.TabIndex = 40
        tablesColorButton.UseVisualStyleBackColor = True
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(10, 181)
        Label4.Name = "Label4"
        Label4.Size = New Size(42, 15)
        Label4.TabIndex = 39
        Label4.Text = "Tables:"
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(chkShowMaterials)
        GroupBox4.Controls.Add(chkShowPolygons)
        GroupBox4.Controls.Add(chkShowSubgradeLine)
        GroupBox4.Controls.Add(chkShowDesignLine)
        GroupBox4.Controls.Add(chkShowDesignCodes)
        GroupBox4.Controls.Add(chkShowMaterialsTable)
        GroupBox4.Controls.Add(chkShowCutFillTable)
        GroupBox4.Location = New Point(301, 29)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New Size(160, 266)
        GroupBox4.TabIndex = 42
        GroupBox4.TabStop = False
        GroupBox4.Text = "Display"
        ' 
        ' GroupBox5
        ' 
        GroupBox5.Controls.Add(Label3)
        GroupBox5.Controls.Add(txtChainageSuffix)
        GroupBox5.Controls.Add(Label2)
        GroupBox5.Controls.Add(txtChainagePrefix)
        GroupBox5.Controls.Add(txtChainageTextSize)
        GroupBox5.Controls.Add(lblChainageTextSize)
        GroupBox5.Controls.Add(lblChainagePadding)
        GroupBox5.Controls.Add(txtChainagePadding)
        GroupBox5.Location = New Point(301, 301)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Size = New Size(308, 153)
        GroupBox5.TabIndex = 43
        GroupBox5.TabStop = False
        GroupBox5.Text = "Chainage Text"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(14, 120)
        Label3.Name = "Label3"
        Label3.Size = New Size(40, 15)
        Label3.TabIndex = 19
        Label3.Text = "Suffix:"
        ' 
        ' txtChainageSuffix
        ' 
        txtChainageSuffix.Location = New Point(167, 117)
        txtChainageSuffix.Name = "txtChainageSuffix"
        txtChainageSuffix.Size = New Size(100, 23)
        txtChainageSuffix.TabIndex = 20
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(14, 91)
        Label2.Name = "Label2"
        Label2.Size = New Size(40, 15)
        Label2.TabIndex = 17
        Label2.Text = "Prefix:"
        ' 
        ' txtChainagePrefix
        ' 
        txtChainagePrefix.Location = New Point(167, 88)
        txtChainagePrefix.Name = "txtChainagePrefix"
        txtChainagePrefix.Size = New Size(100, 23)
        txtChainagePrefix.TabIndex = 18
        ' 
        ' chkShowMaterials
        ' 
        chkShowMaterials.AutoSize = True
        chkShowMaterials.Checked = True
        chkShowMaterials.CheckState = CheckState.Checked
        chkShowMaterials.Location = New Point(13, 78)
        chkShowMaterials.Name = "chkShowMaterials"
        chkShowMaterials.Size = New Size(106, 19)
        chkShowMaterials.TabIndex = 1
        chkShowMaterials.Text = "Show Materials"
        ' 
        ' AJEBfrmSectionalVolumesGridSettings
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(617, 495)
        Controls.Add(GroupBox5)
        Controls.Add(GroupBox4)
        Controls.Add(GroupBox3)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Controls.Add(okButton)
        Controls.Add(CancelButton)
        Controls.Add(menuStrip)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmSectionalVolumesGridSettings"
        Text = "Sectional Volumes Grid Settings"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        menuStrip.ResumeLayout(False)
        menuStrip.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Private WithEvents okButton As Button
    Private WithEvents CancelButton As Button
    Private WithEvents designLineColorButton As Button
    Private WithEvents subgradeLineColorButton As Button
    Private WithEvents polygonCutColorButton As Button
    Private WithEvents polygonFillColorButton As Button
    Private WithEvents chainageTextColorButton As Button
    Private txtGridRows As TextBox
    Private txtGridColumns As TextBox
    Private txtVerticalExaggeration As TextBox
    Private txtXSpacing As TextBox
    Private txtYSpacing As TextBox
    Private txtPaddingDistance As TextBox
    Private txtChainageTextSize As TextBox
    Private txtChainagePadding As TextBox
    Private txtMaterialsTableTextSize As TextBox
    Private txtCutFillTableTextSize As TextBox
    Private txtMaterialsTableXOffset As TextBox
    Private txtMaterialsTableYOffset As TextBox
    Private txtCutFillTableXOffset As TextBox
    Private txtCutFillTableYOffset As TextBox
    Private chkShowPolygons As CheckBox
    Private chkShowSubgradeLine As CheckBox
    Private chkShowDesignLine As CheckBox
    Private chkShowDesignCodes As CheckBox
    Private chkShowMaterialsTable As CheckBox
    Private chkShowCutFillTable As CheckBox
    Private lblGridRows As Label
    Private lblGridColumns As Label
    Private lblVerticalExaggeration As Label
    Private lblXSpacing As Label
    Private lblYSpacing As Label
    Private lblPaddingDistance As Label
    Private lblChainageTextSize As Label
    Private lblChainagePadding As Label
    Private lblMaterialsTableTextSize As Label
    Private lblCutFillTableTextSize As Label
    Private lblMaterialsTableXOffset As Label
    Private lblMaterialsTableYOffset As Label
    Private lblCutFillTableXOffset As Label
    Private lblCutFillTableYOffset As Label
    Private lblDesignLineColor As Label
    Private lblSubgradeLineColor As Label
    Private lblPolygonCutColor As Label
    Private lblPolygonFillColor As Label
    Private lblChainageTextColor As Label
    Private colorDialog As ColorDialog
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Private WithEvents fileMenu As ToolStripMenuItem
    Private WithEvents importStylesMenu As ToolStripMenuItem
    Private WithEvents exportStylesMenu As ToolStripMenuItem
    Private WithEvents menuStrip As MenuStrip
    Private WithEvents Label1 As Label
    Friend WithEvents GroupBox5 As GroupBox
    Private WithEvents Label3 As Label
    Private WithEvents txtChainageSuffix As TextBox
    Private WithEvents Label2 As Label
    Private WithEvents txtChainagePrefix As TextBox
    Private WithEvents tablesColorButton As Button
    Private WithEvents Label4 As Label
    Private WithEvents strippingColorButton As Button
    Private WithEvents Label5 As Label
    Private WithEvents chkShowMaterials As CheckBox
End Class
