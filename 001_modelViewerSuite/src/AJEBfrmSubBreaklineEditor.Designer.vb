<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSubBreaklineEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        GroupBox1 = New GroupBox()
        btnViewGrid = New Button()
        btnResetBottomDatum = New Button()
        cboOverride = New ComboBox()
        btnApply = New Button()
        cboOverrideType = New ComboBox()
        Label3 = New Label()
        btnToggleSurfaceResolve = New Button()
        btnToggleOmit = New Button()
        cboFilter = New ComboBox()
        chkShowIncluded = New CheckBox()
        chkShowOmitted = New CheckBox()
        cboFilterType = New ComboBox()
        Label2 = New Label()
        dgvSubBreaklines = New DataGridView()
        Column1 = New DataGridViewTextBoxColumn()
        Column2 = New DataGridViewTextBoxColumn()
        Column3 = New DataGridViewTextBoxColumn()
        Column4 = New DataGridViewTextBoxColumn()
        Column5 = New DataGridViewTextBoxColumn()
        Column6 = New DataGridViewTextBoxColumn()
        Column7 = New DataGridViewTextBoxColumn()
        Column8 = New DataGridViewTextBoxColumn()
        Column9 = New DataGridViewTextBoxColumn()
        Column10 = New DataGridViewTextBoxColumn()
        GUID = New DataGridViewTextBoxColumn()
        cboStrings = New ComboBox()
        Label1 = New Label()
        btnClose = New Button()
        GroupBox1.SuspendLayout()
        CType(dgvSubBreaklines, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        GroupBox1.Controls.Add(btnViewGrid)
        GroupBox1.Controls.Add(btnResetBottomDatum)
        GroupBox1.Controls.Add(cboOverride)
        GroupBox1.Controls.Add(btnApply)
        GroupBox1.Controls.Add(cboOverrideType)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(btnToggleSurfaceResolve)
        GroupBox1.Controls.Add(btnToggleOmit)
        GroupBox1.Controls.Add(cboFilter)
        GroupBox1.Controls.Add(chkShowIncluded)
        GroupBox1.Controls.Add(chkShowOmitted)
        GroupBox1.Controls.Add(cboFilterType)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(dgvSubBreaklines)
        GroupBox1.Controls.Add(cboStrings)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Location = New Point(12, 6)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(980, 497)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' btnViewGrid
        ' 
        btnViewGrid.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnViewGrid.Image = My.Resources.Resources.VGETableView_16
        btnViewGrid.Location = New Point(940, 48)
        btnViewGrid.Name = "btnViewGrid"
        btnViewGrid.Size = New Size(31, 31)
        btnViewGrid.TabIndex = 29
        btnViewGrid.UseVisualStyleBackColor = True
        ' 
        ' btnResetBottomDatum
        ' 
        btnResetBottomDatum.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnResetBottomDatum.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnResetBottomDatum.Location = New Point(822, 446)
        btnResetBottomDatum.Name = "btnResetBottomDatum"
        btnResetBottomDatum.Size = New Size(149, 34)
        btnResetBottomDatum.TabIndex = 16
        btnResetBottomDatum.Text = "Reset To Bottom Datum"
        btnResetBottomDatum.UseVisualStyleBackColor = True
        ' 
        ' cboOverride
        ' 
        cboOverride.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        cboOverride.FormattingEnabled = True
        cboOverride.Items.AddRange(New Object() {"True", "False"})
        cboOverride.Location = New Point(76, 420)
        cboOverride.Name = "cboOverride"
        cboOverride.Size = New Size(146, 23)
        cboOverride.TabIndex = 15
        ' 
        ' btnApply
        ' 
        btnApply.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnApply.ImageAlign = ContentAlignment.MiddleLeft
        btnApply.Location = New Point(372, 415)
        btnApply.Name = "btnApply"
        btnApply.Size = New Size(149, 30)
        btnApply.TabIndex = 14
        btnApply.Text = "Apply"
        btnApply.UseVisualStyleBackColor = True
        ' 
        ' cboOverrideType
        ' 
        cboOverrideType.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        cboOverrideType.FormattingEnabled = True
        cboOverrideType.Items.AddRange(New Object() {"Omitted?", "Resolves to Surface?", "Surface (Cut)", "Grade (%) (Cut)", "Depth Offset (Cut)", "Surface (Fill)", "Grade (%) (Fill)", "Depth Offset (Fill)"})
        cboOverrideType.Location = New Point(228, 420)
        cboOverrideType.Name = "cboOverrideType"
        cboOverrideType.Size = New Size(138, 23)
        cboOverrideType.TabIndex = 13
        cboOverrideType.Text = "Omitted?"
        ' 
        ' Label3
        ' 
        Label3.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Label3.AutoSize = True
        Label3.Location = New Point(15, 423)
        Label3.Name = "Label3"
        Label3.Size = New Size(55, 15)
        Label3.TabIndex = 12
        Label3.Text = "Override:"
        ' 
        ' btnToggleSurfaceResolve
        ' 
        btnToggleSurfaceResolve.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnToggleSurfaceResolve.Location = New Point(173, 455)
        btnToggleSurfaceResolve.Name = "btnToggleSurfaceResolve"
        btnToggleSurfaceResolve.Size = New Size(149, 34)
        btnToggleSurfaceResolve.TabIndex = 10
        btnToggleSurfaceResolve.Text = "Surface Resolve On/Off"
        btnToggleSurfaceResolve.UseVisualStyleBackColor = True
        ' 
        ' btnToggleOmit
        ' 
        btnToggleOmit.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnToggleOmit.Location = New Point(18, 455)
        btnToggleOmit.Name = "btnToggleOmit"
        btnToggleOmit.Size = New Size(149, 34)
        btnToggleOmit.TabIndex = 9
        btnToggleOmit.Text = "Omitted On/Off"
        btnToggleOmit.UseVisualStyleBackColor = True
        ' 
        ' cboFilter
        ' 
        cboFilter.FormattingEnabled = True
        cboFilter.Items.AddRange(New Object() {"True", "False"})
        cboFilter.Location = New Point(113, 49)
        cboFilter.Name = "cboFilter"
        cboFilter.Size = New Size(190, 23)
        cboFilter.TabIndex = 8
        ' 
        ' chkShowIncluded
        ' 
        chkShowIncluded.AutoSize = True
        chkShowIncluded.Checked = True
        chkShowIncluded.CheckState = CheckState.Checked
        chkShowIncluded.Location = New Point(570, 53)
        chkShowIncluded.Name = "chkShowIncluded"
        chkShowIncluded.Size = New Size(104, 19)
        chkShowIncluded.TabIndex = 7
        chkShowIncluded.Text = "Show Included"
        chkShowIncluded.UseVisualStyleBackColor = True
        ' 
        ' chkShowOmitted
        ' 
        chkShowOmitted.AutoSize = True
        chkShowOmitted.Checked = True
        chkShowOmitted.CheckState = CheckState.Checked
        chkShowOmitted.Location = New Point(462, 53)
        chkShowOmitted.Name = "chkShowOmitted"
        chkShowOmitted.Size = New Size(102, 19)
        chkShowOmitted.TabIndex = 6
        chkShowOmitted.Text = "Show Omitted"
        chkShowOmitted.UseVisualStyleBackColor = True
        ' 
        ' cboFilterType
        ' 
        cboFilterType.FormattingEnabled = True
        cboFilterType.Items.AddRange(New Object() {"None", "Code", "Is Bottom?", "Omitted?", "Resolves to Surface?", "Surface (Cut)", "Grade (%) (Cut)", "Depth Offset (Cut)", "Surface (Fill)", "Grade (%) (Fill)", "Depth Offset (Fill)"})
        cboFilterType.Location = New Point(309, 49)
        cboFilterType.Name = "cboFilterType"
        cboFilterType.Size = New Size(138, 23)
        cboFilterType.TabIndex = 4
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(15, 52)
        Label2.Name = "Label2"
        Label2.Size = New Size(36, 15)
        Label2.TabIndex = 3
        Label2.Text = "Filter:"
        ' 
        ' dgvSubBreaklines
        ' 
        dgvSubBreaklines.AllowUserToAddRows = False
        dgvSubBreaklines.AllowUserToDeleteRows = False
        dgvSubBreaklines.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvSubBreaklines.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvSubBreaklines.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        dgvSubBreaklines.ColumnHeadersHeight = 75
        dgvSubBreaklines.Columns.AddRange(New DataGridViewColumn() {Column1, Column2, Column3, Column4, Column5, Column6, Column7, Column8, Column9, Column10, GUID})
        dgvSubBreaklines.Location = New Point(18, 85)
        dgvSubBreaklines.Name = "dgvSubBreaklines"
        dgvSubBreaklines.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvSubBreaklines.Size = New Size(953, 322)
        dgvSubBreaklines.TabIndex = 2
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "Code"
        Column1.Name = "Column1"
        Column1.ReadOnly = True
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Is Bottom?"
        Column2.Name = "Column2"
        Column2.ReadOnly = True
        ' 
        ' Column3
        ' 
        Column3.HeaderText = "Omitted?"
        Column3.Name = "Column3"
        ' 
        ' Column4
        ' 
        Column4.HeaderText = "Resolves To Surface?"
        Column4.Name = "Column4"
        ' 
        ' Column5
        ' 
        Column5.HeaderText = "Surface (Cut)"
        Column5.Name = "Column5"
        ' 
        ' Column6
        ' 
        Column6.HeaderText = "Grade (%) (Cut)"
        Column6.Name = "Column6"
        ' 
        ' Column7
        ' 
        Column7.HeaderText = "Depth Offset (Cut)"
        Column7.Name = "Column7"
        ' 
        ' Column8
        ' 
        Column8.HeaderText = "Surface (Fill)"
        Column8.Name = "Column8"
        ' 
        ' Column9
        ' 
        Column9.HeaderText = "Grade (%) (Fill)"
        Column9.Name = "Column9"
        ' 
        ' Column10
        ' 
        Column10.HeaderText = "Depth Offset (Fill)"
        Column10.Name = "Column10"
        ' 
        ' GUID
        ' 
        GUID.HeaderText = "GUID"
        GUID.Name = "GUID"
        GUID.Visible = False
        ' 
        ' cboStrings
        ' 
        cboStrings.FormattingEnabled = True
        cboStrings.Location = New Point(113, 20)
        cboStrings.Name = "cboStrings"
        cboStrings.Size = New Size(334, 23)
        cboStrings.TabIndex = 1
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Segoe UI Semibold", 9F)
        Label1.Location = New Point(15, 23)
        Label1.Name = "Label1"
        Label1.Size = New Size(77, 15)
        Label1.TabIndex = 0
        Label1.Text = "String Name:"
        ' 
        ' btnClose
        ' 
        btnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnClose.Location = New Point(833, 509)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(159, 34)
        btnClose.TabIndex = 10
        btnClose.Text = "Close"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmSubBreaklineEditor
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(1000, 548)
        Controls.Add(btnClose)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmSubBreaklineEditor"
        Text = "Linear Breakline Editor"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(dgvSubBreaklines, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgvSubBreaklines As DataGridView
    Friend WithEvents cboStrings As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cboFilterType As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboFilter As ComboBox
    Friend WithEvents chkShowIncluded As CheckBox
    Friend WithEvents chkShowOmitted As CheckBox
    Friend WithEvents btnApply As Button
    Friend WithEvents cboOverrideType As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnToggleSurfaceResolve As Button
    Friend WithEvents btnToggleOmit As Button
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents GUID As DataGridViewTextBoxColumn
    Friend WithEvents btnClose As Button
    Friend WithEvents cboOverride As ComboBox
    Friend WithEvents btnResetBottomDatum As Button
    Friend WithEvents btnViewGrid As Button
End Class
