' Fills a pair of WinForms combo boxes from DotSpatial's projected coordinate systems: the first
' lists categories, the second lists the systems in the selected category.
' PopulateProjectionCombos fills and selects a category, then calls PopulateSystemsForCategory.
' That second routine can also be called alone after the category selection changes. Each routine
' restores a requested name when the list contains it, and otherwise selects the first item.
Option Explicit On
Option Infer Off

Imports System.Collections.Generic
Imports System.Windows.Forms
Imports DotSpatial.Projections

Friend Module ProjectionComboHelpers
    Public Sub PopulateProjectionCombos(cboCategory As ComboBox, cboSystem As ComboBox, Optional selectedCategory As String = Nothing, Optional selectedSystem As String = Nothing, Optional categoriesToHide As IEnumerable(Of String) = Nothing)
        ' Either combo being Nothing makes the call a silent no-op.
        If cboCategory Is Nothing OrElse cboSystem Is Nothing Then Exit Sub
        ' Paired with EndUpdate in Finally, so repainting resumes even if a DotSpatial call
        ' throws.
        cboCategory.BeginUpdate()
        cboSystem.BeginUpdate()
        Try
            cboCategory.Items.Clear()
            cboSystem.Items.Clear()
            Dim projSystems As New DotSpatial.Projections.ProjectedSystems

            Dim categories As String() = projSystems.Names
            ' Caller-supplied names match case-insensitively, and the two NAD 1983 state plane
            ' categories are always hidden as well.
            Dim hiddenCats As HashSet(Of String) = If(categoriesToHide IsNot Nothing, New HashSet(Of String)(categoriesToHide, StringComparer.OrdinalIgnoreCase), New HashSet(Of String)(StringComparer.OrdinalIgnoreCase))
            hiddenCats.Add("StatePlaneNad1983")
            hiddenCats.Add("StatePlaneNad1983Harn")
            For Each categoryName As String In categories
                If hiddenCats.Contains(categoryName) Then Continue For
                cboCategory.Items.Add(categoryName)
            Next
            ' Items.Contains compares exactly, unlike the hide filter, so a name differing in case
            ' falls back to index 0.
            If Not String.IsNullOrWhiteSpace(selectedCategory) AndAlso cboCategory.Items.Contains(selectedCategory) Then
                cboCategory.SelectedItem = selectedCategory
            ElseIf cboCategory.Items.Count > 0 Then
                cboCategory.SelectedIndex = 0
            End If
            PopulateSystemsForCategory(cboCategory, cboSystem, selectedSystem)
        Finally
            cboCategory.EndUpdate()
            cboSystem.EndUpdate()
        End Try
    End Sub

    Public Sub PopulateSystemsForCategory(cboCategory As ComboBox, cboSystem As ComboBox, Optional selectedSystem As String = Nothing)
        If cboCategory Is Nothing OrElse cboSystem Is Nothing Then Exit Sub
        ' With no category selected, the system list is left as it was, not even cleared.
        If cboCategory.SelectedItem Is Nothing Then Exit Sub
        cboSystem.BeginUpdate()
        Try
            cboSystem.Items.Clear()
            Dim projSystems As New DotSpatial.Projections.ProjectedSystems
            Dim categoryName As String = CStr(cboCategory.SelectedItem)
            Dim systems As String() = projSystems.GetCategory(categoryName).Names
            For Each systemName As String In systems
                cboSystem.Items.Add(systemName)
            Next
            If Not String.IsNullOrWhiteSpace(selectedSystem) AndAlso cboSystem.Items.Contains(selectedSystem) Then
                cboSystem.SelectedItem = selectedSystem
            ElseIf cboSystem.Items.Count > 0 Then
                cboSystem.SelectedIndex = 0
            End If
        Finally
            cboSystem.EndUpdate()
        End Try
    End Sub

End Module
