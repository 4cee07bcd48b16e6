''' <summary>
''' Holds the input panel of each conformance report. A report takes its panel (pnlXXX) from its
''' own instance of this form, shows it in the report window and reads its inputs back in
''' calculate. The Select buttons pick a CAD line or polyline and show its handle in the label
''' beside them, which is what the comparisons read.
''' </summary>
Public Class AJEBfrmConfReportPanels
    Inherits Form

    Friend cboP2P_PGList1 As New ComboBox, cboP2P_PGList2 As New ComboBox, cboP2P_AlignmentList As New ComboBox
    ''' <summary>
    ''' Starting tolerance; the two sample-rate boxes below start at 1 and 10.
    ''' </summary>
    Friend txtP2P_Tolerance As New TextBox With {.Text = "0.01"}
    Friend cboP2S_PGList1 As New ComboBox, cboP2S_SurfaceList1 As New ComboBox, cboP2S_AlignmentList1 As New ComboBox
    Friend cboP2A_PGList1 As New ComboBox, cboP2A_AlignmentList1 As New ComboBox
    Friend chkP2A_closestAlignment As New CheckBox With {.Text = "Closest alignment"}
    Friend cboP2String_PGList1 As New ComboBox, cboP2String_StringList1 As New ComboBox, cboP2String_CodeList1 As New ComboBox
    Friend cboP2Line_PGList1 As New ComboBox, cboP2Polygon_PGList1 As New ComboBox
    Friend cboP22dPoly_PGList1 As New ComboBox, cboP23dPoly_PGList1 As New ComboBox
    ''' <summary>
    ''' These labels hold the handle text of the picked entity. pickEntity changes a label only when
    ''' a pick returns a handle.
    ''' </summary>
    Friend lblLine1 As New Label, lblLine2 As New Label, lblLine3 As New Label
    Friend lblPolygon1 As New Label, lbl2dPoly1 As New Label, lbl3dPoly1 As New Label
    Friend txtLineLineSampleRate As New TextBox With {.Text = "1"}
    Friend cboA2A_Align1 As New ComboBox, cboA2A_Align2 As New ComboBox
    Friend txtAlignAlignSampleRate As New TextBox With {.Text = "10"}
    Friend cboA2AS_Align1 As New ComboBox, cboA2AS_Align2 As New ComboBox, cboSectChainageList As New ComboBox

    ''' <summary>
    ''' Each panel is built hidden inside this form. A report window that adds a panel to its own
    ''' controls takes it out of this form's Controls.
    ''' </summary>
    Friend pnlPointToPoint, pnlPointToSurface, pnlPointToAlignment, pnlPointToString, pnlPointToLine, pnlPointToPolygon,
        pnlPointTo2dPoly, pnlPointTo3dPoly, pnlLineToLine, pnlAlignToAlign, pnlAlignToAlignSection As Panel

    ''' <summary>
    ''' Selects which selection call pickEntity makes. The polygon, 2D polyline and both
    ''' line-to-line rows use polyline; only the point-to-line row uses line.
    ''' </summary>
    Private Enum pickKind
        line
        polyline
        polyline3d
    End Enum

    Public Sub New()
        ' Rows appear in the order given. A pick row is a Select button plus its handle label,
        ' held in one flow panel that fills the right cell.
        pnlPointToPoint = reportPanel({"Point group 1", cboP2P_PGList1}, {"Point group 2", cboP2P_PGList2}, {"Alignment", cboP2P_AlignmentList}, {"Tolerance", txtP2P_Tolerance})
        pnlPointToSurface = reportPanel({"Point group", cboP2S_PGList1}, {"Surface", cboP2S_SurfaceList1}, {"Alignment", cboP2S_AlignmentList1})
        pnlPointToAlignment = reportPanel({"Point group", cboP2A_PGList1}, {"Alignment", cboP2A_AlignmentList1}, {"", chkP2A_closestAlignment})
        pnlPointToString = reportPanel({"Point group", cboP2String_PGList1}, {"String", cboP2String_StringList1}, {"Code", cboP2String_CodeList1})
        pnlPointToLine = reportPanel({"Point group", cboP2Line_PGList1}, {"Line", pickRow(lblLine1, pickKind.line)})
        pnlPointToPolygon = reportPanel({"Point group", cboP2Polygon_PGList1}, {"Polygon", pickRow(lblPolygon1, pickKind.polyline)})
        pnlPointTo2dPoly = reportPanel({"Point group", cboP22dPoly_PGList1}, {"2D polyline", pickRow(lbl2dPoly1, pickKind.polyline)})
        pnlPointTo3dPoly = reportPanel({"Point group", cboP23dPoly_PGList1}, {"3D polyline", pickRow(lbl3dPoly1, pickKind.polyline3d)})
        pnlLineToLine = reportPanel({"Line 1", pickRow(lblLine2, pickKind.polyline)}, {"Line 2", pickRow(lblLine3, pickKind.polyline)}, {"Sample rate", txtLineLineSampleRate})
        pnlAlignToAlign = reportPanel({"Alignment 1", cboA2A_Align1}, {"Alignment 2", cboA2A_Align2}, {"Sample rate", txtAlignAlignSampleRate})
        pnlAlignToAlignSection = reportPanel({"Alignment 1", cboA2AS_Align1}, {"Alignment 2", cboA2AS_Align2}, {"Sections", cboSectChainageList})
    End Sub

    ''' <summary>
    ''' Each row is {caption, control}. The caption goes through CStr, and the second item must be a
    ''' Control or CType throws. Combo and text boxes are widened to 260, check boxes size to their
    ''' text, and pick rows keep their own size.
    ''' </summary>
    Private Function reportPanel(ParamArray rows As Object()()) As Panel
        Dim table As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill}
        For Each row In rows
            table.Controls.Add(New Label With {.Text = CStr(row(0)), .AutoSize = True, .Anchor = AnchorStyles.Left})
            Dim ctl As Control = CType(row(1), Control)
            If TypeOf ctl Is ComboBox OrElse TypeOf ctl Is TextBox Then ctl.Width = 260
            If TypeOf ctl Is CheckBox Then CType(ctl, CheckBox).AutoSize = True
            table.Controls.Add(ctl)
        Next
        ' Fixed at 500 by 200 and hidden until a host shows it.
        Dim panel As New Panel With {.Size = New Size(500, 200), .Visible = False}
        panel.Controls.Add(table)
        Controls.Add(panel)
        Return panel
    End Function

    Private Function pickRow(handleLabel As Label, kind As pickKind) As Control
        Dim row As New FlowLayoutPanel With {.AutoSize = True}
        Dim btnSelect As New Button With {.Text = "Select"}
        handleLabel.AutoSize = True
        handleLabel.Anchor = AnchorStyles.Left
        ' The lambda captures this label and kind, so each Select button updates only its own
        ' label.
        AddHandler btnSelect.Click, Sub() pickEntity(handleLabel, kind)
        row.Controls.Add(btnSelect)
        row.Controls.Add(handleLabel)
        Return row
    End Function

    ''' <summary>
    ''' Hides the window that shows the panel while the user picks, and keeps the old handle when
    ''' the pick is cancelled.
    ''' </summary>
    Private Sub pickEntity(handleLabel As Label, kind As pickKind)
        ' FindForm returns whichever form holds the label at the time of the pick, which is the
        ' report window once the panel has moved there. That window is hidden while the user picks
        ' in the drawing.
        Dim host As Form = handleLabel.FindForm()
        If host IsNot Nothing Then host.Hide()
        Dim polyUtils As New BELVETECPolylineUtils(False)
        ' Any exception from the selection calls is swallowed. A failed pick therefore leaves the
        ' label as it was and still reaches the cleanup below.
        Try
            Dim handle As String = Nothing
            Select Case kind
                Case pickKind.line
                    Dim curLine = polyUtils.selectLineFromDrawing("Select Line:")
                    ' The line and 3D polyline calls return entities whose Handle is turned into
                    ' text, while the polyline call returns the handle string itself. In each case
                    ' Nothing leaves handle unset.
                    If curLine IsNot Nothing Then handle = curLine.Handle.ToString
                Case pickKind.polyline
                    handle = polyUtils.selectPolylineHandleFromDrawing("Select Polyline:")
                Case pickKind.polyline3d
                    Dim curPoly = polyUtils.selectPolyline3DFromDrawing("Select 3D Polyline:")
                    If curPoly IsNot Nothing Then handle = curPoly.Handle.ToString
            End Select
            If handle IsNot Nothing Then handleLabel.Text = handle
        Catch ex As Exception
        End Try
        ' Runs after the Try whether or not the pick threw, and before the host window is shown
        ' again.
        polyUtils.closeTransaction(False)
        If host IsNot Nothing Then host.Show()
    End Sub

    ''' <summary>
    ''' Lists the section chainages of the first alignment, which the section comparison reads.
    ''' </summary>
    Public Sub updateSectionChainageList()
        ' Cleared first, so a blank first alignment leaves an empty list rather than the chainages
        ' of an earlier alignment.
        cboSectChainageList.Items.Clear()
        If cboA2AS_Align1.Text = "" Then Exit Sub
        For Each chainage As Double In LANTERIXApi.Strings.returnChainageList(cboA2AS_Align1.Text)
            cboSectChainageList.Items.Add(chainage)
        Next
        ' The first chainage is selected when the alignment has any.
        If cboSectChainageList.Items.Count > 0 Then cboSectChainageList.SelectedIndex = 0
    End Sub
End Class
