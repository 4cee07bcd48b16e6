' Remembers the water-drop options between runs by keeping them in a text file of one value per
' line in the common folder. On load, the surface and layer combos are filled before the saved
' values are applied, so a restored surface or layer can match an entry already in the list. The
' file's first line decides whether the older v1 layout or the newer v2 layout is read. Clicking
' the add button saves the current choices in the v2 layout and closes the form.
Imports ardLibraries

Public Class AJEBfrmWaterDrop

    Private Sub AJEBfrmWaterDrop_Load(sender As Object, e As EventArgs) Handles Me.Load
        AJEBDPIScaling.RescaleButtonImages(CType(Me, Form))
        belvetecTrans.evaluateForm(Me, True)
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboSurfaceList, False)
        BELVETECUtilities.PopulateCADLayersCombo(cboLayerList)

        ' This default stays only when the file gives no layer, because the read below overwrites
        ' it.
        cboLayerList.Text = "0"

        read()

        waterDropManager.read()
        waterDropManager.updateWaterDrops()

    End Sub

    ''' <summary>
    ''' Returns the file's first line, or Nothing when the file is missing or cannot be read; only a
    ''' v2 file starts with the "v2" marker.
    ''' </summary>
    Private Function getVersion() As String
        Dim version As String = Nothing
        Dim fn = zdat.filePaths.commonFolder + "waterDropDefaults.dat"
        Try
            If System.IO.File.Exists(fn) = True Then
                Dim fs2__1 As New System.IO.StreamReader(fn)
                Dim v = fs2__1.ReadLine
                fs2__1.Close()
                version = v
                Exit Try
            End If
        Catch ex As Exception

        End Try
        Return version
    End Function

    Sub read()
        Dim v = getVersion()

        ' A v1 file begins with a surface name, so it falls to readV1; with no file, v is Nothing
        ' and readV1 finds nothing to read.
        If v = "v2" Then
            readV2()
        Else
            readV1()
        End If


    End Sub

    ''' <summary>
    ''' The v1 layout is surface, layer, 2D flag and 3D flag, with no version line, jig flag or
    ''' iteration limit.
    ''' </summary>
    Private Sub readV1()
        Dim fn = zdat.filePaths.commonFolder + "waterDropDefaults.dat"
        Try
            If System.IO.File.Exists(fn) = True Then
                Dim fs2__1 As New System.IO.StreamReader(fn)
                Dim surface = fs2__1.ReadLine
                ' A saved surface is applied only when SurfaceExists accepts it; otherwise the
                ' combo keeps its current text.
                If BELVETECUtilities.SurfaceExists(surface) = True Then cboSurfaceList.Text = surface
                cboLayerList.Text = fs2__1.ReadLine
                ' write stores the flags as Boolean text. A line past the end of the file reads as
                ' Nothing, which Convert.ToBoolean turns into False.
                rdo2DPolyLine.Checked = Convert.ToBoolean(fs2__1.ReadLine)
                rdo3DPolyline.Checked = Convert.ToBoolean(fs2__1.ReadLine)
                fs2__1.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any read or parse error stops reading partway through, and controls already set keep their
    ''' new values.
    ''' </summary>
    Private Sub readV2()
        Dim fn = zdat.filePaths.commonFolder + "waterDropDefaults.dat"
        Try
            If System.IO.File.Exists(fn) = True Then
                Dim fs2__1 As New System.IO.StreamReader(fn)
                ' The version line is read only to move past it.
                Dim version = fs2__1.ReadLine
                Dim surface = fs2__1.ReadLine
                If BELVETECUtilities.SurfaceExists(surface) = True Then cboSurfaceList.Text = surface
                cboLayerList.Text = fs2__1.ReadLine
                rdo2DPolyLine.Checked = Convert.ToBoolean(fs2__1.ReadLine)
                rdo3DPolyline.Checked = Convert.ToBoolean(fs2__1.ReadLine)
                chkShowJig.Checked = Convert.ToBoolean(fs2__1.ReadLine)
                txtMaxIterations.Text = fs2__1.ReadLine
                fs2__1.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub write()
        Dim fn = zdat.filePaths.commonFolder + "waterDropDefaults.dat"
        Try
            Dim fs2__1 As New System.IO.StreamWriter(fn)
            ' Always writes the v2 layout over the whole file, so the line order must match
            ' readV2.
            fs2__1.WriteLine("v2")
            fs2__1.WriteLine(cboSurfaceList.Text)
            fs2__1.WriteLine(cboLayerList.Text)
            fs2__1.WriteLine(rdo2DPolyLine.Checked)
            fs2__1.WriteLine(rdo3DPolyline.Checked)
            fs2__1.WriteLine(chkShowJig.Checked)
            fs2__1.WriteLine(txtMaxIterations.Text)
            fs2__1.Close()
        Catch ex As Exception

        End Try

    End Sub


    Private Sub btnAddWaterDrops_Click(sender As Object, e As EventArgs) Handles btnAddWaterDrops.Click
        write()
        Me.Close()
    End Sub

    Private Sub cmdARDHelpSystem_Click(sender As Object, e As EventArgs) Handles cmdARDHelpSystem.Click
        BELVETECUtilities.runFormVideoLink("Water Drop")
    End Sub
End Class
