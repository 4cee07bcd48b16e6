' Pushes the settings on this panel onto whichever model entity the viewer session has selected,
' then redraws the model. Each editing handler follows the same path: it casts the selected
' entity's data to a certificate, looks up the region or linear breakline by its Guid in the
' current sub-model, and writes control values onto that object. It then marks the owning string
' for redraw and calls Draw followed by ReSelectSessionSelectedEntity. All handlers share state
' only through the static session object. The two close buttons collapse the viewer's split panel.
Imports AutoCADApp = Autodesk.AutoCAD.ApplicationServices.Application
Public Class AJEBfrmSubgradeEditorPanels
    Private Sub btnSBApplyToSection_Click(sender As Object, e As EventArgs) Handles btnSBApplyToSection.Click

        ' If EntityData is Nothing, the cast yields Nothing and the handler does nothing; data of
        ' an unrelated type makes CType throw instead.
        Dim entCert As BELVETECEntityCertificate = CType(BELVETECViewerSession.selectedEnt.EntityData, BELVETECEntityCertificate)
        If entCert IsNot Nothing = True Then
            Dim subRegion As BELVETECSubRegion = BELVETECViewerSession.curSubModel.GetRegion(entCert.Guid)
            subRegion.IsBottomBreaklineOmitted = chkSBOmitBottomBreakLine.Checked
            subRegion.IsTopBreaklineOmitted = chkSBOmitTopBreakline.Checked
            subRegion.IsSplitsBreaklines = chkCreateSplit.Checked
            Dim subString As BELVETECSubString = BELVETECViewerSession.curSubModel.GetString(subRegion.ParentSection.StringName)
            ' Passing the section's own chainage as both start and end limits the edit to this one
            ' section; for example, chainage 120.0 gives the range 120.0 to 120.0.
            subString.EditRegionsOverRange(subRegion.ParentSection.Chainage, subRegion.ParentSection.Chainage, subRegion)
            subString.RequiresRedraw = True
            ' Every editing handler here calls Draw first and then ReSelectSessionSelectedEntity,
            ' in that order.
            BELVETECViewerSession.curSubModel.Draw(False, False)
            BELVETECViewerSession.curSubModel.ReSelectSessionSelectedEntity()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the single-section apply, this handler copies only the two omit flags onto the region
    ''' and leaves IsSplitsBreaklines as it was.
    ''' </summary>
    Private Sub btnSBApplyOverRange_Click(sender As Object, e As EventArgs) Handles btnSBApplyOverRange.Click

        Dim entCert As BELVETECEntityCertificate = CType(BELVETECViewerSession.selectedEnt.EntityData, BELVETECEntityCertificate)
        If entCert IsNot Nothing = True Then
            Dim subRegion As BELVETECSubRegion = BELVETECViewerSession.curSubModel.GetRegion(entCert.Guid)
            subRegion.IsBottomBreaklineOmitted = chkSBOmitBottomBreakLine.Checked
            subRegion.IsTopBreaklineOmitted = chkSBOmitTopBreakline.Checked
            Dim subString As BELVETECSubString = BELVETECViewerSession.curSubModel.GetString(subRegion.ParentSection.StringName)
            subString.RequiresRedraw = True
            'apply region parameters to range
            Dim liRanger As New AJEBfrmApplyOverChainageRange(subRegion.ParentSection.StringName, CType(subRegion.ParentSection.Chainage, String))
            AutoCADApp.ShowModalDialog(liRanger)
            ' The dialog's text boxes are read only after the modal dialog closes, and both must
            ' convert to Double. For example, "100" and "250" edit regions from chainage 100 to
            ' 250 using this region as the template.
            subString.EditRegionsOverRange(CType(liRanger.txtStartChainage.Text, Double), CType(liRanger.txtEndChainage.Text, Double), subRegion)

            BELVETECViewerSession.curSubModel.Draw(False, False)
            BELVETECViewerSession.curSubModel.ReSelectSessionSelectedEntity()
        End If

    End Sub

    Private Sub btnLBApply_Click(sender As Object, e As EventArgs) Handles btnLBApply.Click

        Dim entCert As BELVETECEntityCertificate = CType(BELVETECViewerSession.selectedEnt.EntityData, BELVETECEntityCertificate)
        If entCert IsNot Nothing = True Then
            ' Returns Nothing when the Guid is not a linear breakline, for example when a region
            ' is selected, and then nothing is changed.
            Dim subBL As BELVETECSubBreakline = BELVETECViewerSession.curSubModel.GetLinearSubBreakline(entCert.Guid)
            If subBL IsNot Nothing = True Then
                ' The owning string is found from the certificate's ParentString rather than from
                ' the breakline itself.
                Dim subString As BELVETECSubString = BELVETECViewerSession.curSubModel.GetString(entCert.ParentString)
                subString.RequiresRedraw = True
                subBL.IsOmitted = chkLBOmitted.Checked
                subBL.IsResovesToSurface = chkLBResolveToSurface.Checked
                ' Cut and fill resolution each take a surface name, a slope and a depth offset;
                ' the four numeric text boxes must convert to Double.
                subBL.CutSurfaceResolve.SurfaceName = cboLBCutSurface.Text
                subBL.CutSurfaceResolve.SlopeToSurface = CType(txtLBCutGradeToSurface.Text, Double)
                subBL.CutSurfaceResolve.DepthOffset = CType(txtLBCutDepthOffset.Text, Double)
                subBL.FillSurfaceResolve.SurfaceName = cboLBFillSurface.Text
                subBL.FillSurfaceResolve.SlopeToSurface = CType(txtLBFillGradeToSurface.Text, Double)
                subBL.FillSurfaceResolve.DepthOffset = CType(txtLBFillDepthOffset.Text, Double)

                BELVETECViewerSession.curSubModel.Draw(False, False)
                BELVETECViewerSession.curSubModel.ReSelectSessionSelectedEntity()
            End If
        End If

    End Sub

    Private Sub btnClosePanel_Click(sender As Object, e As EventArgs) Handles btnClosePanel.Click

        ' Both close buttons collapse Panel1 of the viewer's SplitContainer2 in the same way.
        BELVETECViewerSession.curViewer.SplitContainer2.Panel1Collapsed = True

    End Sub

    Private Sub btnClosePanel2_Click(sender As Object, e As EventArgs) Handles btnClosePanel2.Click
        BELVETECViewerSession.curViewer.SplitContainer2.Panel1Collapsed = True
    End Sub

    Private Sub btnUserBreaklines_Click(sender As Object, e As EventArgs) Handles btnUserBreaklines.Click

        Dim entCert As BELVETECEntityCertificate = CType(BELVETECViewerSession.selectedEnt.EntityData, BELVETECEntityCertificate)
        If entCert IsNot Nothing = True Then
            Dim subBL As BELVETECSubBreakline = BELVETECViewerSession.curSubModel.GetLinearSubBreakline(entCert.Guid)
            If subBL IsNot Nothing = True Then
                Dim subString As BELVETECSubString = BELVETECViewerSession.curSubModel.GetString(entCert.ParentString)
                subString.RequiresRedraw = True
                Dim userBL As AJEBfrmSubUserBreaklines = New AJEBfrmSubUserBreaklines(subBL)
                ' The modal dialog blocks until it is closed, so the redraw below runs after the
                ' user's breakline edits.
                AutoCADApp.ShowModalDialog(userBL)
                subBL = userBL.curSubBreakline
                BELVETECViewerSession.curSubModel.Draw(False, False)
                BELVETECViewerSession.curSubModel.ReSelectSessionSelectedEntity()
            End If
        End If
    End Sub

    Private Sub btnViewGrid_Click(sender As Object, e As EventArgs) Handles btnViewGrid.Click

        Dim entCert As BELVETECEntityCertificate = CType(BELVETECViewerSession.selectedEnt.EntityData, BELVETECEntityCertificate)
        If entCert IsNot Nothing = True Then
            Dim subBL As BELVETECSubBreakline = BELVETECViewerSession.curSubModel.GetLinearSubBreakline(entCert.Guid)
            If subBL IsNot Nothing = True Then
                Dim subDV As AJEBfrmSubBreaklineDataView = New AJEBfrmSubBreaklineDataView(subBL)
                ' The dialog is modeless, so this returns at once without a redraw, and the grid
                ' stays open beside the drawing.
                AutoCADApp.ShowModelessDialog(subDV)
            End If
        End If
    End Sub

    ''' <summary>
    ''' No initialization runs when the form loads.
    ''' </summary>
    Private Sub AJEBfrmSubgradeEditorPanels_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
