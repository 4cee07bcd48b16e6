' Shows the CAD files held by BELVETECVisCADManager in a grid, one row per file with its name and
' a show checkbox. On load the stored list is read and copied into the grid. Add and remove edit
' the list and refill the grid. Closing copies each checkbox back by row index, writes the list,
' and unloads then reloads CAD into the model that modelType selects.
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.Runtime
Imports TermReplacer
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports ardLibraries

Public Class AJEBfrmVisManageCAD

    ''' <summary>
    ''' Set by the constructor and defaulting to modelViewer; the close handler uses it to pick
    ''' which model is rebuilt.
    ''' </summary>
    Private modelType As BELVETECEnums.eyeshotModelType

    Public Sub New(Optional ByVal modelType As BELVETECEnums.eyeshotModelType = BELVETECEnums.eyeshotModelType.modelViewer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.modelType = modelType

    End Sub

    Private Sub AJEBfrmVisManageCAD_Load(sender As Object, e As EventArgs) Handles Me.Load

        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)

        'translations
        belvetecTrans.evaluateForm(Me)

        'read CAD Files
        BELVETECVisCADManager.read()
        ' Must follow read(), because the grid is filled from cadList.
        loadCADList()

    End Sub

    Private Sub loadCADList()

        ' Refilling from scratch keeps row i matched to cadList(i), which btnClose_Click depends
        ' on.
        dgvCADList.Rows.Clear()
        For Each cadFile As BELVETECVisCADFile In BELVETECVisCADManager.cadList

            dgvCADList.Rows.Add("Blank")
            Dim newRow = dgvCADList.Rows(dgvCADList.RowCount - 1)
            newRow.Cells(0).Value = cadFile.fileName
            newRow.Cells(1).Value = cadFile.show

        Next

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        'set display
        For i As Integer = 0 To dgvCADList.Rows.Count - 1
            Try
                ' A Runtime.Exception here is caught and only that row's show value is left
                ' unchanged.
                BELVETECVisCADManager.cadList(i).show = dgvCADList.Rows(i).Cells(1).Value
            Catch ex As Autodesk.AutoCAD.Runtime.Exception

            End Try
        Next

        'write changes
        BELVETECVisCADManager.write()

        'invoke rebuild of model
        If modelType = BELVETECEnums.eyeshotModelType.modelViewer Then
            BELVETECVisCADManager.unLoad(BELVETECVisualisation.visform.eyeVisualisation)
            ' With no rows nothing is reloaded; the visualisation form is refreshed instead so it
            ' redraws without CAD.
            If dgvCADList.Rows.Count > 0 Then
                BELVETECVisCADManager.load(BELVETECVisualisation.visform.eyeVisualisation)
            Else
                BELVETECVisualisation.visform.Refresh(False)
            End If
        Else
            BELVETECVisCADManager.unLoad(BELVETECViewerSession.curViewer.Model1)
            If dgvCADList.Rows.Count > 0 Then
                BELVETECVisCADManager.load(BELVETECViewerSession.curViewer.Model1)
            End If
        End If

        Me.Close()

    End Sub

    Private Sub btnRemoveCADFile_Click(sender As Object, e As EventArgs) Handles btnRemoveCADFile.Click

        ' Only the first selected row is acted on.
        If dgvCADList.SelectedRows.Count = 0 Then Exit Sub

        Dim result As Integer = MessageBox.Show("Are you sure you want to remove CAD file: " & dgvCADList.SelectedRows(0).Cells(0).Value & "?", "Remove CAD File", MessageBoxButtons.YesNo)

        If result = DialogResult.Yes Then

            BELVETECVisCADManager.removeCADFile(dgvCADList.SelectedRows(0).Cells(0).Value)
            loadCADList()

        End If

    End Sub

    Private Sub btnAddCurrentDWG_Click(sender As Object, e As EventArgs) Handles btnAddCurrentDWG.Click

        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim dwgFileName As String = db.Filename

        ' A drawing whose file name is already listed is not added again. A new entry starts
        ' visible and is saved only when the dialog is closed.
        If BELVETECVisCADManager.cadFileNameExists(dwgFileName) = False Then

            Dim newFile As New BELVETECVisCADFile(dwgFileName, True)
            BELVETECVisCADManager.cadList.Add(newFile)

            loadCADList()

        End If

    End Sub

End Class
