''' <summary>
''' Shows a LabelManager's labels in a TableLayoutPanel, one row per label below a header row. Each
''' row has a check box that writes the label's Visible flag as soon as it is toggled. OK calls
''' labelMgr.Refresh before closing, while Cancel closes without it, leaving any flags already
''' changed by the check boxes as they are.
''' </summary>
Public Class frmLabelsList

    Private ReadOnly labelMgr As LabelManager
    Private items As List(Of LabelItem)

    Public Sub New(labelMgr As LabelManager)
        ' Bu çağrı tasarımcı için gereklidir.
        InitializeComponent()

        ' InitializeComponent() çağrısından sonra herhangi bir başlatma ekleyin.
        Me.labelMgr = labelMgr
        ' Read only once, so the table shows the labels that existed when the form was created.
        items = labelMgr.GetLabels
        setUpTable()
    End Sub

    Private Sub setUpTable()
        ' Removing the existing controls lets the grid be rebuilt from items alone.
        tableLabelList.Controls.Clear()
        tableLabelList.ColumnCount = 4
        ' One extra row holds the header; an empty list leaves only the header.
        tableLabelList.RowCount = items.Count + 1

        tableLabelList.Controls.Add(New Label With {.Text = "Label Text", .AutoSize = True}, 0, 0)
        tableLabelList.Controls.Add(New Label With {.Text = "Object Name", .AutoSize = True}, 1, 0)
        tableLabelList.Controls.Add(New Label With {.Text = "Coordinate", .AutoSize = True}, 2, 0)
        tableLabelList.Controls.Add(New Label With {.Text = "Visible", .AutoSize = True}, 3, 0)

        For i = 0 To items.Count - 1
            ' Typed as Object, so Text, WorldPos and Visible are resolved by late binding at run
            ' time.
            Dim lbl As Object = items.Item(i)

            tableLabelList.Controls.Add(New Label With {.Text = lbl.Text, .AutoSize = True}, 0, i + 1)
            tableLabelList.Controls.Add(New Label With {.Text = lbl.Text, .AutoSize = True}, 0, i + 1)
            tableLabelList.Controls.Add(New Label With {.Text = lbl.WorldPos.ToString, .AutoSize = True}, 1, i + 1)
            Dim ckbox As New CheckBox With {.Checked = lbl.Visible, .AutoSize = True}
            ' lbl and ckbox are declared inside the loop, so each handler captures its own row's
            ' label and check box.
            AddHandler ckbox.CheckedChanged, Sub(s, eArgs)
                                                 lbl.Visible = ckbox.Checked
                                             End Sub
            tableLabelList.Controls.Add(ckbox, 3, i + 1)

        Next


        tableLabelList.AutoScroll = True
        tableLabelList.AutoSize = True
        tableLabelList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        tableLabelList.Dock = DockStyle.Fill
        tableLabelList.BorderStyle = BorderStyle.FixedSingle
        tableLabelList.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

        tableLabelList.RowStyles.Clear()
        ' Every row, including the header, sizes to fit its content.
        For i As Integer = 0 To tableLabelList.RowCount - 1
            tableLabelList.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Next

        tableLabelList.ColumnStyles.Clear()
        For i As Integer = 0 To tableLabelList.ColumnCount - 1
            tableLabelList.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        Next

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        labelMgr.Refresh()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
