' Partial form that edits a BELVETECPosition, enabling its horizontal and vertical groups as the
' caller asks. The constructor stores the position and builds the controls, then fills the combos.
' If a position was given, it loads that position into the form. In group mode it hides chainage,
' vertex and pick controls.
Partial Public Class AJEBfrmPosition
    Inherits System.Windows.Forms.Form

    Dim groupMode As Boolean = False

    Public Sub New(ByVal showHorzontal As Boolean, ByVal showVertical As Boolean, ByVal curPosition As BELVETECPosition, Optional ByVal groupMode As Boolean = False, Optional ByVal surfaceOnlyReference As Boolean = False, Optional ByVal showCogoPoints As Boolean = True)

        ' formLoading stays True through InitializeComponent and populateCombos, and is cleared
        ' before loadPositionIntoForm runs.
        formLoading = True
        Me.curPosition = curPosition
        Me.groupMode = groupMode
        InitializeComponent()
        Me.surfaceOnlyReference = surfaceOnlyReference
        ' For a surface-only reference, the passed position's vertical elevation type is set to
        ' fromSurface before the position is loaded into the form.
        If surfaceOnlyReference Then
            curPosition.vertical.elevationType = BELVETECEnums.elevationReferenceType.fromSurface
        End If
        If showHorzontal Then
            grpHorizontal.Enabled = True
        Else
            grpHorizontal.Enabled = False

        End If
        If showVertical Then


            grpVertical.Enabled = True
        Else
            grpVertical.Enabled = False


        End If

        populateCombos()
        formLoading = False
        If Not curPosition Is Nothing Then
            loadPositionIntoForm()
        End If
        If groupMode Then
            setGroupMode()
        End If
        ' In group mode a "Specify location" horizontal reference becomes "Reference alignment",
        ' and changeDisplay is called to update the display for that choice.
        If groupMode And cboHoriozontalReference.Text = "Specify location" Then
            cboHoriozontalReference.Text = "Reference alignment"
            changeDisplay()
        End If

    End Sub
    Public isCancelled As Boolean = False
    Dim surfaceOnlyReference As Boolean = False
    Dim formLoading As Boolean = False


    ''' <summary>
    ''' Only changes visibility: it hides the panels' chainage combos, chainage and vertex text
    ''' boxes, pick buttons and several labels.
    ''' </summary>
    Private Sub setGroupMode()
        cboPnl2Chainage1.Visible = False
        cboPnl3Chainage1.Visible = False
        cboPnl4Chainage1.Visible = False
        cboPnl5Chainage1.Visible = False


        pnlPolyline2DtxtChainage.Visible = False
        Label27.Visible = False
        Label28.Visible = False
        Label30.Visible = False
        Label29.Visible = False
        Label51.Visible = False
        btnPnl5Pick4.Visible = False
        Button13.Visible = False
        btnPnl2Pick2.Visible = False
        btnPnl3Pick3.Visible = False
        pnlPolyline2DbtnSelChainage.Visible = False
        pnlPolyline3DtxtVertex.Visible = False
        pnlPolyline2DtxtVertex.Visible = False
        Label81.Visible = False
        Label82.Visible = False

    End Sub


End Class
