''' <summary>
''' Holds a label's font and fill settings and stores each style as its own XML file, named after
''' the style, under AJEBclsVisLabels.LabelStylePath. SaveStyle writes every field under the /Style
''' node. returnStyle reads those keys back into a new instance; it takes the name from its
''' argument, not from the file. LoadStyleIntoForm reads the same keys straight into the form's
''' controls and picks the file from the combo box text. A style must be saved before either reader
''' can find it. Each method swallows any exception. After a failed read, returnStyle returns
''' Nothing. In LoadStyleIntoForm, a colour part outside 0 to 255 makes Color.FromArgb throw, so the
''' later controls keep their old values.
''' </summary>
Public Class BELVETECVisLabelStyle
    Public Name As String
    Public Font As String
    Public FontSize As Double
    Public FontStyle As String
    Public FontColourR As Integer
    Public FontColourG As Integer
    Public FontColourB As Integer
    Public Fill As Boolean
    Public FillColourR As Integer
    Public FillColourG As Integer
    Public FillColourB As Integer
    Public Transparency As Integer

    Public Sub New(_Name As String, _Font As String, _FontSize As Double, _FontStyle As String, _FontColourR As Integer, _FontColourG As Integer, _FontColourB As Integer, _Fill As Boolean, _FillColourR As Integer, _FillColourG As Integer, _FillColourB As Integer, _Transparency As Integer)
        Name = _Name
        Font = _Font
        FontSize = _FontSize
        FontStyle = _FontStyle
        FontColourR = _FontColourR
        FontColourG = _FontColourG
        FontColourB = _FontColourB
        Fill = _Fill
        FillColourR = _FillColourR
        FillColourG = _FillColourG
        FillColourB = _FillColourB
        Transparency = _Transparency
    End Sub

    Public Sub SaveStyle()
        Dim labelStylePath As String = AJEBclsVisLabels.LabelStylePath & Me.Name & ".xml"
        Try
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "Name", Me.Name)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "Font", Me.Font)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "FontSize", Me.FontSize)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "FontStyle", Me.FontStyle)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "FontColourR", Me.FontColourR)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "FontColourG", Me.FontColourG)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "FontColourB", Me.FontColourB)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "Fill", Me.Fill)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "FillColourR", Me.FillColourR)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "FillColourG", Me.FillColourG)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "FillColourB", Me.FillColourB)
            XMLHelper.Write_XML_Value(labelStylePath, "/Style", "Transparency", Me.Transparency)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Function returnStyle(Name As String) As BELVETECVisLabelStyle
        Dim labelStylePath As String = AJEBclsVisLabels.LabelStylePath & Name & ".xml"
        Try
            Dim retName As String = Name
            Dim retFont As String = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "Font")
            Dim retFontSize As Double = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FontSize")
            Dim retFontStyle As String = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FontStyle")
            Dim retFontColourR As Integer = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FontColourR")
            Dim retFontColourG As Integer = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FontColourG")
            Dim retFontColourB As Integer = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FontColourB")
            Dim retFill As Boolean = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "Fill")
            Dim retFillColourR As Integer = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FillColourR")
            Dim retFillColourG As Integer = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FillColourG")
            Dim retFillColourB As Integer = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FillColourB")
            Dim retTransparency As Integer = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "Transparency")
            Dim retStyle As New BELVETECVisLabelStyle(retName, retFont, retFontSize, retFontStyle, retFontColourR, retFontColourG, retFontColourB, retFill, retFillColourR, retFillColourG, retFillColourB, retTransparency)
            Return retStyle
        Catch ex As Exception

        End Try
    End Function

    Public Shared Sub LoadStyleIntoForm(myForm As AJEBfrmVisLabelStyle)
        Dim labelStylePath As String = AJEBclsVisLabels.LabelStylePath & myForm.cboLabelStyle.Text & ".xml"
        Try
            myForm.cboFont.Text = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "Font")
            myForm.cboFontSize.Text = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FontSize")
            myForm.cboFontStyle.Text = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FontStyle")
            Dim fontColour As Color = Color.FromArgb(XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FontColourR"), XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FontColourG"), XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FontColourB"))
            myForm.btnFontColour.BackColor = fontColour
            myForm.chkBackgroundFill.Checked = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "Fill")
            Dim fillColour As Color = Color.FromArgb(XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FillColourR"), XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FillColourG"), XMLHelper.Read_XML_Value(labelStylePath, "/Style", "FillColourB"))
            myForm.btnFillColour.BackColor = fillColour
            myForm.txtFillTransparency.Text = XMLHelper.Read_XML_Value(labelStylePath, "/Style", "Transparency")
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub DeleteStyle(Name As String)
        Try
            Dim labelStylePath As String = AJEBclsVisLabels.LabelStylePath & Name & ".xml"
            If System.IO.File.Exists(labelStylePath) = True Then
                System.IO.File.Delete(labelStylePath)
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
