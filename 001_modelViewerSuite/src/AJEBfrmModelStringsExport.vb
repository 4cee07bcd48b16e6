''' <summary>
''' The export window: a preview (Model1) of what is written, the options (GroupBox1) and the
''' Export button; the exporter disables them while it writes.
''' </summary>
Public Class AJEBfrmModelStringsExport
    Inherits Form

    Friend GroupBox1 As New GroupBox With {.Text = "Options", .Dock = DockStyle.Top, .Height = 60}
    Friend btnExport As New Button With {.Text = "Export", .Dock = DockStyle.Bottom}
    Friend Model1 As New devDept.Eyeshot.Control.Design With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Export"
        Size = New Size(700, 500)
        Controls.Add(Model1)
        Controls.Add(GroupBox1)
        Controls.Add(btnExport)
    End Sub
End Class
