' Stand-in of the maker's library ardLibraries: AJEBDPIScaling, which fits forms laid out at 96 DPI to the
' screen's DPI (images of buttons, column widths, tool strips, ribbons). At 96 DPI nothing changes.
Imports System.Drawing
Imports System.Windows.Forms

Namespace ardLibraries

    Public Module AJEBDPIScaling
        Private _scale As Double = 0

        ''' <summary>The screen's DPI over 96 (1 where the screen can't be asked).</summary>
        Public ReadOnly Property DPIScale As Double
            Get
                If _scale = 0 Then
                    Try
                        Using g = Graphics.FromHwnd(IntPtr.Zero)
                            _scale = If(g.DpiX > 0, g.DpiX / 96.0, 1)
                        End Using
                    Catch ex As Exception
                        _scale = 1
                    End Try
                End If
                Return _scale
            End Get
        End Property

        Public Function IsHighDPI() As Boolean
            Return DPIScale > 1.01
        End Function

        Public Function ScaleValue(value As Double) As Integer
            Return CInt(Math.Round(value * DPIScale))
        End Function

        Private Function scaled(img As Image) As Image
            If img Is Nothing OrElse Not IsHighDPI() Then Return img
            Return New Bitmap(img, New Size(ScaleValue(img.Width), ScaleValue(img.Height)))
        End Function

        Private Iterator Function allControls(parent As Control) As IEnumerable(Of Control)
            For Each c As Control In parent.Controls
                Yield c
                For Each cc In allControls(c)
                    Yield cc
                Next
            Next
        End Function

        ''' <summary>Scales the images of the form's buttons and check boxes.</summary>
        Public Sub RescaleButtonImages(frm As Control)
            If Not IsHighDPI() Then Return
            For Each b In allControls(frm).OfType(Of ButtonBase)()
                b.Image = scaled(b.Image)
            Next
        End Sub

        Public Sub RescaleDataGridViewColumns(dgv As DataGridView)
            If Not IsHighDPI() Then Return
            For Each col As DataGridViewColumn In dgv.Columns
                col.Width = ScaleValue(col.Width)
            Next
        End Sub

        Public Sub rescaleDataGridViewColumsInForm(frm As Control)
            For Each dgv In allControls(frm).OfType(Of DataGridView)()
                RescaleDataGridViewColumns(dgv)
            Next
        End Sub

        ''' <summary>Group boxes don't scale their children's positions with the form: moves and sizes them.</summary>
        Public Sub FixWrongScalingInGroupBoxes(frm As Control)
            If Not IsHighDPI() Then Return
            For Each gb In allControls(frm).OfType(Of GroupBox)()
                For Each c As Control In gb.Controls
                    If c.Right > gb.ClientSize.Width OrElse c.Bottom > gb.ClientSize.Height Then
                        c.SetBounds(CInt(c.Left / DPIScale), CInt(c.Top / DPIScale), CInt(c.Width / DPIScale), CInt(c.Height / DPIScale))
                    End If
                Next
            Next
        End Sub

        Public Sub RescaleToolStripControls(strip As ToolStrip)
            If Not IsHighDPI() Then Return
            strip.ImageScalingSize = New Size(ScaleValue(strip.ImageScalingSize.Width), ScaleValue(strip.ImageScalingSize.Height))
        End Sub

        ''' <summary>Scales the images of a ribbon's items (Tabs / Panels / Items, read by name).</summary>
        Public Sub RescaleRibbonControls(ribbon As Object)
            If Not IsHighDPI() OrElse ribbon Is Nothing Then Return
            For Each t In children(ribbon, "Tabs")
                RescaleRibbonTabControls(t)
            Next
        End Sub

        Public Sub RescaleRibbonTabControls(tab As Object)
            If Not IsHighDPI() OrElse tab Is Nothing Then Return
            For Each panel In children(tab, "Panels")
                For Each item In children(panel, "Items")
                    Dim p = item.GetType.GetProperties().FirstOrDefault(Function(x) x.Name = "Image" AndAlso x.GetIndexParameters().Length = 0)
                    If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(item, scaled(TryCast(p.GetValue(item, Nothing), Image)), Nothing)
                Next
            Next
        End Sub

        Private Function children(owner As Object, name As String) As IEnumerable(Of Object)
            Dim p = owner.GetType.GetProperties().FirstOrDefault(Function(x) x.Name = name AndAlso x.GetIndexParameters().Length = 0)
            Dim items = If(p Is Nothing, Nothing, TryCast(p.GetValue(owner, Nothing), IEnumerable))
            If items Is Nothing Then Return New Object() {}
            Return items.Cast(Of Object)().ToList()
        End Function

        ''' <summary>Scales a form's size for the screen's DPI.</summary>
        Public Sub AJEBresizeForDPI(frm As Form)
            If Not IsHighDPI() Then Return
            frm.Size = New Size(ScaleValue(frm.Width), ScaleValue(frm.Height))
        End Sub
    End Module

End Namespace
