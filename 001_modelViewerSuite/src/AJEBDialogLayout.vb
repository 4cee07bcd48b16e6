''' <summary>
''' Lays out the plain dialogs that are built in code: a two-column table of captioned inputs
''' with OK and Cancel buttons under it. OK closes with DialogResult.OK, Cancel with Cancel.
''' </summary>
Friend Module AJEBDialogLayout

    ''' <summary>
    ''' Makes the form a fixed, auto-sized dialog centred on its parent. It returns a two-column
    ''' table that fills row by row, so each caption sits in the left cell and its control in the
    ''' right.
    ''' </summary>
    Friend Function dialogTable(form As Form, title As String) As TableLayoutPanel
        form.Text = title
        form.Font = New Font("Segoe UI", 9.0!)
        form.FormBorderStyle = FormBorderStyle.FixedDialog
        form.MaximizeBox = False
        form.MinimizeBox = False
        form.StartPosition = FormStartPosition.CenterParent
        form.AutoSize = True
        form.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Dim table As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        form.Controls.Add(table)
        Return table
    End Function

    ''' <summary>
    ''' Each call fills one row. Every input is set to 220 pixels wide, and the control is returned
    ''' so the caller can set its Text in the same statement.
    ''' </summary>
    Friend Function dialogRow(Of T As Control)(table As TableLayoutPanel, caption As String, ctl As T) As T
        table.Controls.Add(New Label With {.Text = caption, .AutoSize = True, .Anchor = AnchorStyles.Left})
        ctl.Width = 220
        table.Controls.Add(ctl)
        Return ctl
    End Function

    ''' <summary>
    ''' Call this after the last dialogRow, because the button strip takes the next cell and spans
    ''' both columns. RightToLeft flow puts Cancel, which is added first, at the far right.
    ''' AcceptButton and CancelButton make Enter and Escape close the form with those results.
    ''' </summary>
    Friend Sub dialogButtons(form As Form, table As TableLayoutPanel, Optional okText As String = "OK")
        Dim buttons As New FlowLayoutPanel With {.FlowDirection = FlowDirection.RightToLeft, .AutoSize = True, .Dock = DockStyle.Fill}
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim btnOK As New Button With {.Text = okText, .DialogResult = DialogResult.OK}
        buttons.Controls.Add(btnCancel)
        buttons.Controls.Add(btnOK)
        table.Controls.Add(buttons)
        table.SetColumnSpan(buttons, 2)
        form.AcceptButton = btnOK
        form.CancelButton = btnCancel
    End Sub

End Module
