''' <summary>
''' Holds one line-marking style and stores it as an XML file named after the style in a
''' "Visualisation\Line Marking Styles" folder. BELVETECVisLocalMVSettings.RunLocally picks whether
''' that folder sits in the local data folder or the common folder. SaveStyle writes every field as
''' a child value under /Style. LoadStyle reads them back into an instance whose Name is already
''' set, so Name is both the display name and the file key. The shared helpers list the folder's
''' files into a ComboBox or grid cell, or delete a style file by name. File and XML errors are
''' caught and ignored, so a failure leaves fields, files or lists as far as they had got.
''' </summary>
Public Class ARDLineMarkingStyle
    Public Name As String
    Public Hatch As Boolean
    Public LineLength As Double
    Public GapLength As Double
    Public Width As Double
    Public MaterialName As String
    Public CalculationInterval As Double
    Public VerticalOffset As Double

    ''' <summary>
    ''' Weeding settings are not constructor parameters, so a new style starts with these values
    ''' until LoadStyle reads a file that contains them.
    ''' </summary>
    Public applyWeeding As Boolean = True
    Public elevationWeed As Double = 0.1
    Public angleWeed As Double = 0.05
    Public distanceWeed As Double = 1.0

    ''' <summary>
    ''' Touches no file; call LoadStyle afterwards to replace these defaults with the saved style of
    ''' the same Name.
    ''' </summary>
    Public Sub New(_Name As String, Optional _Hatch As Boolean = False, Optional _LineLength As Double = 3.0, Optional _GapLength As Double = 9.0, Optional _Width As Double = 0.1, Optional _MaterialName As String = "White", Optional _CalculationInterval As Double = 0.3, Optional _VerticalOffset As Double = 0.15)
        Name = _Name
        LineLength = _LineLength
        GapLength = _GapLength
        Width = _Width
        MaterialName = _MaterialName
        CalculationInterval = _CalculationInterval
        Hatch = _Hatch
        VerticalOffset = _VerticalOffset
    End Sub

    Public Sub SaveStyle()
        Dim savePath As String

        ' The folder choice must match LoadStyle, DeleteStyle and the populate helpers, or a saved
        ' style would not be listed or found.
        If BELVETECVisLocalMVSettings.RunLocally Then
            savePath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\Line Marking Styles\" & Name & ".xml"
        Else
            savePath = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\Line Marking Styles\" & Name & ".xml"
        End If

        Try
            ' Values are written one by one under the same /Style node; if one write throws, the
            ' Catch below skips the rest without notice, leaving the file partly updated.
            XMLHelper.Write_XML_Value(savePath, "/Style", "StyleName", Name)
            XMLHelper.Write_XML_Value(savePath, "/Style", "LineLength", LineLength)
            XMLHelper.Write_XML_Value(savePath, "/Style", "GapLength", GapLength)
            XMLHelper.Write_XML_Value(savePath, "/Style", "Width", Width)
            XMLHelper.Write_XML_Value(savePath, "/Style", "MaterialName", MaterialName)
            XMLHelper.Write_XML_Value(savePath, "/Style", "CalculationInterval", CalculationInterval)
            XMLHelper.Write_XML_Value(savePath, "/Style", "Hatch", Hatch)
            XMLHelper.Write_XML_Value(savePath, "/Style", "VerticalOffset", VerticalOffset)
            XMLHelper.Write_XML_Value(savePath, "/Style", "applyWeeding", applyWeeding)
            XMLHelper.Write_XML_Value(savePath, "/Style", "elevationWeed", elevationWeed)
            XMLHelper.Write_XML_Value(savePath, "/Style", "angleWeed", angleWeed)
            XMLHelper.Write_XML_Value(savePath, "/Style", "distanceWeed", distanceWeed)

        Catch ex As Exception
        End Try
    End Sub
    Public Sub LoadStyle()

        Dim loadPath As String

        If BELVETECVisLocalMVSettings.RunLocally Then
            loadPath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\Line Marking Styles\" & Name & ".xml"
        Else
            loadPath = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\Line Marking Styles\" & Name & ".xml"
        End If

        Try
            ' Numeric and Boolean fields take the helper's result by implicit conversion; a value
            ' that cannot convert throws and the outer Catch stops loading, so fields before it
            ' hold the new values and fields after it keep the old ones.
            LineLength = XMLHelper.Read_XML_Value(loadPath, "/Style", "LineLength")
            GapLength = XMLHelper.Read_XML_Value(loadPath, "/Style", "GapLength")
            Width = XMLHelper.Read_XML_Value(loadPath, "/Style", "Width")
            MaterialName = XMLHelper.Read_XML_Value(loadPath, "/Style", "MaterialName")
            CalculationInterval = XMLHelper.Read_XML_Value(loadPath, "/Style", "CalculationInterval")
            Hatch = XMLHelper.Read_XML_Value(loadPath, "/Style", "Hatch")
            VerticalOffset = XMLHelper.Read_XML_Value(loadPath, "/Style", "VerticalOffset")

            'add weeding functions
            Dim readWeeds As Boolean = True
            ' An empty applyWeeding value marks a file saved without weeding settings: all four
            ' weeding fields then keep their current values instead of being read.
            Try
                Dim value As String = XMLHelper.Read_XML_Value(loadPath, "/Style", "applyWeeding")
                If value = "" Then
                    readWeeds = False
                Else
                    applyWeeding = Convert.ToBoolean(value)
                End If
            Catch ex As Exception
                ' A value that is not a valid Boolean turns weeding on, but readWeeds stays True
                ' so the three weed values are still read.
                applyWeeding = True
            End Try

            If readWeeds Then
                ' Each weed value has its own Try so one bad entry falls back to its default
                ' without blocking the others.
                Try
                    elevationWeed = XMLHelper.Read_XML_Value(loadPath, "/Style", "elevationWeed")
                Catch ex As Exception
                    elevationWeed = 0.1
                End Try

                Try
                    angleWeed = XMLHelper.Read_XML_Value(loadPath, "/Style", "angleWeed")
                Catch ex As Exception
                    angleWeed = 0.1
                End Try

                Try
                    distanceWeed = XMLHelper.Read_XML_Value(loadPath, "/Style", "distanceWeed")
                Catch ex As Exception
                    distanceWeed = 1.0
                End Try
            End If


        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shared so a style can be removed by name without loading it; a missing file is ignored.
    ''' </summary>
    Public Shared Sub DeleteStyle(Name As String)

        Try
            Dim loadPath As String
            If BELVETECVisLocalMVSettings.RunLocally Then
                loadPath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\Line Marking Styles\" & Name & ".xml"
            Else
                loadPath = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\Line Marking Styles\" & Name & ".xml"
            End If

            If IO.File.Exists(loadPath) Then
                IO.File.Delete(loadPath)
            End If

        Catch ex As Exception
        End Try
    End Sub



    Public Shared Sub PopulateLMStyles(ByRef myCombo As ComboBox)
        Try
            Dim loadPath As String

            If BELVETECVisLocalMVSettings.RunLocally Then
                loadPath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\Line Marking Styles\"
            Else
                loadPath = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\Line Marking Styles\"
            End If

            Dim di As New IO.DirectoryInfo(loadPath)
            ' GetFiles takes every file in the folder whatever its extension; a missing folder
            ' throws here, before Clear, so the combo keeps its old items.
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo

            Dim first As Integer = 0

            myCombo.Items.Clear()
            For Each fi In aryFi
                ' Drops the last four characters, which for a .xml file is the extension:
                ' "Dashed.xml" becomes "Dashed"; names of four characters or fewer are skipped.
                If fi.Name.Length > 4 Then
                    myCombo.Items.Add(fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4))

                    ' The first listed style also becomes the combo's text, so a selection is
                    ' shown whenever the folder has a usable file.
                    If first = 0 Then
                        myCombo.Text = fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4)
                        first = 1
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same listing as PopulateLMStyles but for a grid cell, and it sets no selected value.
    ''' </summary>
    Public Shared Sub PopulateLMStylesDGV(ByRef myCombo As DataGridViewComboBoxCell)
        Try
            Dim loadPath As String

            If BELVETECVisLocalMVSettings.RunLocally Then
                loadPath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\Line Marking Styles\"
            Else
                loadPath = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\Line Marking Styles\"
            End If

            Dim di As New IO.DirectoryInfo(loadPath)
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo

            Dim first As Integer = 0

            myCombo.Items.Clear()
            For Each fi In aryFi
                If fi.Name.Length > 4 Then
                    myCombo.Items.Add(fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4))

                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
