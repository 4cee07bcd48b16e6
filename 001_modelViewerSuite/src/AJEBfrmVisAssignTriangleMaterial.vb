''' <summary>
''' Dialog for choosing a model style and material group for one surface, identified by three codes,
''' with a texture preview of the chosen group. Init stores the codes and fills both combo boxes.
''' Each combo change refreshes the preview. The OK button passes the choice to
''' AJEBclsModelStyle.setMaterialGroup, and the cancel button sets cancelled before closing, so the
''' caller can read the outcome once the form closes.
''' </summary>
Public Class AJEBfrmVisAssignTriangleMaterial

    ''' <summary>
    ''' Stays False unless Button2 is clicked, so closing through Button1 leaves it False.
    ''' </summary>
    Public cancelled As Boolean = False
    Public Code1 As String
    Public Code2 As String
    Public Code3 As String
    Public SurfaceName As String

    Private Sub AJEBfrmAssignTriangleMaterial_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)

    End Sub

    ''' <summary>
    ''' Keeps the three codes for Button1_Click, then fills each combo before selecting the given
    ''' style and group, so the given text can match a loaded entry.
    ''' </summary>
    Public Sub Init(ByVal CurrentStyle As String, ByVal MaterialGroup As String, ByVal aCode1 As String, ByVal aCode2 As String, ByVal aCode3 As String, ByVal aSurfaceName As String)

        Try

            SurfaceName = aSurfaceName
            Code1 = aCode1
            Code2 = aCode2
            Code3 = aCode3

            AJEBclsModelStyle.LoadModelStyles(cboModelStyle)
            If CurrentStyle = "" Then
            Else
                cboModelStyle.Text = CurrentStyle
            End If

            cboModelStyle.Text = CurrentStyle

            lblPrimaryDesign.Text = SurfaceName

            AJEBclsModelStyle.LoadMaterialsinCombo(cboMaterialGroups)
            ' When the group is empty, the combo keeps whatever LoadMaterialsinCombo left
            ' selected.
            If MaterialGroup = "" Then
            Else
                cboMaterialGroups.Text = MaterialGroup
            End If


            '***************************************************************
            'LOAD THE PICTURE
            '****************************************************************
            Try
                ' The image path is TexturesPath plus the Material value read from
                ' MaterialGroups.xml under /MaterialGroups/<selected group>. Any failure is
                ' swallowed, so the previous image stays.
                Dim xmlFile As String = AJEBclsModelStyle.DefaultsPath & "MaterialGroups.xml"
                PictureBox1.Image = Image.FromFile(AJEBclsModelStyle.TexturesPath & XMLHelper.Read_XML_Value(xmlFile, "/MaterialGroups/" + cboMaterialGroups.Text, "Material"))
            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try

    End Sub

    Private Sub cboModelStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboModelStyle.SelectedIndexChanged

        Try
            ' Changing the style reloads the group list, and the preview below then follows
            ' whatever group the combo now shows.
            AJEBclsModelStyle.LoadMaterialsinCombo(cboMaterialGroups)
        Catch ex As Exception

        End Try

        '***************************************************************
        'LOAD THE PICTURE
        '****************************************************************
        Try
            Dim xmlFile As String = AJEBclsModelStyle.DefaultsPath & "MaterialGroups.xml"
            PictureBox1.Image = Image.FromFile(AJEBclsModelStyle.TexturesPath & XMLHelper.Read_XML_Value(xmlFile, "/MaterialGroups/" + cboMaterialGroups.Text, "Material"))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        cancelled = True
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Try
            ' Errors here are ignored, and the form still closes, with cancelled left False.
            AJEBclsModelStyle.setMaterialGroup(cboModelStyle.Text, Code1, Code2, Code3, cboMaterialGroups.Text, chkApplySimiliar.Checked)
        Catch ex As Exception

        End Try

        Me.Close()

    End Sub

    Private Sub cboMaterialGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMaterialGroups.SelectedIndexChanged

        '***************************************************************
        'LOAD THE PICTURE
        '****************************************************************
        Try
            Dim xmlFile As String = AJEBclsModelStyle.DefaultsPath & "MaterialGroups.xml"
            ' Same preview lookup as in Init, keyed on the newly selected group.
            PictureBox1.Image = Image.FromFile(AJEBclsModelStyle.TexturesPath & XMLHelper.Read_XML_Value(xmlFile, "/MaterialGroups/" + cboMaterialGroups.Text, "Material"))
        Catch ex As Exception

        End Try

    End Sub

End Class
