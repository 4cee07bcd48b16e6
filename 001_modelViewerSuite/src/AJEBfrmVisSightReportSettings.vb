' Edits the settings of a sight distance report: the column grid, the table title, the table style
' and the text font. Init must be called after the form is created, because Load only rescales the
' grid columns. Init loads the saved report into the grid and fills the style and font lists from
' the open drawing. Save copies the form back into the report, stores it, refreshes the report
' form and closes.
Imports TermReplacer
Imports ardLibraries
Imports Autodesk.AutoCAD.Interop
Public Class AJEBfrmVisSightReportSettings
    Public NewReport As New SightDistanceReport

    Private Sub AJEBfrmVisSightReportSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rescaleDataGridViewColumsInForm(Me)


    End Sub
    Public Sub Init()
        belvetecTrans.evaluateForm(Me, True)

        ' The active drawing is needed only to read its table style dictionary below.
        Dim theDocument As AcadDocument = acadDWG()
        Call NewReport.LoadReport()
        Call NewReport.AddtoDGV(dgvSightDistance)


        Dim acadDictionary As Autodesk.AutoCAD.Interop.Common.AcadDictionary = theDocument.Dictionaries.Item("acad_tablestyle")
        ' The list is cleared first so that calling Init again does not add each style name twice.
        cboTableStyle1.Items.Clear()

        ' Each entry in the drawing's table style dictionary is read as an AcadTableStyle, and its
        ' name becomes one option.
        For Each item As Autodesk.AutoCAD.Interop.Common.AcadTableStyle In acadDictionary
            cboTableStyle1.Items.Add(item.Name)
        Next
        fillcomboWithTextStyles(cboTableFont1)


        ' The saved values are assigned after both lists are filled, so each saved name can match
        ' a listed entry.
        txtTableTitle1.Text = NewReport.TableTitle
        cboTableStyle1.Text = NewReport.TableStyle
        cboTableFont1.Text = NewReport.TableFont


    End Sub
    ''' <summary>
    ''' Resets the report to default settings and adds thirteen headings, numbered 1 to 13, that
    ''' share the same remaining arguments. It then redraws the grid.
    ''' </summary>
    Private Sub PopulateData()
        NewReport.TableTitle = "Sight Distance Report"
        NewReport.TableStyle = "Default"
        NewReport.TableFont = "Default"


        Dim heading1Data As New SightTableEntry(1, "Chainage", "Chainage", True, 2, 200)
        NewReport.Headings.Add(heading1Data)
        Dim heading2Data As New SightTableEntry(2, "Minimum Sight Distance", "Minimum Sight Distance", True, 2, 200)
        NewReport.Headings.Add(heading2Data)

        Dim heading3Data As New SightTableEntry(3, "Obstructed", "Obstructed", True, 2, 200)
        NewReport.Headings.Add(heading3Data)
        Dim heading4Data As New SightTableEntry(4, "Obstructed Sight Distance", "Obstructed Sight Distance", True, 2, 200)
        NewReport.Headings.Add(heading4Data)
        Dim heading5Data As New SightTableEntry(5, "Style Name", "Style Name", True, 2, 200)
        NewReport.Headings.Add(heading5Data)
        Dim heading6Data As New SightTableEntry(6, "Design Speed", "Design Speed", True, 2, 200)
        NewReport.Headings.Add(heading6Data)
        Dim heading7Data As New SightTableEntry(7, "Check Type", "Check Type", True, 2, 200)
        NewReport.Headings.Add(heading7Data)
        Dim heading8Data As New SightTableEntry(8, "Eye Height", "Eye Height", True, 2, 200)
        NewReport.Headings.Add(heading8Data)
        Dim heading9Data As New SightTableEntry(9, "Eye Offset", "Eye Offset", True, 2, 200)
        NewReport.Headings.Add(heading9Data)
        Dim heading10Data As New SightTableEntry(10, "Target Height", "Target Height", True, 2, 200)
        NewReport.Headings.Add(heading10Data)
        Dim heading11Data As New SightTableEntry(11, "Target Offset", "Target Offset", True, 2, 200)
        NewReport.Headings.Add(heading11Data)
        Dim heading12Data As New SightTableEntry(12, "Grade Correction", "Grade Correction", True, 2, 200)
        NewReport.Headings.Add(heading12Data)
        Dim heading13Data As New SightTableEntry(13, "Description", "Description", True, 2, 200)
        NewReport.Headings.Add(heading13Data)
        Call NewReport.AddtoDGV(dgvSightDistance)

    End Sub

    Private Sub btnSaveSettings_Click(sender As Object, e As EventArgs) Handles btnSaveSettings.Click
        ' The form's values must be copied into the report before SaveReport, or the edits would
        ' not be saved.
        NewReport.AddfromFrom(Me)
        Call NewReport.SaveReport()
        ' The open report form is refreshed so that it uses the settings just saved.
        AJEBclsSightDistance.frmSightReport.UpdateReport()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without copying the form into the report, so unsaved edits are dropped.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
