' Keeps one shared set of loft definitions and works on it: it loads the set from VisLofts.dat in
' the data folder, turns the lofts into meshes for a viewport, and edits entries through the loft
' manager form. It also makes unique names, finds and deletes lofts, and lists them in a list box.
' Most methods read or change the same shared loftManager object, so edits made by SetFromForm are
' what the next BuildLofts meshes. SetToForm and SetFromForm pass the base point as "X|Y" text.
Imports System.Runtime.Serialization.Formatters.Binary
Imports Autodesk.AutoCAD.ApplicationServices
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

Public Class BELVETECLoftManager

    ''' <summary>
    ''' Shared across the application. It starts as an empty collection, so the other methods work
    ''' even before Read runs.
    ''' </summary>
    Public Shared loftManager As New BELVETECLoftData

    Public Sub New()
    End Sub

    Public Shared Sub Read()
        ' Replaces the whole shared object with the result of the IO class. A missing file gives a
        ' fresh empty collection.
        loftManager = BELVETECLoftManagerIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "VisLofts.dat")
    End Sub

    ''' <summary>
    ''' Meshes every loft first and adds the meshes only after the loop. If any loft throws while
    ''' meshing, the exception is swallowed and no mesh from this call reaches the form list or the
    ''' viewport.
    ''' </summary>
    Public Shared Sub BuildLofts(ByRef myVP As devDept.Eyeshot.Control.Design)
        Try
            Dim allMesh As New List(Of Mesh)

            Dim curMesh As Mesh
            For Each curLoft In loftManager.LoftList
                curMesh = curLoft.GetBRepMesh
                ' A loft whose mesh comes back Nothing is skipped, not added as an empty entry.
                If curMesh IsNot Nothing Then allMesh.Add(curMesh)
            Next

            'Resume to update.
            BELVETECVisualisation.visform.allMesh.AddRange(allMesh)
            myVP.Entities.AddRange(allMesh)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is modal, so the refresh runs only after the user closes it. The refresh is
    ''' skipped when the visualisation form is not open.
    ''' </summary>
    Public Shared Sub ShowLoftManager()
        Dim curForm As New AJEBfrmLoftManager
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(curForm)
        If BELVETECVisualisation.visform IsNot Nothing Then BELVETECVisualisation.visform.Refresh(True)
    End Sub

    ''' <summary>
    ''' Adds a " (n)" counter to origName until no loft has the name. For example, with "Wall" and
    ''' "Wall (1)" present, "Wall" becomes "Wall (1)", then "Wall (2)", and "Wall (2)" is returned.
    ''' A name with no clash comes back unchanged.
    ''' </summary>
    Public Shared Function setUniqueName(name As String) As String
        Dim origName As String = name
        Dim found As Boolean = False
        Dim count As Integer = 0
        For i As Integer = 0 To loftManager.LoftList.Count - 1
            If loftManager.LoftList(i).Name = name Then
                found = True
                count += 1
                name = origName & " (" & count & ")"
                ' Setting i to -1 makes Next bring it back to 0. The scan restarts so each new
                ' candidate is checked against every entry, including earlier ones.
                i = -1
            End If
        Next

        Return name
    End Function

    ''' <summary>
    ''' Returns the first loft with an exactly equal name, or Nothing when none matches.
    ''' </summary>
    Public Shared Function GetLoft(name As String) As BELVETECLoftedSolid
        GetLoft = Nothing
        For Each curLoft In loftManager.LoftList
            If curLoft.Name = name Then
                Return curLoft
            End If
        Next
    End Function

    ''' <summary>
    ''' Fills the form from every loft with this name, so if names repeat, the last match's values
    ''' remain.
    ''' </summary>
    Public Shared Sub SetToForm(ByRef curForm As AJEBfrmLoftManager, loftName As String)
        For Each curLoft In loftManager.LoftList
            If curLoft.Name = loftName Then
                curForm.txtName.Text = curLoft.Name
                curForm.cboString.Text = curLoft.StringName
                curForm.cboCode.Text = curLoft.Code
                curForm.txtStartChainage.Text = curLoft.StartChainage
                curForm.txtEndChainage.Text = curLoft.EndChainage
                curForm.txtPolyID.Text = curLoft.PolylineHandle
                curForm.txtBasePoint.Text = curLoft.BasePoint.X & "|" & curLoft.BasePoint.Y
                curForm.txtAddedOffset.Text = curLoft.AddedOffset
                curForm.txtAddedElevation.Text = curLoft.AddedElevation
                curForm.cboMaterial.Text = curLoft.Material
            End If
        Next
    End Sub

    ''' <summary>
    ''' Matches by GUID rather than name, so a name changed on the form still reaches the right
    ''' loft. If a text value fails to convert, the exception is swallowed and properties already
    ''' set keep their new values.
    ''' </summary>
    Public Shared Sub SetFromForm(curForm As AJEBfrmLoftManager, GUID As String)
        Try
            For Each curLoft In loftManager.LoftList
                If curLoft.GUID = GUID Then
                    curLoft.Name = curForm.txtName.Text
                    curLoft.StringName = curForm.cboString.Text
                    curLoft.Code = curForm.cboCode.Text
                    curLoft.StartChainage = curForm.txtStartChainage.Text
                    curLoft.EndChainage = curForm.txtEndChainage.Text
                    curLoft.PolylineHandle = curForm.txtPolyID.Text
                    ' The base point changes only when the text holds the separator. Only the
                    ' first two parts are used, and Z is always 0.
                    If curForm.txtBasePoint.Text.Contains("|") Then
                        Dim pntData As String() = curForm.txtBasePoint.Text.Split("|")
                        curLoft.BasePoint = New ardLibraries.BELVETECGeom.point(pntData(0), pntData(1), 0)
                    End If
                    curLoft.AddedOffset = curForm.txtAddedOffset.Text
                    curLoft.AddedElevation = curForm.txtAddedElevation.Text
                    curLoft.Material = curForm.cboMaterial.Text
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Matches are gathered first because removing from LoftList inside its own For Each would
    ''' break the enumeration. Every loft with the name is removed.
    ''' </summary>
    Public Shared Sub DeleteLoft(loftName As String)
        Dim toDel As New List(Of BELVETECLoftedSolid)
        For Each curLoft In loftManager.LoftList
            If curLoft.Name = loftName Then toDel.Add(curLoft)
        Next

        For Each curLoft In toDel
            loftManager.LoftList.Remove(curLoft)
        Next
    End Sub

    Public Shared Sub LoadList(ByRef curListBox As ListBox)
        curListBox.Items.Clear()
        For Each curLoft In loftManager.LoftList
            curListBox.Items.Add(curLoft.Name)
        Next
    End Sub

End Class
