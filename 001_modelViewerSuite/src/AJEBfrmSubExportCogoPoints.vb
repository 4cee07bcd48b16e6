' Takes a list of geometry points at construction, lets the user pick a point style and a code
' set, and optionally rewrites each point's code before handing the list to the point-creation
' utility. On load it re-reads the stored point formats, styles, parameters, survey string sets,
' code sets, points and groups, then fills the two combo boxes. The edit buttons open modal
' editors and refill the matching combo afterward. The create button then closes the form, whether
' or not any points were created.
Imports ardLibraries
Imports TermReplacer

Public Class AJEBfrmSubExportCogoPoints
    ''' <summary>
    ''' Holds the list passed to the constructor by reference, not as a copy, so code rewrites in
    ''' btnCreatePoint_Click change entries of that same list.
    ''' </summary>
    Dim pointsList As List(Of ardLibraries.BELVETECGeom.point)

    Public Sub New(pointsList As List(Of ardLibraries.BELVETECGeom.point))
        InitializeComponent()
        Me.pointsList = pointsList
    End Sub


    Private Sub AJEBfrmSubExportCogoPoints_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)

        ' Each store is read again on every load from files in the configured data folder. The
        ' combos are filled only after these reads.
        BELVETECPointFileFormatManager.read()
        BELVETECCogoPointStyleManager.read(False)
        BELVETECCogoPointManager.pointParameters = pointParamIO.read
        BELVETECSurveyStringSetTableManager.read(modPublics.zdat.filePaths.datafolder + "surveyStringsSets.dat")
        BELVETECCogoPointManager.readCodeList(modPublics.zdat.filePaths.datafolder + "cogoCodeSets.dat")
        BELVETECCogoPointManager.readPoints(modPublics.zdat.filePaths.datafolder + "cogoPoints.dat", Nothing, False)
        BELVETECCogoPointManager.readPointGroups(modPublics.zdat.filePaths.datafolder + "cogoPointGroups.dat", True)

        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)

        ' An entry named "Default" is preferred when present; otherwise the combo keeps whatever
        ' text populating left.
        If cboDefaultPointStyle.Items.Contains("Default") Then
            cboDefaultPointStyle.Text = "Default"
        End If
        If cboCodeStyleTables.Items.Contains("Default") Then
            cboCodeStyleTables.Text = "Default"
        End If

        modPublics.belvetecTrans.evaluateForm(Me, True)

    End Sub


    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click
        ' The current choice is saved because the editor may rename or remove styles before the
        ' list is rebuilt.
        Dim selectPointStyle As String = cboDefaultPointStyle.Text

        Dim tool As New AJEBfrmPointStyle
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(tool)

        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)

        Try
            If cboDefaultPointStyle.Items.Contains(selectPointStyle) Then
                cboDefaultPointStyle.Text = selectPointStyle
            Else
                ' A removed style falls back to the first entry. Any exception here, such as an
                ' empty list, is ignored and leaves the text unchanged.
                cboDefaultPointStyle.Text = cboDefaultPointStyle.Items.Item(0).text
            End If
        Catch ex As Exception

        End Try


    End Sub


    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click
        Dim selectCodeSet As String = cboCodeStyleTables.Text

        Dim tool As New AJEBfrmCodeSetTable
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(tool)

        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        Try
            If cboCodeStyleTables.Items.Contains(selectCodeSet) Then
                cboCodeStyleTables.Text = selectCodeSet
            Else
                ' The same fallback applies, and any exception is swallowed here too.
                cboCodeStyleTables.Text = cboCodeStyleTables.Items.Item(0).text
            End If
        Catch ex As Exception

        End Try


    End Sub


    Private Sub btnCreatePoint_Click(sender As Object, e As EventArgs) Handles btnCreatePoint.Click
        ' An empty list or a code set name that returns Nothing skips creation, but the form still
        ' closes.
        If pointsList.Count > 0 Then
            Dim style As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cboDefaultPointStyle.Text)

            Dim codeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cboCodeStyleTables.Text)

            If Not codeSet Is Nothing Then

                ' For example, with prefix "TREE" and suffix mode on, code "12" becomes "TREE-12";
                ' with it off, every code becomes "TREE". An empty prefix leaves all codes as they
                ' were.
                If chkAddCodeSuffix.Checked Then
                    For Each point As ardLibraries.BELVETECGeom.point In pointsList
                        If txtPointCode.Text <> "" Then
                            point.code = txtPointCode.Text + "-" + point.code
                        End If
                    Next
                Else
                    For Each point As ardLibraries.BELVETECGeom.point In pointsList
                        If txtPointCode.Text <> "" Then
                            point.code = txtPointCode.Text
                        End If
                    Next
                End If

                ' This runs after prefixing, so any pipe from either source becomes a hyphen:
                ' "A|B" becomes "A-B".
                For Each point As BELVETECGeom.point In pointsList
                    If point.code.Contains("|") Then
                        point.code = point.code.Replace("|", "-")
                    End If
                Next

                BELVETECCogoPointUtilities.createPointsFromList(style, codeSet, pointsList, "", Nothing)
            End If
        End If

        Me.Close()
    End Sub
End Class
