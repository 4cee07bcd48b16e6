' Lets the user view and edit seven urban codes kept in shared BELVETECVisualisation state. Init
' loads the saved codes into the text boxes, and Button1 writes the boxes back, saves them and
' closes the form.
Imports ardLibraries

Public Class AJEBfmVisQuickCodeSetup

    ''' <summary>
    ''' This only acts when rdoUrban is checked. Otherwise nothing is stored and the form stays
    ''' open.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If rdoUrban.Checked Then
            BELVETECVisualisation.CodeType = "Urban"
            BELVETECVisualisation.urbanEB = txtCode1.Text
            BELVETECVisualisation.urbanINV = txtCode2.Text
            BELVETECVisualisation.urbanTK = txtCode3.Text
            BELVETECVisualisation.urbanBK = txtCode4.Text
            BELVETECVisualisation.urbanFPI = txtCode5.Text
            BELVETECVisualisation.urbanFPO = txtCode6.Text
            BELVETECVisualisation.urbanBAT = txtCode7.Text

            'Save
            BELVETECVisualisation.SaveStandardUrbanCodes()

            Me.Close()

        End If
    End Sub

    Private Sub AJEBfmQuickCodeSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)

    End Sub
    ''' <summary>
    ''' Nothing on this form calls Init, so the caller must run it to fill the boxes. Otherwise
    ''' Button1 saves whatever the boxes already hold.
    ''' </summary>
    Public Sub Init()
        'Load
        BELVETECVisualisation.LoadStandardUrbanCodes()

        txtCode1.Text = BELVETECVisualisation.urbanEB
        txtCode2.Text = BELVETECVisualisation.urbanINV
        txtCode3.Text = BELVETECVisualisation.urbanTK
        txtCode4.Text = BELVETECVisualisation.urbanBK
        txtCode5.Text = BELVETECVisualisation.urbanFPI
        txtCode6.Text = BELVETECVisualisation.urbanFPO
        txtCode7.Text = BELVETECVisualisation.urbanBAT
    End Sub
End Class
