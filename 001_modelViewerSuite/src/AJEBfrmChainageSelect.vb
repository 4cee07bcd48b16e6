' Dialog for choosing either one chainage or a start and end chainage range along a named
' alignment. The constructor enables the group that matches the requested pick type. The pick
' buttons fill the text boxes by picking on screen. Apply pulls an out-of-range start or end back
' to the alignment's limits, then closes the form.
Imports ardLibraries
Imports LANTERIXApi

Public Class AJEBfrmChainageSelect
    Public alignment As String
    Public type As BELVETECEnums.pickChainageType
    Public Sub New(alignment As String, type As BELVETECEnums.pickChainageType)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If type = BELVETECEnums.pickChainageType.singleChainage Then
            grpChainageRange.Enabled = False
            grpSingleChainage.Enabled = True
        End If

        If type = BELVETECEnums.pickChainageType.chainageRange Then
            grpChainageRange.Enabled = True
            grpSingleChainage.Enabled = False
        End If

        ' This range variant matches the plain range case, but it also disables the interval box.
        If type = BELVETECEnums.pickChainageType.chainageRangeNoInterval Then
            grpChainageRange.Enabled = True
            grpSingleChainage.Enabled = False
            txtInterval.Enabled = False
        End If

        Me.alignment = alignment
    End Sub

    Private Sub AJEBfrmChainageSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)

        ''apply tranlations
        belvetecTrans.evaluateForm(Me)
    End Sub

    Private Sub btnPick1_Click(sender As Object, e As EventArgs) Handles btnPick1.Click
        ' Whatever the on-screen pick returns replaces the current text; the other two pick
        ' buttons follow the same pattern.
        txtSingleChainage.Text = onScreenPick.pickChainage(alignment, "Select chainage: " & vbNewLine)
    End Sub

    Private Sub btnPick2_Click(sender As Object, e As EventArgs) Handles btnPick2.Click
        txtStartChainage.Text = onScreenPick.pickChainage(alignment, "Select chainage: " & vbNewLine)
    End Sub

    Private Sub btnPick3_Click(sender As Object, e As EventArgs) Handles btnPick3.Click
        txtEndChainage.Text = onScreenPick.pickChainage(alignment, "Select chainage: " & vbNewLine)
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Try
            ' With an empty alignment name, no limits are looked up and both values stay as typed.
            If alignment <> "" Then
                If txtEndChainage.Text > Alignments.returnEndChainage(alignment) Then
                    txtEndChainage.Text = Alignments.returnEndChainage(alignment)
                End If
                If txtStartChainage.Text < Alignments.returnStartChainage(alignment) Then
                    txtStartChainage.Text = Alignments.returnStartChainage(alignment)
                End If
            End If
        Catch ex As Exception

        End Try

        Me.Close()
    End Sub
End Class
