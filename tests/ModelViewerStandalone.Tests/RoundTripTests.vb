' Builds a review in an opened model window and saves it through the output button, with the save
' dialogs answered by the Dialogs scope. It sets exaggeration 2 and adds two labels, one
' measurement and one ink stroke straight into their managers. It then opens the saved file in a
' new window and reads each item back from its manager.
Imports System.Windows.Forms
Imports devDept.Geometry
Imports modelViewerSuite
Imports ModelViewerStandalone

' 002-03 Save review as .mvr, and the issue's round trip: a file saved with two labels, one measurement, one ink
' stroke and exaggeration 2 opens with them again.
Public Class RoundTripTests

    <Fact>
    Public Sub Job002_03_SavedReviewOpensWithItsLabelsMeasurementInkAndExaggeration()
        Dim saved = TempFile(".mvr"), font As New Font(FontFamily.GenericSerif, 11, FontStyle.Bold)
        Using f = Open(ModelFile())
            Pick(f, "txtExaggeration", "2.0")
            ' The second caption contains a pipe character. Label 1, read back below, is that
            ' label, so its text must come back whole.
            For Each caption In {"Kerb", "Pit | 3"}
                f.labelMgr.labels.Add(New LabelItem With {.WorldPos = New Point3D(10, 20, 12.5), .Text = caption, .LabelFont = font,
                    .LabelColour = Color.Navy, .unselectedColour = Color.Red, .selectedColour = Color.LimeGreen, .lineColour = Color.Black,
                    .lineWidth = 2, .lineHeight = 7.5, .backgroundColour = Color.White, .backgroundTransparency = 30})
            Next
            f.measurer.measurements.Add(New Measurement With {.Points = New List(Of Point3D) From {New Point3D(0, 0, 10), New Point3D(30, 40, 22)}})
            f.inkMgr.strokes.Add(New InkStroke(Color.Orange) With {.Points = New List(Of Point3D) From {New Point3D(1, 2, 3), New Point3D(4, 5, 6), New Point3D(7, 8, 9)}})
            ' The answers are given in turn to the dialogs the save raises: first the file name,
            ' then an OK.
            Using answers As New Dialogs(Dialogs.FileName(saved), Dialogs.Press("OK"))
                Press(f, "outputMVS")
            End Using
            ' Labels, measurements and ink are kept outside the entity list, so the model still
            ' holds only its surface and string.
            Assert.Equal(2, f.MainDesign.Entities.Count)
        End Using
        Using g = Open(saved)
            Assert.Equal(2.0, g.zExaggeration)
            Assert.Equal(2, g.MainDesign.Entities.Count)
            ' The surface's highest vertex is 20 in the model file. The window reopened at factor
            ' 2 draws it at 40, compared to 6 decimal places.
            Assert.Equal(40, SurfaceOf(g).Vertices.Max(Function(v) v.Z), 6)
            Assert.Equal({"Kerb", "Pit | 3"}, g.labelMgr.labels.Select(Function(l) l.Text))
            Dim label = g.labelMgr.labels(1)
            Assert.Equal(New Point3D(10, 20, 12.5), label.WorldPos)
            Assert.Equal(font, label.LabelFont)
            ' Colours are compared by ToArgb because a named colour such as Navy does not Equal an
            ' unnamed colour of the same ARGB value. Three values share one array so that one
            ' assert checks them all.
            Assert.Equal({Color.Navy.ToArgb(), Color.LimeGreen.ToArgb(), 30}, {label.LabelColour.ToArgb(), label.selectedColour.ToArgb(), label.backgroundTransparency})
            Assert.Equal(7.5F, label.lineHeight)
            ' The measurement's points come back at their true heights (Z 10 and 22), not scaled
            ' by the factor.
            Assert.Equal({New Point3D(0, 0, 10), New Point3D(30, 40, 22)}, g.measurer.measurements.Single().Points)
            Dim ink = g.inkMgr.strokes.Single()
            Assert.Equal(Color.Orange.ToArgb(), ink.Color.ToArgb())
            Assert.Equal(3, ink.Points.Count)
            Assert.Equal(New Point3D(7, 8, 9), ink.Points(2))
        End Using
    End Sub

End Class
