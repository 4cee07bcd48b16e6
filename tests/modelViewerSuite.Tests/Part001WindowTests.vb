' Builds windows inside a temporary data set and checks their layout. One test checks the Model
' Viewer form's ribbon, view, status bar and menu nesting. The other checks that two conformance
' report types each build their own input panel, even when they are given the same grid.
Imports modelViewerSuite
Imports System.IO
Imports System.Windows.Forms

' The windows part 001 lacked: the Model Viewer's layout (001-42) and the conformance report panels (001-78).
Public Class Part001WindowTests

    <Fact>
    Public Sub Job001_42_ModelViewerWindowLaysOutRibbonViewMenuAndStatusBar()
        Using data As New TempData()
            Using form As New AJEBfrmVisualisation()
                ' The ribbon and the 3D view sit in the two panels of one split container.
                Assert.Same(form.SplitContainer1.Panel1, form.Ribbon1.Parent)
                Assert.Same(form.SplitContainer1.Panel2, form.eyeVisualisation.Parent)
                Assert.Contains(form.btnToggleRibbon, form.StatusStrip1.Items.Cast(Of ToolStripItem)())
                Assert.Contains(form.InsertSectionToolStripMenuItem1, form.InsertSectionToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem)())
                Assert.Contains(form.ToolStripMenuItem9, form.ContextMenuStrip1.Items.Cast(Of ToolStripItem)())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_78_EachPointReportShowsItsOwnInputPanel()
        Using data As New TempData()
            Dim grid As New DataGridView
            Dim toSurface As New BELVETECPointToSurfaceCompare("Point to Surface", grid)
            Dim toString As New BELVETECPointToStringCompare("Point to String", grid)
            ' Both reports receive the same grid, but each must still own a separate panel.
            Assert.NotSame(toSurface.displayPanel, toString.displayPanel)
            ' The combo boxes sit inside the panel's first child control, not directly on the
            ' panel.
            Dim inputs = toSurface.displayPanel.Controls(0).Controls.OfType(Of ComboBox)().ToList()
            Assert.Equal(3, inputs.Count)
            toString.heading = "String check"
            Assert.Equal("String check", toString.heading)
        End Using
    End Sub

End Class
