' Lets the user pick a source and a target projected coordinate system, each as a category and
' then a system within it, using the DotSpatial ProjectedSystems lists. Loading fills both
' category lists, and changing a category refills its matching system list. Unless the constructor
' flag says otherwise, that refill also drops entries containing GDA2020. Closing through the
' button copies the four chosen texts into public fields and sets transformationSettingsSet, which
' callers can read after the form closes.
Imports DotSpatial.Projections
Imports ardLibraries

Public Class AJEBfrmCogoTransformationSettings
    Public cat1 As String
    Public cat2 As String
    Public system1 As String
    Public system2 As String
    ''' <summary>
    ''' Only btnClose_Click sets this True, so it stays False when the form is closed any other way.
    ''' </summary>
    Public transformationSettingsSet As Boolean = False
    Public noGDA2020Remove As Boolean = False

    ''' <summary>
    ''' Passing True keeps GDA2020 systems in both system lists.
    ''' </summary>
    Public Sub New(Optional ByVal noGDA2020Remove As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.noGDA2020Remove = noGDA2020Remove
    End Sub

    Private Sub AJEBfrmCogoTransformationSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim prj As New ProjectedSystems()
        Dim i As Integer
        For i = 0 To prj.Names.Length - 1
            cboCategory.Items.Add(prj.Names(i))
            cboCategory2.Items.Add(prj.Names(i))
            If i = 0 Then
                cboCategory.Text = prj.Names(i)
                cboCategory2.Text = prj.Names(i)
            End If
        Next

        Call belvetecTrans.evaluateForm(Me, True)
    End Sub

    'Remove all GDA2020 references
    Private Sub removeGDA2020(ByRef curCombo As ComboBox)
        If Not noGDA2020Remove Then
            ' Matches are gathered first and removed in a second loop, since removing from Items
            ' while For Each walks it would throw.
            Dim indices As New List(Of String)

            For Each item As String In curCombo.Items
                If item.Contains("GDA2020") Then
                    indices.Add(item)
                End If
            Next

            For Each item As String In indices
                curCombo.Items.Remove(item)
            Next
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        cat1 = cboCategory.Text
        system1 = cboSystem.Text
        cat2 = cboCategory2.Text
        system2 = cboSystem2.Text
        transformationSettingsSet = True
        Me.Close()
    End Sub

    Private Sub cboCategory_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCategory.SelectedIndexChanged
        Dim prj As New ProjectedSystems()
        cboSystem.Items.Clear()
        ' The system list is cleared before the Try, so if the category lookup throws, the list is
        ' left empty and the error is swallowed.
        Try
            Dim i As Integer
            For i = 0 To prj.GetCategory(cboCategory.Text).Names.Length - 1
                cboSystem.Items.Add(prj.GetCategory(cboCategory.Text).Names(i))
                If i = 0 Then cboSystem.Text = prj.GetCategory(cboCategory.Text).Names(i)
            Next

            removeGDA2020(cboSystem)
        Catch ex As Exception
            'ignore
        End Try
    End Sub

    Private Sub cboCategory2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCategory2.SelectedIndexChanged
        Dim prj As New ProjectedSystems()
        cboSystem2.Items.Clear()
        Try
            Dim i As Integer
            For i = 0 To prj.GetCategory(cboCategory2.Text).Names.Length - 1
                cboSystem2.Items.Add(prj.GetCategory(cboCategory2.Text).Names(i))
                If i = 0 Then cboSystem2.Text = prj.GetCategory(cboCategory2.Text).Names(i)
            Next

            removeGDA2020(cboSystem2)
        Catch ex As Exception
            'ignore
        End Try
    End Sub
End Class
