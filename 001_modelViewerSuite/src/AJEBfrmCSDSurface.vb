' Lets the user either pick an existing surface whose name begins with a given prefix, or name a
' new surface and choose a style from the .SDF files in the common folder. The constructor stores
' the prefix and fills both lists; the two radio buttons switch which controls are enabled through
' UpdateForm. On OK the choice is left in SurfaceName, SurfaceStyle and SetSurfaceStyle, while the
' cancel button sets CancelMe instead. The caller sets TotalTriangles before the form loads and
' reads the public fields after it closes.
Imports System.IO
Imports ardLibraries
Imports TermReplacer

Public Class AJEBfrmCSDSurface

    Public SurfacePrefix As String
    Public SurfaceName As String
    Public SurfaceStyle As String
    Public SetSurfaceStyle As Boolean = False
    Public TotalTriangles As Integer
    Public CancelMe As Boolean = False

    Sub New(ByVal _SurfacePrefix As String)
        InitializeComponent()
        ' The prefix must be stored before Init runs, because Init filters the surface names by
        ' it.
        SurfacePrefix = _SurfacePrefix
        Init()


    End Sub
    Private Sub Init()
        Dim iName As String
        Dim cnt As Integer = 0
        If zdat.mysurface.count = 0 Then
            Label3.Enabled = False
            cboSurfaceStyles.Enabled = False
        End If
        Try
            ' A name shorter than the prefix makes Substring throw, and the inner Catch skips it.
            ' With prefix "TIN", the name "TI" is skipped and "TIN_1" is listed.
            For iCounter As Integer = 1 To zdat.mysurface.count
                Try
                    If zdat.mysurface.name(iCounter).Substring(0, Me.SurfacePrefix.Length) = Me.SurfacePrefix Then
                        ListBox1.Items.Add(zdat.mysurface.name(iCounter))
                        cnt = cnt + 1
                    End If

                Catch ex As Exception

                End Try
            Next
            Dim directoryFullPath As String = zdat.filePaths.commonFolder
            Dim theDir = New DirectoryInfo(directoryFullPath)
            Dim theFiles = theDir.GetFiles("*.SDF")
            Dim iCount As Integer = 0
            Dim bAddedOne As Boolean = True
            For Each fi In theFiles
                If fi.Name.Length > 4 Then
                    ' Drops the last four characters, the ".SDF" extension, so "Road.SDF" becomes
                    ' "Road". The length check keeps Substring from getting a negative length.
                    iName = fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4)
                    cboSurfaceStyles.Items.Add(iName)
                    ' The default style text is set only once, when the first style file is found,
                    ' and it need not match any listed item.
                    If bAddedOne Then
                        cboSurfaceStyles.Text = zdat.myDefaults.mSurfaceStyleAUTOCAD
                        bAddedOne = False
                    End If
                End If
            Next


        Catch ex As Exception

        End Try
        ' When surfaces match, existing mode is preselected and the first item is selected, so
        ' SelectedItem has a value when OK is pressed.
        If cnt > 0 Then
            rdoExistingSurface.Checked = True
            rdoNewSurface.Checked = False
            ListBox1.SetSelected(0, True)
            rdoNewSurface.Checked = False
            txtSurfaceName.Enabled = False
            cboSurfaceStyles.Enabled = False
            ListBox1.Enabled = True
        End If
        ' With no matches, only the new-surface path is left open.
        If cnt = 0 Then
            rdoExistingSurface.Enabled = False
            ListBox1.Enabled = False
        End If
    End Sub
    Public Sub UpdateForm()
        If rdoExistingSurface.Checked Then
            txtSurfaceName.Enabled = False
            cboSurfaceStyles.Enabled = False
            ListBox1.Enabled = True
        Else
            txtSurfaceName.Enabled = True
            cboSurfaceStyles.Enabled = True
            ListBox1.Enabled = False
        End If
    End Sub
    Private Sub AJEBfrmCSDSurface_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        AJEBDPIScaling.RescaleButtonImages(Me)
        ListBox1.Height = AJEBDPIScaling.ScaleValue(152)
        Me.Width = AJEBDPIScaling.ScaleValue(486)
        Me.Height = AJEBDPIScaling.ScaleValue(448)

        lblTriangles.Text = TotalTriangles
        ' Above 300000 triangles a warning label is shown.
        If TotalTriangles > 300000 Then
            lblSlow.Visible = True
        End If
        belvetecTrans.evaluateForm(Me)

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub

    Private Sub rdoExistingSurface_CheckedChanged(sender As Object, e As EventArgs) Handles rdoExistingSurface.CheckedChanged
        UpdateForm()
    End Sub

    Private Sub rdoNewSurface_CheckedChanged(sender As Object, e As EventArgs) Handles rdoNewSurface.CheckedChanged
        UpdateForm()

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Dim bContinue As Boolean = True
        If rdoExistingSurface.Checked Then
            SetSurfaceStyle = False
            SurfaceName = ListBox1.SelectedItem
        Else
            ' An empty name keeps the form open, so a new surface always has a name.
            If txtSurfaceName.Text = "" Then
                bContinue = False
                Dim sMsg As String = "Please name the surface."
                MsgBox(sMsg, vbInformation, "Surface Name")
            Else
                SetSurfaceStyle = True
                SurfaceName = txtSurfaceName.Text
                SurfaceStyle = cboSurfaceStyles.Text
            End If
        End If
        If bContinue Then Me.Close()
    End Sub

    Private Sub grpExisting_Enter(sender As Object, e As EventArgs) Handles grpExisting.Enter

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' CancelMe tells the caller to ignore the other result fields.
        CancelMe = True
        Me.Close()
    End Sub
End Class
