' A form for pairing each attribute of a point style's block with one of that style's property
' names. The constructor adds one grid row per block attribute, fills each row's combo column with
' the style's property names, and then selects any pairing already stored on the style. These
' steps must run in that order, because values can only be placed in combo cells that exist. On
' close, the style's match list is cleared and rebuilt from the grid rows.
Imports ardLibraries

Public Class AJEBfrmBlockAtrributeMatch
    Public curPointStyle As BELVETECCogoPointStyle

    Public Sub New(curPointStyle As BELVETECCogoPointStyle)

        Me.curPointStyle = curPointStyle
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        lblBlockName.Text = curPointStyle.blockName
        lblPropertyList.Text = curPointStyle.propertyListName
        loadBlockAttributes()
        updatePropertyCombos()
        ' This runs last so that a saved property name can land in a combo cell that already holds
        ' its list of choices.
        setSavedData()


    End Sub

    Private Sub setSavedData()
        For Each row As DataGridViewRow In dgvAttributeMatch.Rows
            Try
                Dim curComboBox As DataGridViewComboBoxCell = row.Cells(1)
                For Each blockAttProp As BELVETECCogoPointTypes.blockAttributeProperty In curPointStyle.blockAttributesMatch
                    Try
                        ' Rows are matched by the attribute name in column 0. If two stored
                        ' entries share a name, the later one wins, and an entry with an empty
                        ' property name leaves the cell untouched.
                        If row.Cells(0).Value = blockAttProp.attributeName Then
                            If blockAttProp.propertyName <> "" Then
                                row.Cells(1).Value = blockAttProp.propertyName
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next
            Catch ex As Exception

            End Try
        Next

    End Sub
    Private Sub loadBlockAttributes()
        Dim blockAttList As New List(Of BELVETECCogoPointTypes.blockAttributeProperty)
        ' An empty block name or a block that is not found leaves the grid with no rows, so
        ' closing saves an empty match list.
        If curPointStyle.blockName <> "" Then
            If AJEBCADUtilities.blockExists(curPointStyle.blockName) Then
                blockAttList = BELVETECCogoPointUtilities.returnBlockAttributes(curPointStyle.blockName)
                For Each blockAtt As BELVETECCogoPointTypes.blockAttributeProperty In blockAttList
                    dgvAttributeMatch.Rows.Add(blockAtt.attributeName)
                    Dim row As DataGridViewRow = dgvAttributeMatch.Rows(dgvAttributeMatch.RowCount - 1)
                Next
            End If
        End If
    End Sub
    Private Sub updatePropertyCombos()
        For Each row As DataGridViewRow In dgvAttributeMatch.Rows
            Dim curCombo As DataGridViewComboBoxCell = row.Cells(1)
            curCombo.Items.Clear()
            For Each pointProp As BELVETECCogoPointTypes.pointProperty In curPointStyle.propertyList
                curCombo.Items.Add(pointProp.propertyName)

            Next
        Next

    End Sub


    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Every row is written back, including rows where the user chose no property.
        curPointStyle.blockAttributesMatch.Clear()
        For Each row As DataGridViewRow In dgvAttributeMatch.Rows
            If curPointStyle IsNot Nothing Then
                curPointStyle.blockAttributesMatch.Add(New BELVETECCogoPointTypes.blockAttributeProperty(CStr(row.Cells(0).Value), CStr(row.Cells(1).Value)))
            End If
        Next
        Me.Close()
    End Sub


    Private Sub AJEBfrmBlockAtrributeMatch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)

        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub dgvAttributeMatch_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvAttributeMatch.DataError
        ' This stops the grid from throwing when a combo value is not one of its items, for
        ' example a saved property name that is no longer in the style's list.
        e.ThrowException = False
    End Sub

End Class
