<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCogoPointEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCogoPointEdit))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnCalcSecondElevation = New System.Windows.Forms.Button()
        Me.chkCalcSecondElevation = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lstPropertyList = New System.Windows.Forms.ListBox()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnBasePosition = New System.Windows.Forms.Button()
        Me.chkIsDynamic = New System.Windows.Forms.CheckBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnChangeStyle = New System.Windows.Forms.Button()
        Me.btnDeletePoint = New System.Windows.Forms.Button()
        Me.btnUpdatePoint = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnPointAtt = New System.Windows.Forms.Button()
        Me.btnGoogle = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblInfo)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(566, 548)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Details"
        '
        'lblInfo
        '
        Me.lblInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(14, 502)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(540, 33)
        Me.lblInfo.TabIndex = 50
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnCalcSecondElevation)
        Me.GroupBox4.Controls.Add(Me.chkCalcSecondElevation)
        Me.GroupBox4.Location = New System.Drawing.Point(279, 24)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(259, 65)
        Me.GroupBox4.TabIndex = 49
        Me.GroupBox4.TabStop = False
        '
        'btnCalcSecondElevation
        '
        Me.btnCalcSecondElevation.Location = New System.Drawing.Point(77, 22)
        Me.btnCalcSecondElevation.Name = "btnCalcSecondElevation"
        Me.btnCalcSecondElevation.Size = New System.Drawing.Size(169, 31)
        Me.btnCalcSecondElevation.TabIndex = 24
        Me.btnCalcSecondElevation.Text = "Setup Position"
        Me.btnCalcSecondElevation.UseVisualStyleBackColor = True
        '
        'chkCalcSecondElevation
        '
        Me.chkCalcSecondElevation.AutoSize = True
        Me.chkCalcSecondElevation.Location = New System.Drawing.Point(9, -2)
        Me.chkCalcSecondElevation.Name = "chkCalcSecondElevation"
        Me.chkCalcSecondElevation.Size = New System.Drawing.Size(167, 19)
        Me.chkCalcSecondElevation.TabIndex = 0
        Me.chkCalcSecondElevation.Text = "Calculate second elevation"
        Me.chkCalcSecondElevation.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lstPropertyList)
        Me.GroupBox3.Controls.Add(Me.PropertyGrid1)
        Me.GroupBox3.Controls.Add(Me.btnAdd)
        Me.GroupBox3.Controls.Add(Me.btnDelete)
        Me.GroupBox3.Location = New System.Drawing.Point(14, 91)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(540, 408)
        Me.GroupBox3.TabIndex = 48
        Me.GroupBox3.TabStop = False
        '
        'lstPropertyList
        '
        Me.lstPropertyList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPropertyList.FormattingEnabled = True
        Me.lstPropertyList.ItemHeight = 15
        Me.lstPropertyList.Location = New System.Drawing.Point(9, 22)
        Me.lstPropertyList.Name = "lstPropertyList"
        Me.lstPropertyList.Size = New System.Drawing.Size(180, 302)
        Me.lstPropertyList.TabIndex = 15
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PropertyGrid1.Location = New System.Drawing.Point(195, 22)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.PropertyGrid1.Size = New System.Drawing.Size(339, 374)
        Me.PropertyGrid1.TabIndex = 16
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnAdd.Image = My.Resources.Resources.Add_16x16
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(9, 332)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(180, 29)
        Me.btnAdd.TabIndex = 43
        Me.btnAdd.Text = "      Add Property"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(9, 367)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(180, 29)
        Me.btnDelete.TabIndex = 44
        Me.btnDelete.Text = "      Delete Property"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnBasePosition)
        Me.GroupBox2.Controls.Add(Me.chkIsDynamic)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(259, 65)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'btnBasePosition
        '
        Me.btnBasePosition.Location = New System.Drawing.Point(77, 22)
        Me.btnBasePosition.Name = "btnBasePosition"
        Me.btnBasePosition.Size = New System.Drawing.Size(169, 31)
        Me.btnBasePosition.TabIndex = 24
        Me.btnBasePosition.Text = "Setup Position"
        Me.btnBasePosition.UseVisualStyleBackColor = True
        '
        'chkIsDynamic
        '
        Me.chkIsDynamic.AutoSize = True
        Me.chkIsDynamic.Location = New System.Drawing.Point(9, -2)
        Me.chkIsDynamic.Name = "chkIsDynamic"
        Me.chkIsDynamic.Size = New System.Drawing.Size(83, 19)
        Me.chkIsDynamic.TabIndex = 0
        Me.chkIsDynamic.Text = "Is dynamic"
        Me.chkIsDynamic.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(492, 565)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 37)
        Me.btnClose.TabIndex = 19
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnChangeStyle
        '
        Me.btnChangeStyle.Image = CType(resources.GetObject("btnChangeStyle.Image"), System.Drawing.Image)
        Me.btnChangeStyle.Location = New System.Drawing.Point(368, 565)
        Me.btnChangeStyle.Name = "btnChangeStyle"
        Me.btnChangeStyle.Size = New System.Drawing.Size(30, 36)
        Me.btnChangeStyle.TabIndex = 46
        Me.btnChangeStyle.UseVisualStyleBackColor = True
        '
        'btnDeletePoint
        '
        Me.btnDeletePoint.Image = CType(resources.GetObject("btnDeletePoint.Image"), System.Drawing.Image)
        Me.btnDeletePoint.Location = New System.Drawing.Point(400, 565)
        Me.btnDeletePoint.Name = "btnDeletePoint"
        Me.btnDeletePoint.Size = New System.Drawing.Size(30, 36)
        Me.btnDeletePoint.TabIndex = 45
        Me.btnDeletePoint.UseVisualStyleBackColor = True
        '
        'btnUpdatePoint
        '
        Me.btnUpdatePoint.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnUpdatePoint.Image = CType(resources.GetObject("btnUpdatePoint.Image"), System.Drawing.Image)
        Me.btnUpdatePoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdatePoint.Location = New System.Drawing.Point(10, 563)
        Me.btnUpdatePoint.Name = "btnUpdatePoint"
        Me.btnUpdatePoint.Size = New System.Drawing.Size(106, 39)
        Me.btnUpdatePoint.TabIndex = 2
        Me.btnUpdatePoint.Text = "  Apply"
        Me.btnUpdatePoint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUpdatePoint.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(432, 565)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(58, 37)
        Me.Button1.TabIndex = 47
        Me.Button1.Text = "Undo"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnPointAtt
        '
        Me.btnPointAtt.Image = CType(resources.GetObject("btnPointAtt.Image"), System.Drawing.Image)
        Me.btnPointAtt.Location = New System.Drawing.Point(336, 565)
        Me.btnPointAtt.Name = "btnPointAtt"
        Me.btnPointAtt.Size = New System.Drawing.Size(30, 36)
        Me.btnPointAtt.TabIndex = 48
        Me.btnPointAtt.UseVisualStyleBackColor = True
        '
        'btnGoogle
        '
        Me.btnGoogle.Image = CType(resources.GetObject("btnGoogle.Image"), System.Drawing.Image)
        Me.btnGoogle.Location = New System.Drawing.Point(304, 565)
        Me.btnGoogle.Name = "btnGoogle"
        Me.btnGoogle.Size = New System.Drawing.Size(30, 36)
        Me.btnGoogle.TabIndex = 49
        Me.btnGoogle.UseVisualStyleBackColor = True
        '
        'AJEBfrmCogoPointEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(584, 607)
        Me.Controls.Add(Me.btnGoogle)
        Me.Controls.Add(Me.btnPointAtt)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnChangeStyle)
        Me.Controls.Add(Me.btnDeletePoint)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnUpdatePoint)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCogoPointEdit"
        Me.Text = "Cogo Point Edit"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkIsDynamic As CheckBox
    Friend WithEvents btnBasePosition As Button
    Friend WithEvents btnUpdatePoint As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents lstPropertyList As ListBox
    Friend WithEvents PropertyGrid1 As PropertyGrid
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnDeletePoint As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents btnCalcSecondElevation As Button
    Friend WithEvents chkCalcSecondElevation As CheckBox
    Friend WithEvents btnChangeStyle As Button
    Friend WithEvents lblInfo As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents btnPointAtt As Button
    Friend WithEvents btnGoogle As Button
End Class
