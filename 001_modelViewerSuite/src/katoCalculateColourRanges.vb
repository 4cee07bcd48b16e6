Imports modelViewerSuite.katoColourScheme

''' <summary>
''' Class to back colour range details from combo
''' </summary>
''' <remarks></remarks>
Public Class jalvotecCalculateColourRanges

    Private blend As System.Drawing.Drawing2D.ColorBlend 'color blend to represent gradient range
    Private bandColors As New List(Of Color) ' colours to represent z range
    Private byIncrement As Boolean = False ' is the colour range defined by increment
    Private byValueIncrement As Double ' if defined by increment, then the size of increment
    ''' <summary>
    ''' The constructor always replaces these defaults and the band count.
    ''' </summary>
    Private minZ As Double = Double.MaxValue ' range minimum z value
    Private maxZ As Double = Double.MinValue ' range maximum z value
    Private rangeZ As Double ' range z for banding
    Private nBands As Integer = 12 ' number of banding colours
    Public colourScheme As katoColourScheme ' colour scheme to colour surface items

    ''' <summary>
    ''' colourScheme is Nothing when the name is not found, and createColorGradient then fails on
    ''' it.
    ''' </summary>
    Public Sub New(_colourSchemeName As String, _nBands As Integer, _minZ As Double, _maxZ As Double, _byIncrement As Boolean, Optional _byValueIncrement As Double = 0)
        minZ = _minZ
        maxZ = _maxZ
        byIncrement = _byIncrement
        byValueIncrement = _byValueIncrement
        colourScheme = jalvotecColourSchemeContainer.getColourScheme(_colourSchemeName)
        nBands = _nBands
    End Sub

    ''' <summary>
    ''' Writes one row per band colour: from value, to value and colour. GenerateZBands must run
    ''' first, otherwise the grid ends up empty.
    ''' </summary>
    Public Sub addRangestoDGV(curDGV As DataGridView)
        Dim minZ As Double
        Dim maxZ As Double
        ' In increment mode each band spans byValueIncrement and maxZ is ignored. For example, a
        ' minimum of 10, an increment of 5 and three colours give 10-15, 15-20 and 20-25.
        If byIncrement Then
            minZ = Me.minZ
            curDGV.Rows.Clear()
            For Each curColour As Color In bandColors
                curDGV.Rows.Add("Blank")
                Dim curRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
                curRow.Cells(0).Value = FormatNumber(minZ, 3)
                curRow.Cells(1).Value = FormatNumber(minZ + byValueIncrement, 3)
                curRow.Cells(2).Style.BackColor = curColour
                minZ = minZ + byValueIncrement
            Next
        Else
            minZ = Me.minZ
            ' The local maxZ holds the band width here. For example, 0 to 120 over 12 bands gives
            ' a width of 10.
            maxZ = (Me.maxZ - Me.minZ) / nBands
            curDGV.Rows.Clear()
            For Each curColour As Color In bandColors
                curDGV.Rows.Add("Blank")
                Dim curRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
                curRow.Cells(0).Value = FormatNumber(minZ, 3)
                curRow.Cells(1).Value = FormatNumber(minZ + maxZ, 3)
                curRow.Cells(2).Style.BackColor = curColour
                minZ = minZ + maxZ
            Next

        End If

    End Sub

    ''' <summary>
    ''' createColorGradient must run first so that blend and sourcePic.Image exist.
    ''' </summary>
    Public Sub createRanges(sourcePic As PictureBox, ByRef updatedPic As PictureBox)
        GenerateZBands(sourcePic)

        ' Assuming sourcePic is your PictureBox and you've got the image in it.
        Dim originalImage As Bitmap = CType(sourcePic.Image, Bitmap)
        ' Create a new bitmap to mimic the original and adjust for bands
        Dim returnBM As Bitmap = New Bitmap(updatedPic.ClientSize.Width, updatedPic.ClientSize.Height)
        Dim g As Graphics = Graphics.FromImage(returnBM)
        ' Banding logic
        Dim bandHeight As Single = CSng(updatedPic.ClientSize.Height / nBands) ' nBands colour bands
        With g
            For i As Single = 0 To nBands - 1
                ' The colour comes from the left pixel column at the band's top edge, scaled from
                ' the target height to the source height.
                Dim Color As Color = originalImage.GetPixel(0, CInt(i / nBands * sourcePic.Height))
                Using brush As New SolidBrush(Color)
                    ' Band tops are rounded to whole pixels. For example, a height of 240 with 12
                    ' bands puts band 3 at y = 60.
                    g.FillRectangle(brush, 0.0F, CSng(CInt(i / nBands * updatedPic.Height)), CSng(updatedPic.Width), bandHeight)
                End Using
            Next
        End With

        ' Set the processed image back to the PictureBox for saving
        updatedPic.Image = returnBM
    End Sub

    Public Sub paintPictureBox2(ByRef sourcePic As PictureBox)
        Dim buffer As New Bitmap(sourcePic.ClientSize.Width, sourcePic.ClientSize.Height) ' using buffer to avoid flickering
        Dim g As Graphics = Graphics.FromImage(buffer)
        With g
            ' Returning here leaves the picture box showing its previous image.
            If blend Is Nothing OrElse blend.Colors.Count < 2 Then
                Return ' Prevents drawing if there aren't at least two colors
            End If
            ' The Empty end colours have no effect because InterpolationColors replaces them. The
            ' gradient runs from top to bottom.
            Using br = New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(0, sourcePic.Height), Color.Empty, Color.Empty)
                br.InterpolationColors = blend
                .FillRectangle(br, sourcePic.ClientRectangle)
            End Using
        End With
        sourcePic.Image = buffer
    End Sub

    ''' <summary>
    ''' The first and last band take the exact end colours of the blend. The nBands - 2 middle bands
    ''' are sampled at band centres. For example, a height of 240 with 12 bands samples y = 10 for
    ''' band 1 and y = 190 for band 10.
    ''' </summary>
    Public Sub GenerateZBands(sourcePic As PictureBox)
        bandColors = New List(Of Color)
        bandColors.Add(blend.Colors.First) ' Starting color

        ' Assuming sourcePic is your PictureBox and you've got the image in it.
        Dim originalImage As Bitmap = CType(sourcePic.Image, Bitmap)

        Dim bandHeight As Integer = CInt(sourcePic.ClientSize.Height / nBands)

        ' Banding logic
        For i As Integer = 1 To nBands - 2
            ' Calculate the index safely
            Dim index As Integer = Math.Min(sourcePic.ClientSize.Height - 1, CInt(i * bandHeight - (bandHeight / 2)))
            ' Fetch pixel color and assign it to the corresponding band
            Dim color As Color = originalImage.GetPixel(0, index)
            bandColors.Add(color)
        Next
        bandColors.Add(blend.Colors.Last) ' Ending color
    End Sub

    Public Sub createColorGradient(ByRef sourcePic As PictureBox)
        blend = New System.Drawing.Drawing2D.ColorBlend
        ' Positions are the stored values, so they must rise from 0. The blend requires a first
        ' position of 0 and a last of 1, or the brush rejects it.
        blend.Colors = New Drawing.Color(colourScheme.colorRanges.Count - 1) {}
        blend.Positions = New Single(colourScheme.colorRanges.Count - 1) {}
        Dim rangeIndex As Integer
        For Each curRange As colorSchemeRange In colourScheme.colorRanges
            blend.Colors(rangeIndex) = curRange.rangeColor
            blend.Positions(rangeIndex) = curRange.value
            rangeIndex += 1
        Next
        ' The last position is forced to 1 whatever value was stored. With no ranges this index is
        ' -1 and throws.
        blend.Positions(colourScheme.colorRanges.Count - 1) = 1.0F
        paintPictureBox2(sourcePic)
    End Sub

End Class
