' Edits the ordered list of named point properties held by a point style, using a list box of
' names and a PropertyGrid bound to the selected property. Construction stores the style, calls
' loadData to append any missing core properties, then mirrors the property names into the shared
' tempPropertyList and the list box. Selecting a name sets curPointProperty and shows it in the
' grid; add, delete, reorder and file-open handlers change curPointStyle.PropertyList and then
' call updatePropertyList so both name lists match it again. The list name lives in
' curPointStyle.propertyListName, kept in step by the text box's TextChanged handler.
Imports System.ComponentModel
Imports ardLibraries.modPublics

Public Class AJEBfrmPointPropertyList

    ''' <summary>
    ''' Property shown in the grid; the selection handler sets it, and the move buttons rely on it
    ''' being the selected list box entry.
    ''' </summary>
    Public curPointProperty As BELVETECCogoPointTypes.pointProperty
    Public curPointStyle As BELVETECCogoPointStyle
    ''' <summary>
    ''' Folder for the Save and Open icons; the Load handler loads them from here by file name.
    ''' </summary>
    Dim ImagePath As String = zdat.filePaths.commonFolder & "Visualisation/Ribbon/"

    Sub New(curPointStyle As BELVETECCogoPointStyle)

        ' This call is required by the designer.
        InitializeComponent()
        Me.curPointStyle = curPointStyle
        loadData()
        refreshTempPropertyList()
        updatePropertyList()
        If Not curPointStyle Is Nothing Then
            ' Setting Text raises TextChanged, which writes the same name back to the style; an
            ' empty name is then replaced by "Default" on both sides.
            txtListName.Text = curPointStyle.propertyListName
            If txtListName.Text = "" Then
                curPointStyle.propertyListName = "Default"
                txtListName.Text = "Default"
            End If
        End If


    End Sub

    ''' <summary>
    ''' Ensures the style holds the seven core properties, Point Number, X, Y, Elevation, Code,
    ''' Scale and Rotation, matched by exact name. Missing ones are appended in that fixed order
    ''' after the existing entries. Example: a list holding only X and Y gets Point Number,
    ''' Elevation, Code, Scale and Rotation added, in that order. Does nothing when curPointStyle is
    ''' Nothing.
    ''' </summary>
    Private Sub loadData()

        Dim hasx As Boolean = False
        Dim hasy As Boolean = False
        Dim hasz As Boolean = False
        Dim hascode As Boolean = False
        Dim hasNumber As Boolean = False
        Dim hasScale As Boolean = False
        Dim hasRotation As Boolean = False
        Dim update As Boolean = False

        'Load curPointStyle Data
        If Not curPointStyle Is Nothing Then
            ' The list box is filled straight from the style here; when something is added below
            ' it is rebuilt again.
            lstPropertyList.Items.Clear()
            For Each prop In curPointStyle.PropertyList
                lstPropertyList.Items.Add(prop.propertyName)
                If prop.propertyName = "X" Then hasx = True
                If prop.propertyName = "Y" Then hasy = True
                If prop.propertyName = "Elevation" Then hasz = True
                If prop.propertyName = "Code" Then hascode = True
                If prop.propertyName = "Point Number" Then hasNumber = True
                If prop.propertyName = "Scale" Then hasScale = True
                If prop.propertyName = "Rotation" Then hasRotation = True
            Next

            If Not hasNumber Then
                curPointProperty = New BELVETECCogoPointTypes.pointProperty("Point Number", "", "1", False, 1, "None", "None", "None", "", "", "", "", "Point Number")
                curPointStyle.PropertyList.Add(curPointProperty)
                update = True
            End If

            If Not hasx Then
                curPointProperty = New BELVETECCogoPointTypes.pointProperty("X", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "X")
                curPointStyle.PropertyList.Add(curPointProperty)
                update = True
            End If

            If Not hasy Then
                curPointProperty = New BELVETECCogoPointTypes.pointProperty("Y", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Y")
                curPointStyle.PropertyList.Add(curPointProperty)
                update = True
            End If


            If Not hasz Then
                curPointProperty = New BELVETECCogoPointTypes.pointProperty("Elevation", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Elevation")
                curPointStyle.PropertyList.Add(curPointProperty)
                update = True
            End If

            If Not hascode Then
                curPointProperty = New BELVETECCogoPointTypes.pointProperty("Code", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Code")
                curPointStyle.PropertyList.Add(curPointProperty)
                update = True
            End If

            If Not hasScale Then
                ' Scale and Rotation get "1" and "0" as their second argument and an empty last
                ' argument, where the other core entries repeat their name.
                curPointProperty = New BELVETECCogoPointTypes.pointProperty("Scale", "1", ".001", False, 1, "None", "None", "None", "", "", "", "", "")
                curPointStyle.PropertyList.Add(curPointProperty)
                update = True
            End If

            If Not hasRotation Then
                curPointProperty = New BELVETECCogoPointTypes.pointProperty("Rotation", "0", ".001", False, 1, "None", "None", "None", "", "", "", "", "")
                curPointStyle.PropertyList.Add(curPointProperty)
                update = True
            End If


            'Update if a property has been added
            If update Then
                ' Rebuilds the list box and tempPropertyList so the appended core entries show up.
                updatePropertyList()
            End If

            ' Setting index 0 throws on an empty list; the empty Catch ignores that.
            Try
                lstPropertyList.SelectedIndex = 0
            Catch ex As Exception
            End Try

        End If
    End Sub


    ''' <summary>
    ''' Adds a user-named property with the same defaults as the core ones. InputBox returns an
    ''' empty string on cancel, so cancelling adds nothing. A name already in the list is ignored
    ''' without a message.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click

        Dim basicProp As Boolean

        Dim defaultName As String = InputBox("Please specify a name for the new Property: ", "Point Property", "")

        If Not defaultName = "" Then
            basicProp = True

            For Each prop In curPointStyle.PropertyList
                If prop.propertyName = defaultName Then basicProp = False
            Next
            If basicProp Then
                curPointProperty = New BELVETECCogoPointTypes.pointProperty(defaultName, "", ".001", False, 1, "None", "None", "None", "", "", "", "", defaultName)
                ' The new property is shown in the grid right away, before the list box is
                ' rebuilt.
                PropertyGrid1.SelectedObject = curPointProperty
                curPointStyle.PropertyList.Add(curPointProperty)
                updatePropertyList()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the list box and the shared tempPropertyList from curPointStyle.PropertyList in one
    ''' pass, so both keep its order. Clearing the items also drops the list box selection.
    ''' </summary>
    Private Sub updatePropertyList()

        lstPropertyList.Items.Clear()
        BELVETECCogoPointTypes.tempPropertyList.Clear()
        For Each prop In curPointStyle.PropertyList
            lstPropertyList.Items.Add(prop.propertyName)
            BELVETECCogoPointTypes.tempPropertyList.Add(prop.propertyName)
        Next

    End Sub

    ''' <summary>
    ''' Fills a grid combo cell with seven precision choices, from "1" down to ".000001", each one
    ''' decimal place finer than the last.
    ''' </summary>
    Private Sub addPrecisionList(ByVal precisionCombo As DataGridViewComboBoxCell)

        precisionCombo.Items.Add("1")
        precisionCombo.Items.Add(".1")
        precisionCombo.Items.Add(".01")
        precisionCombo.Items.Add(".001")
        precisionCombo.Items.Add(".0001")
        precisionCombo.Items.Add(".00001")
        precisionCombo.Items.Add(".000001")

    End Sub

    ''' <summary>
    ''' Returns the column 0 value of every grid row, in row order.
    ''' </summary>
    Function returnPropertyList() As List(Of String)

        Dim propList As New List(Of String)

        For Each row In dgvPropertyList.Rows
            propList.Add(row.Cells(0).Value)
        Next

        Return propList

    End Function
    ''' <summary>
    ''' For each grid row, rebuilds the column 5 combo as "None" followed by every column 0 name.
    ''' The old value is read first and set again afterwards because clearing the items would leave
    ''' it with no matching entry. Empty old values are not restored.
    ''' </summary>
    Public Sub updateAllPropertyComboLists()
        Dim propList = returnPropertyList()
        For Each row In dgvPropertyList.Rows
            Dim val As String = row.Cells(5).value
            Dim cbl As DataGridViewComboBoxCell = row.Cells(5)
            cbl.Items.Clear()
            cbl.Items.Add("None")
            For Each prop In propList
                cbl.Items.Add(prop)
            Next
            If val <> "" Then cbl.Value = val
        Next

    End Sub

    ''' <summary>
    ''' Mirrors the property names into the shared tempPropertyList without touching the list box.
    ''' </summary>
    Private Sub refreshTempPropertyList()
        BELVETECCogoPointTypes.tempPropertyList.Clear()
        For Each prop In curPointStyle.PropertyList
            BELVETECCogoPointTypes.tempPropertyList.Add(prop.propertyName)
        Next
    End Sub

    Private Sub AJEBfrmPointPropertyList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Makes it so property grid can only see parameters
        PropertyGrid1.BrowsableAttributes = New AttributeCollection(New Attribute() {New CategoryAttribute("Parameters")})
        ' Image.FromFile throws if an icon file is missing from ImagePath.
        btnSave.Image = System.Drawing.Image.FromFile(ImagePath & "Save.ico")
        btnOpen.Image = System.Drawing.Image.FromFile(ImagePath & "Open.ico")

        cboKnownProperty.Items.Clear()
        ' Sets the starting text before any items exist; "Alignment" matches an entry added below.
        cboKnownProperty.Text = "Alignment"
        cboKnownProperty.Items.Add("Elevation2")
        cboKnownProperty.Items.Add("Alignment")
        cboKnownProperty.Items.Add("Chainage")
        cboKnownProperty.Items.Add("Offset")
        cboKnownProperty.Items.Add("String")
        cboKnownProperty.Items.Add("Surface")
        cboKnownProperty.Items.Add("String Code")
        cboKnownProperty.Items.Add("Formatted (First) Code")
        cboKnownProperty.Items.Add("Second Code")
        cboKnownProperty.Items.Add("Third Code")
        cboKnownProperty.Items.Add("Fourth Code")

        cboKnownProperty.Items.Add("User Scale")
        cboKnownProperty.Items.Add("User Rotation")

        cboKnownProperty.Items.Add("First Code String Number")
        cboKnownProperty.Items.Add("Second Code String Number")
        cboKnownProperty.Items.Add("Third Code String Number")
        cboKnownProperty.Items.Add("Fourth Code String Number")
        cboKnownProperty.Items.Add("Code Crossfall")

        cboKnownProperty.Items.Add("VCLength")
        cboKnownProperty.Items.Add("Style")
        cboKnownProperty.Items.Add("Format")

        cboKnownProperty.Items.Add("Reference Chainage")
        cboKnownProperty.Items.Add("Reference Grade")
        cboKnownProperty.Items.Add("Added Level")

        ' The list box height of 227 is scaled for the current DPI before the button images are
        ' rescaled.
        lstPropertyList.Height = ardLibraries.AJEBDPIScaling.ScaleValue(227)
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)

        belvetecTrans.evaluateForm(Me)

    End Sub

    ''' <summary>
    ''' Saves only when the list has a name. FileName is cleared first, so a cancelled dialog leaves
    ''' it empty and nothing is written. Any exception from the dialog or the save is caught and
    ''' discarded.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If Not txtListName.Text = "" Then
            Try

                SaveFileDialog1.FileName = ""
                SaveFileDialog1.Filter = "Point Property List Files|*.ppl"
                SaveFileDialog1.ShowDialog()
                If Not curPointStyle Is Nothing Then
                    If SaveFileDialog1.FileName <> "" Then
                        BELVETECCogoPointUtilities.savePointPropertyList(SaveFileDialog1.FileName, curPointStyle.PropertyList, txtListName.Text)
                    End If
                End If
            Catch ex As Exception
            End Try
        Else
            MsgBox("Please name the Property List before saving.")
        End If

    End Sub

    ''' <summary>
    ''' Loads a saved list into the current style. FileName is cleared first, and a cancelled dialog
    ''' leaves no existing file, so the File.Exists check also covers cancel.
    ''' </summary>
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click

        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Point Property List Files|*.ppl"
        OpenFileDialog1.ShowDialog()
        If Not curPointStyle Is Nothing Then
            If IO.File.Exists(OpenFileDialog1.FileName) Then
                BELVETECCogoPointUtilities.loadPointPropertyList(OpenFileDialog1.FileName, curPointStyle.PropertyList, curPointStyle.propertyListName)
                ' Re-runs loadData so a loaded list missing any core property gets it back, and
                ' the list box is refilled.
                loadData()
                If Not curPointStyle Is Nothing Then txtListName.Text = curPointStyle.propertyListName
            End If
        End If

    End Sub

    ''' <summary>
    ''' With no selection, SelectedItem is Nothing and ToString throws; the outer Catch turns that
    ''' into doing nothing.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Try
            ' Names in coreProperties cannot be removed.
            If BELVETECCogoPointTypes.coreProperties.Contains(lstPropertyList.SelectedItem.ToString) Then
                MsgBox("You cannot delete a core property.")
                Exit Sub
            End If
            Dim res As Integer = MessageBox.Show("Are you sure you want to delete " & lstPropertyList.SelectedItem.ToString & "?", "Delete Property", MessageBoxButtons.YesNo)
            If res = DialogResult.Yes Then
                ' The property is found by its name, so names are expected to be unique, which the
                ' add handlers keep.
                Dim tempProperty = curPointStyle.returnProperty(lstPropertyList.SelectedItem.ToString)
                curPointStyle.propertyList.Remove(tempProperty)
                updatePropertyList()
                Try
                    lstPropertyList.SelectedIndex = 0
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Setting ThrowException to False suppresses grid cell value errors, for example a combo value
    ''' missing from its items.
    ''' </summary>
    Private Sub dgvPropertyList_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgvPropertyList.DataError
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' The form closes only when the list has a name.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If txtListName.Text = "" Then
            MsgBox("Please name the Property List.")
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the name lists so a rename made in the grid shows in the list box and
    ''' tempPropertyList.
    ''' </summary>
    Private Sub PropertyGrid1_PropertyValueChanged(s As Object, e As PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        updatePropertyList()
    End Sub

    ''' <summary>
    ''' Looks up the selected name in the style and shows that property in the grid. Errors such as
    ''' an empty selection are ignored.
    ''' </summary>
    Private Sub lstPropertyList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPropertyList.SelectedIndexChanged
        Try
            curPointProperty = curPointStyle.returnProperty(lstPropertyList.SelectedItem.ToString)
            If Not curPointProperty Is Nothing Then
                PropertyGrid1.SelectedObject = curPointProperty
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtListName_TextChanged(sender As Object, e As EventArgs) Handles txtListName.TextChanged
        If Not curPointStyle Is Nothing Then
            curPointStyle.propertyListName = txtListName.Text
        End If
    End Sub

    Private Sub PropertyGrid1_Click(sender As Object, e As EventArgs) Handles PropertyGrid1.Click

    End Sub

    ''' <summary>
    ''' Same as btnAdd, except the name comes from the known-property combo text, which can also be
    ''' typed freely.
    ''' </summary>
    Private Sub btnAddKnownProperty_Click(sender As Object, e As EventArgs) Handles btnAddKnownProperty.Click

        Dim defaultName As String = cboKnownProperty.Text
        Dim basicProp As Boolean = True

        For Each prop In curPointStyle.PropertyList
            If prop.propertyName = defaultName Then basicProp = False
        Next
        If basicProp Then
            curPointProperty = New BELVETECCogoPointTypes.pointProperty(defaultName, "", ".001", False, 1, "None", "None", "None", "", "", "", "", defaultName)
            PropertyGrid1.SelectedObject = curPointProperty
            curPointStyle.PropertyList.Add(curPointProperty)
            updatePropertyList()
        End If
    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub

    ''' <summary>
    ''' Moves the selected property up one place. The model list gets the property inserted at low,
    ''' which pushes the original to high+1, where it is removed. Example: A,B,C with B selected
    ''' (index 1) becomes B,A,B,C and then B,A,C. updatePropertyList then rebuilds the list box from
    ''' that order.
    ''' </summary>
    Private Sub btnUp2_Click(sender As Object, e As EventArgs) Handles btnUp2.Click
        Try
            If lstPropertyList.SelectedIndex > 0 Then
                Dim high As Integer = lstPropertyList.SelectedIndex, low As Integer = lstPropertyList.SelectedIndex - 1
                lstPropertyList.Items.Insert(low, lstPropertyList.SelectedItem)
                curPointStyle.propertyList.Insert(low, curPointProperty)
                lstPropertyList.Items.RemoveAt(lstPropertyList.SelectedIndex)
                curPointStyle.propertyList.RemoveAt(high + 1)
                lstPropertyList.SelectedIndex = low
                updatePropertyList()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected property down one place. The copy is inserted at index+2, after the next
    ''' entry, so the original at low keeps its index and is removed there. Example: A,B,C with B
    ''' selected (index 1) becomes A,B,C,B and then A,C,B. The last entry fails the bounds check and
    ''' stays put.
    ''' </summary>
    Private Sub btnDown2_Click(sender As Object, e As EventArgs) Handles btnDown2.Click
        Try
            If lstPropertyList.SelectedIndex < lstPropertyList.Items.Count - 1 Then
                Dim low As Integer = lstPropertyList.SelectedIndex, high As Integer = lstPropertyList.SelectedIndex + 2
                lstPropertyList.Items.Insert(high, lstPropertyList.SelectedItem)
                curPointStyle.propertyList.Insert(high, curPointProperty)
                lstPropertyList.Items.RemoveAt(lstPropertyList.SelectedIndex)
                curPointStyle.propertyList.RemoveAt(low)
                lstPropertyList.SelectedIndex = high - 1
                updatePropertyList()
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
