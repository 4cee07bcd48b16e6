' A modal editor for up to four point code strings in the text boxes txtCode1 to txtCode4, opened
' for one point object. Right-clicking a box records which box it is in editingCode and shows
' ContextMenuStrip1 at the cursor. The menu handlers then rewrite only that box: they pass its
' text through returnRemovedPointParameterFromCode and append Symbol plus a parameter name. Named
' parameters come from the cogoPointParameter enum, and template parameters come from TemplateList
' through a submenu built at load. Button1 sets applied before closing, so a caller can tell a
' confirmed edit from a dismissed one.
Imports System.ComponentModel
Public Class frmEditCode
    ''' <summary>
    ''' Set only by the constructor; every menu handler does nothing when it is Nothing, so a form
    ''' built with Nothing shows the menu but never changes any text.
    ''' </summary>
    Private curPoint As BELVETECCogoPoint
    ''' <summary>
    ''' Selects the text box (1 to 4) that the menu handlers rewrite; it starts at 1, and any other
    ''' value makes every handler a no-op.
    ''' </summary>
    Dim editingCode As Integer = 1
    ''' <summary>
    ''' Holds the control the strip reports as its source each time it opens.
    ''' </summary>
    Dim sourceControl As Control
    ''' <summary>
    ''' Becomes True only through Button1, so closing the form by any other route leaves it False.
    ''' </summary>
    Public applied As Boolean = False

    ''' <summary>
    ''' Keeps the supplied point; the text boxes are not filled from it here.
    ''' </summary>
    Public Sub New(ByVal _curCogoPoint As BELVETECCogoPoint)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.curPoint = _curCogoPoint
    End Sub

    ''' <summary>
    ''' Marks the edit as accepted before closing, so applied is already True when the form's
    ''' closing events run.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        applied = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the right button opens the menu; editingCode must be set before Show so the chosen item
    ''' targets this box.
    ''' </summary>
    Private Sub txtCode1_MouseDown(sender As Object, e As MouseEventArgs) Handles txtCode1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.editingCode = 1
            ' sender is typed Object, so PointToScreen is resolved late-bound; it turns the
            ' click's client coordinates into screen coordinates for Show.
            Dim pnt As Point = sender.PointToScreen(e.Location)
            ContextMenuStrip1.Tag = sender
            ContextMenuStrip1.Show(pnt)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the parameter part of the selected code with the arc parameter; for example, with
    ''' editingCode 3 only txtCode3 is read and rewritten.
    ''' </summary>
    Private Sub ArcToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArcToolStripMenuItem.Click
        If Not curPoint Is Nothing Then
            If editingCode = 1 Then
                Dim code As String
                ' Strips any existing parameter first, so choosing arc and then line leaves the
                ' line parameter in place of the arc one rather than both, as far as this call
                ' removes the earlier suffix.
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode1.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.arc)
                txtCode1.Text = code
            End If
            If editingCode = 2 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode2.Text)
                ' Visual Basic names are case-insensitive, so Arc here and arc in the other
                ' branches refer to the same enum member.
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.Arc)
                txtCode2.Text = code
            End If
            If editingCode = 3 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode3.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.arc)
                txtCode3.Text = code
            End If
            If editingCode = 4 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode4.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.arc)
                txtCode4.Text = code
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same remove-then-append pattern as the arc handler, using the line parameter.
    ''' </summary>
    Private Sub LineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LineToolStripMenuItem.Click
        If Not curPoint Is Nothing Then
            If editingCode = 1 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode1.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.Line)
                txtCode1.Text = code
            End If
            If editingCode = 2 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode2.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.line)
                txtCode2.Text = code
            End If
            If editingCode = 3 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode3.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.line)
                txtCode3.Text = code
            End If
            If editingCode = 4 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode4.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.line)
                txtCode4.Text = code
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, appending the rectangle parameter to the selected box.
    ''' </summary>
    Private Sub RectangleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RectangleToolStripMenuItem.Click
        If Not curPoint Is Nothing Then
            If editingCode = 1 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode1.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.rectangle)
                txtCode1.Text = code
            End If
            If editingCode = 2 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode2.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.rectangle)
                txtCode2.Text = code
            End If
            If editingCode = 3 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode3.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.rectangle)
                txtCode3.Text = code
            End If
            If editingCode = 4 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode4.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.rectangle)
                txtCode4.Text = code
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, appending the surfaceExclude parameter.
    ''' </summary>
    Private Sub SurfaceExcludeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SurfaceExcludeToolStripMenuItem.Click
        If Not curPoint Is Nothing Then
            If editingCode = 1 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode1.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.surfaceExclude)
                txtCode1.Text = code
            End If
            If editingCode = 2 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode2.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.surfaceExclude)
                txtCode2.Text = code
            End If
            If editingCode = 3 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode3.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.surfaceExclude)
                txtCode3.Text = code
            End If
            If editingCode = 4 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode4.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.surfaceExclude)
                txtCode4.Text = code
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only removes the parameter part and appends nothing, leaving the bare code returned by
    ''' returnRemovedPointParameterFromCode.
    ''' </summary>
    Private Sub RemoveParameterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveParameterToolStripMenuItem.Click
        If Not curPoint Is Nothing Then
            If editingCode = 1 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode1.Text)
                txtCode1.Text = code
            End If
            If editingCode = 2 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode2.Text)
                txtCode2.Text = code
            End If
            If editingCode = 3 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode3.Text)
                txtCode3.Text = code
            End If
            If editingCode = 4 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode4.Text)
                txtCode4.Text = code
            End If
        End If
    End Sub

    Private Sub txtCode1_TextChanged(sender As Object, e As EventArgs) Handles txtCode1.TextChanged

    End Sub

    Private Sub txtCode2_TextChanged(sender As Object, e As EventArgs) Handles txtCode2.TextChanged

    End Sub

    ''' <summary>
    ''' Same as the first box's handler, but routes later menu choices to txtCode2.
    ''' </summary>
    Private Sub txtCode2_MouseDown(sender As Object, e As MouseEventArgs) Handles txtCode2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            editingCode = 2
            Dim pnt As Point = sender.PointToScreen(e.Location)
            ContextMenuStrip1.Tag = sender
            ContextMenuStrip1.Show(pnt)
        End If
    End Sub

    ''' <summary>
    ''' Appends the closedString parameter; the + operator joins these strings just as &amp; does in
    ''' the other handlers.
    ''' </summary>
    Private Sub CloseStringToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseStringToolStripMenuItem.Click
        If Not curPoint Is Nothing Then
            If editingCode = 1 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode1.Text)
                code = code + BELVETECCogoPointManager.pointParameters.Symbol + BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.closedString)
                txtCode1.Text = code
            End If
            If editingCode = 2 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode2.Text)
                code = code + BELVETECCogoPointManager.pointParameters.Symbol + BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.closedString)
                txtCode2.Text = code
            End If
            If editingCode = 3 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode3.Text)
                code = code + BELVETECCogoPointManager.pointParameters.Symbol + BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.closedString)
                txtCode3.Text = code
            End If
            If editingCode = 4 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode4.Text)
                code = code + BELVETECCogoPointManager.pointParameters.Symbol + BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.closedString)
                txtCode4.Text = code
            End If

        End If
    End Sub

    ''' <summary>
    ''' The form is handed to evaluateForm before the template submenu is added, so that call sees
    ''' only the designer-built menu items.
    ''' </summary>
    Private Sub frmEditCode_Load(sender As Object, e As EventArgs) Handles Me.Load

        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)

        ' getTemplateMenuItem returns a new item on every call, so the check is always true here.
        Dim templateMenuItem As ToolStripMenuItem = Me.getTemplateMenuItem
        If Not templateMenuItem Is Nothing Then
            ' Places Templates before the last two existing items; with seven items it goes in at
            ' index 5. Insert needs Count - 2 to be a valid index, so the strip must already hold
            ' at least two items.
            Me.ContextMenuStrip1.Items.Insert(Me.ContextMenuStrip1.Items.Count - 2, templateMenuItem)
        End If
    End Sub

    ''' <summary>
    ''' Builds a Templates item with one child per TemplateList entry. With an empty list it still
    ''' returns the item, just with no children.
    ''' </summary>
    Private Function getTemplateMenuItem() As System.Windows.Forms.ToolStripMenuItem

        Dim mnuItem As New System.Windows.Forms.ToolStripMenuItem("Templates")
        For Each kvp In BELVETECCogoPointManager.pointParameters.TemplateList

            ' The caption shows the key with its value in brackets, for example "A1 (kerb)", while
            ' only the key is later written into the code.
            Dim tsp As New System.Windows.Forms.ToolStripMenuItem(kvp.Key & " (" & kvp.Value & ")")
            ' The trailing pipe marks the item as a template for ContextMenuStrip1_Click, which
            ' finds the mark with Contains and removes it with Replace; a pipe inside a key is
            ' removed as well.
            tsp.Name = kvp.Key & "|"
            ' The template items share the strip's Click handler, so the item itself arrives as
            ' sender.
            AddHandler tsp.Click, AddressOf ContextMenuStrip1_Click
            mnuItem.DropDownItems.Add(tsp)
        Next

        Return mnuItem

    End Function

    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Same remove-then-append pattern, appending the arcByDirection parameter.
    ''' </summary>
    Private Sub Arc2ptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Arc2ptToolStripMenuItem.Click
        If Not curPoint Is Nothing Then
            If editingCode = 1 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode1.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.arcByDirection)
                txtCode1.Text = code
            End If
            If editingCode = 2 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode2.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.arcByDirection)
                txtCode2.Text = code
            End If
            If editingCode = 3 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode3.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.arcByDirection)
                txtCode3.Text = code
            End If
            If editingCode = 4 Then
                Dim code As String
                code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode4.Text)
                code += BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.arcByDirection)
                txtCode4.Text = code
            End If
        End If
    End Sub

    Private Sub menuItemClick()

    End Sub

    Private Sub ContextMenuStrip1_MouseClick(sender As Object, e As MouseEventArgs) Handles ContextMenuStrip1.MouseClick
    End Sub

    ''' <summary>
    ''' Records the control that the strip reports as its source whenever it opens.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        sourceControl = ContextMenuStrip1.SourceControl
    End Sub

    ''' <summary>
    ''' Runs both for the strip's own Click and for each template item. Only a ToolStripMenuItem
    ''' sender named with a pipe changes text.
    ''' </summary>
    Private Sub ContextMenuStrip1_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Click
        Try

            ' When the strip itself is the sender this cast throws InvalidCastException, and the
            ' empty Catch below absorbs it, so that case changes nothing.
            Dim _tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' Designer items such as the arc or line entries have no pipe in their names, so they
            ' fall through here and are left to their own handlers.
            If _tsmi.Name.Contains("|") Then
                ' Recovers the template key, for example a Name of "A1|" gives "A1", which is
                ' appended after Symbol in the same way as the named parameters.
                Dim parameterName = _tsmi.Name.Replace("|", "")
                If Not curPoint Is Nothing Then
                    If editingCode = 1 Then
                        Dim code As String
                        code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode1.Text)
                        code += BELVETECCogoPointManager.pointParameters.Symbol & parameterName
                        txtCode1.Text = code
                    End If
                    If editingCode = 2 Then
                        Dim code As String
                        code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode2.Text)
                        code += BELVETECCogoPointManager.pointParameters.Symbol & parameterName
                        txtCode2.Text = code
                    End If
                    If editingCode = 3 Then
                        Dim code As String
                        code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode3.Text)
                        code += BELVETECCogoPointManager.pointParameters.Symbol & parameterName
                        txtCode3.Text = code
                    End If
                    If editingCode = 4 Then
                        Dim code As String
                        code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(txtCode4.Text)
                        code += BELVETECCogoPointManager.pointParameters.Symbol & parameterName
                        txtCode4.Text = code
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A right-click on the open menu shows the sender's runtime type name in a message box.
    ''' </summary>
    Private Sub ContextMenuStrip1_MouseDown(sender As Object, e As MouseEventArgs) Handles ContextMenuStrip1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MsgBox(sender.GetType.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Routes later menu choices to txtCode3.
    ''' </summary>
    Private Sub txtCode3_MouseDown(sender As Object, e As MouseEventArgs) Handles txtCode3.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.editingCode = 3
            Dim pnt As Point = sender.PointToScreen(e.Location)
            ContextMenuStrip1.Tag = sender
            ContextMenuStrip1.Show(pnt)
        End If
    End Sub

    ''' <summary>
    ''' Routes later menu choices to txtCode4; the menu is shown by hand here, so editingCode keeps
    ''' its last value if the strip opens by another route.
    ''' </summary>
    Private Sub txtCode4_MouseDown(sender As Object, e As MouseEventArgs) Handles txtCode4.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.editingCode = 4
            Dim pnt As Point = sender.PointToScreen(e.Location)
            ContextMenuStrip1.Tag = sender
            ContextMenuStrip1.Show(pnt)
        End If
    End Sub
End Class
