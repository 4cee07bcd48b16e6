' Checks of the Ribbon replacement (issue 3): a ribbon built the way the designers build it shows its
' tab, panel and button, a click on the button runs its handler, and a check box toggles with its event.
Imports System.Windows.Forms

Public Class RibbonTests

    <Fact>
    Public Sub RibbonShowsItsButtonAndRaisesClickAndCheckChanged()
        Dim clicks = 0, checkChanges = 0
        Using form As New Form With {.Width = 600, .Height = 300}
            Dim ribbon1 As New Ribbon()
            Dim tab As New RibbonTab(), panel As New RibbonPanel()
            Dim button As New RibbonButton(), check As New RibbonCheckBox()
            ribbon1.Size = New Drawing.Size(600, 130)
            ribbon1.Tabs.Add(tab)
            tab.Text = "Home"
            tab.Panels.Add(panel)
            panel.Text = "Survey"
            panel.Items.Add(button)
            panel.Items.Add(check)
            button.Image = New Drawing.Bitmap(32, 32)
            button.Text = "Refresh"
            check.Text = "Live Output"
            AddHandler button.Click, Sub() clicks += 1
            AddHandler check.CheckBoxCheckChanged, Sub() checkChanges += 1
            form.Controls.Add(ribbon1)
            form.Show()
            Application.DoEvents()

            ' The active tab's one panel is shown below the tab strip, with the button at its place.
            Assert.Same(tab, ribbon1.ActiveTab)
            Dim panelHost = Assert.Single(ribbon1.Controls.Cast(Of Control)())
            Assert.True(panelHost.Top >= 20 AndAlso panelHost.Bottom <= ribbon1.Height)
            Dim shownButton = Assert.IsType(Of Button)(panelHost.GetChildAtPoint(New Drawing.Point(10, 10)))
            Assert.Equal("Refresh", shownButton.Text)
            Assert.True(shownButton.Visible)

            shownButton.PerformClick()
            Assert.Equal(1, clicks)

            Dim shownCheck = panelHost.Controls.OfType(Of CheckBox)().Single()
            shownCheck.Checked = True
            Assert.True(check.Checked)
            Assert.Equal(1, checkChanges)
            check.Checked = False
            Assert.False(shownCheck.Checked)
            Assert.Equal(2, checkChanges)
        End Using
    End Sub
End Class
