' Displays a computed BRep solid model in the visualisation form's Eyeshot viewport and takes its
' settings from the "Solids" ribbon tab. CalculateModel reads tolerance, refinement and mesh
' options from fixed item positions on that tab, removes earlier BRep entities, then computes,
' displays and writes the new entities to visBRepData.dat in the data folder. ReadBRep reloads
' that file and tags each entity as ModelBrep, which is the tag UnloadBrepModel looks for when it
' removes them. The form-dependent routines do nothing when the visualisation form is not open.
' ToggleShowBRep and SetBRepRibbon move the show flag between the ribbon checkbox and
' AJEBBRepManager in opposite directions.
Imports ardLibraries
Imports LANTERIXApi
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Serialization

Public Class BELVETECSolidsModelViewer
    ''' <summary>
    ''' Stores the names of the BRep layers
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared brepLayers As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Open the BRep Layer Selection Table
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub OpenLayerManager()
        Dim myForm As AJEBfrmBRepLayerSelection = New AJEBfrmBRepLayerSelection
        ' The dialog is modeless, so this call returns at once and the caller does not wait for
        ' the dialog to close.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(myForm)
    End Sub
    ''' <summary>
    ''' Removes the Bepr Model from the Visualisation Form
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub UnloadBrepModel()
        If BELVETECVisualisation.visform IsNot Nothing Then
            Dim removeList As List(Of devDept.Eyeshot.Entities.Entity) = New List(Of devDept.Eyeshot.Entities.Entity)
            ' Matching entities are first collected and removed in a second loop, because removing
            ' from Entities while enumerating it would break the enumeration.
            For Each curEnt As Entity In BELVETECVisualisation.visform.eyeVisualisation.Entities
                Try
                    ' An entity with no EntityData or a non-MVSBase tag throws here or on the next
                    ' line. The empty Catch then skips it, so only entities tagged ModelBrep are
                    ' removed.
                    Dim myMVS As MVSBase = CType(curEnt.EntityData, MVSBase)
                    If myMVS.Type = MVSType.ModelBrep Then
                        removeList.Add(curEnt)
                    End If
                Catch ex As Exception

                End Try
            Next
            For Each curEnt As Entity In removeList
                BELVETECVisualisation.visform.eyeVisualisation.Entities.Remove(curEnt)
            Next
            ' The viewport is regenerated and redrawn only when something was removed, which
            ' avoids a redraw when no BRep model was loaded.
            If removeList.Count > 0 Then
                BELVETECVisualisation.visform.eyeVisualisation.Entities.Regen()
                BELVETECVisualisation.visform.eyeVisualisation.Refresh()
                BELVETECVisualisation.visform.eyeVisualisation.Update()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Calculate and Display Model based on current CSD and Tolerance Level
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub CalculateModel()
        If AJEBBRepManager.BRepDisplay.ShowBRep Then
            Dim myEntities As IEnumerable(Of Entity)
            Dim refineMesh As Boolean = IsMeshRefinement()
            ' The defaults match "Medium". Any other tolerance text, including Nothing when no
            ' "Solids" tab exists, keeps deflection 2 and angle 0.001. Low loosens the angle to
            ' 0.005, and High halves the deflection to 1.
            Dim sDeflection As Double = 2
            Dim normAngle As Double = 0.001
            Dim allowScaling As Boolean = True
            ' Each GetToleranceLevel call scans the ribbon tabs again. The three tests are
            ' exclusive because the text can match at most one level.
            If GetToleranceLevel() = "Low" Then
                sDeflection = 2
                normAngle = 0.005
            End If
            If GetToleranceLevel() = "Medium" Then
                sDeflection = 2
                normAngle = 0.001
            End If
            If GetToleranceLevel() = "High" Then
                sDeflection = 1
                normAngle = 0.001
            End If
            If BELVETECVisualisation.visform IsNot Nothing Then
                ' Old BRep entities are removed before the count check. For example, if the
                ' viewport held only a previous BRep model, the count drops to 0, scaling is
                ' disabled, and the view is reset and zoom-fitted after the new model is shown.
                UnloadBrepModel()
                ' If there is no model loaded then we don't want to scale.
                If BELVETECVisualisation.visform.eyeVisualisation.Entities.Count = 0 Then
                    allowScaling = False
                End If
                Dim curCSDModel As String = GetCurrentModelName()
                ' GetCurrentModelName returns Nothing when there is no "Solids" tab. In VB,
                ' Nothing compares equal to "" here, so that case also skips the computation.
                If curCSDModel <> "" Then
                    AJEBBRepManager.BRepDisplay.CurModelName = curCSDModel
                    BELVETECVisualisation.visform.UpdateStatusBar(25, "Computing Model...")
                    Dim curBREP As AJEBBREPModel = New AJEBBREPModel(curCSDModel)
                    ' Compute must run before Display, and the entities returned by Display are
                    ' the ones persisted below. This lets ReadBRep restore them later without
                    ' recomputing.
                    curBREP.Compute(refineMesh, sDeflection, normAngle)
                    BELVETECVisualisation.visform.UpdateStatusBar(80, "Displaying Model...")
                    myEntities = curBREP.Display(BELVETECVisualisation.visform.eyeVisualisation, IsRenderAsMesh())
                    BELVETECVisualisation.visform.UpdateStatusBar(90, "Writing Model...")
                    ' This overwrites visBRepData.dat, the same file ReadBRep loads.
                    WriteBRep(myEntities)
                    BELVETECVisualisation.visform.UpdateStatusBar(100, "Completed.")
                    BELVETECVisualisation.visform.eyeVisualisation.myProgr.Visible = False
                    ' Scale Viewer
                    If allowScaling = False Then
                        ' The view reset and zoom-fit cover all entities in the viewport, not only
                        ' the new BRep ones.
                        BELVETECVisualisation.visform.eyeVisualisation.SetView(CType(8, viewType))
                        BELVETECVisualisation.visform.eyeVisualisation.ZoomFit(BELVETECVisualisation.visform.eyeVisualisation.Entities, False)
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Setup BREP Layers if they don't already exist in the disgn control
    ''' </summary>
    ''' <param name="myVP"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetupBRepLayers(ByRef myVP As Design)

        For Each curLayer In AJEBBRepManager.BRepDisplay.BRepLayers
            ' Names are appended on every call, and the list is never cleared in this class.
            brepLayers.Add(curLayer.Key)
            Dim curExist As Layer = Nothing
            ' flag if layer does not exist
            If Not myVP.Layers.TryGetValue(curLayer.Key, curExist) Then
                ' Layer Does Not Exist
                myVP.Layers.Add(curLayer.Key)
            End If
            ' Set display accordingly
            If myVP.Layers.TryGetValue(curLayer.Key, curExist) Then
                ' The layer's visibility follows the Displayed flag stored for that layer name in
                ' AJEBBRepManager.
                curExist.Visible = curLayer.Value.Displayed
            End If
        Next
    End Sub
    ''' <summary>
    ''' Setup and Read a working dataset, and then load entities.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ReadBRep()
        Try
            If BELVETECVisualisation.visform IsNot Nothing Then
                ' Layers are set up before reading, so the loaded entities can find their named
                ' layers already present.
                SetupBRepLayers(BELVETECVisualisation.visform.eyeVisualisation)
                Dim usefile As String = zdat.filePaths.datafolder & "visBRepData.dat"
                ' If no model has been written yet, nothing is loaded and the viewport is left
                ' unchanged.
                If IO.File.Exists(usefile) Then
                    Dim rd As ReadFile = New ReadFile(usefile, False, contentType.GeometryAndTessellation)
                    Dim rdAsync As ReadFileAsync = Nothing
                    rdAsync = New ReadFile(usefile, False, contentType.GeometryAndTessellation)
                    ' Executes the WorkUnit.
                    rdAsync.DoWork()
                    If rdAsync.Entities IsNot Nothing Then
                        For Each usent As Entity In rdAsync.Entities
                            ' Each loaded entity is re-tagged as ModelBrep so that UnloadBrepModel
                            ' can recognise and remove it later.
                            usent.EntityData = New MVSBase("", "", MVSType.ModelBrep, "", "", "")
                        Next
                        BELVETECVisualisation.visform.eyeVisualisation.Entities.AddRange(rdAsync.Entities)
                        ' The entities are added both to the viewport and to the form's allMesh
                        ' collection.
                        BELVETECVisualisation.visform.allMesh.AddRange(rdAsync.Entities)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Write the Data to a working dataset
    ''' </summary>
    ''' <param name="BRepData"></param>
    ''' <remarks></remarks>
    Public Shared Sub WriteBRep(ByVal BRepData As IEnumerable(Of Entity))
        Try
            Dim entList As List(Of Entity) = New List(Of Entity)
            ' The entities are copied into a List because WriteFileParams is given entList rather
            ' than the original enumerable.
            For Each curEnt As Entity In BRepData
                entList.Add(curEnt)
            Next
            If BELVETECVisualisation.visform IsNot Nothing Then
                If BRepData IsNot Nothing Then
                    Dim usefile As String = zdat.filePaths.datafolder & "visBRepData.dat"
                    ' Geometry and tessellation are both written, matching the content type that
                    ' ReadBRep requests when reading.
                    Dim parms As WriteFileParams = New WriteFileParams(entList, Nothing, Nothing, Nothing, Nothing, Nothing, contentType.GeometryAndTessellation, CType(0, serializationType), CType(6, linearUnitsType), False, Nothing, Nothing)
                    Dim rd As WriteFileAsync = Nothing
                    rd = New WriteFile(parms, usefile, New FileSerializer())
                    ' Executes the WorkUnit.
                    rd.DoWork()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Gets the Name of the Current CSD Model within the visualisation form
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCurrentModelName() As String
        If BELVETECVisualisation.visform IsNot Nothing Then
            ' Only the first tab whose text is "Solids" is used. Its first panel's item 0 must be
            ' the model combo box, or the cast fails.
            For i As Integer = 0 To BELVETECVisualisation.visform.Ribbon1.Tabs.Count - 1
                If BELVETECVisualisation.visform.Ribbon1.Tabs(i).Text = "Solids" Then
                    Dim lst_combo As System.Windows.Forms.RibbonComboBox
                    lst_combo = CType(BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(0), System.Windows.Forms.RibbonComboBox)
                    Return lst_combo.TextBoxText
                End If
            Next
        End If
        ' Nothing is returned when the form is closed or no "Solids" tab exists.
        Return Nothing
    End Function
    ''' <summary>
    ''' Set the BRep Ribbon
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub SetBRepRibbon()
        ' This pushes stored state into the ribbon: the model name into item 0 and the show flag
        ' into checkbox item 1. ToggleShowBRep reads the same checkbox back.
        If BELVETECVisualisation.visform IsNot Nothing Then
            For i As Integer = 0 To BELVETECVisualisation.visform.Ribbon1.Tabs.Count - 1
                If BELVETECVisualisation.visform.Ribbon1.Tabs(i).Text = "Solids" Then
                    Dim lst_combo As System.Windows.Forms.RibbonComboBox
                    lst_combo = CType(BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(0), System.Windows.Forms.RibbonComboBox)
                    lst_combo.TextBoxText = AJEBBRepManager.BRepDisplay.CurModelName
                    ' Set Checkbox Item
                    Dim lst_check As System.Windows.Forms.RibbonCheckBox
                    lst_check = CType(BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(1), System.Windows.Forms.RibbonCheckBox)
                    lst_check.Checked = AJEBBRepManager.BRepDisplay.ShowBRep
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Toggle Visibility for BRep
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ToggleShowBRep()
        ' Set Checkbox Item
        If BELVETECVisualisation.visform IsNot Nothing Then
            For i As Integer = 0 To BELVETECVisualisation.visform.Ribbon1.Tabs.Count - 1
                If BELVETECVisualisation.visform.Ribbon1.Tabs(i).Text = "Solids" Then
                    Dim lst_check As System.Windows.Forms.RibbonCheckBox
                    lst_check = CType(BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(1), System.Windows.Forms.RibbonCheckBox)
                    ' The ribbon checkbox is the source of truth here, and its value overwrites
                    ' the stored flag.
                    AJEBBRepManager.BRepDisplay.ShowBRep = lst_check.Checked
                End If
            Next
        End If
        If AJEBBRepManager.BRepDisplay.ShowBRep Then
            ' The model is always unloaded before reading, so re-enabling never leaves a second
            ' copy of the BRep entities in the viewport.
            UnloadBrepModel()
            ReadBRep()
        Else
            UnloadBrepModel()
        End If
        ' Write runs only after the viewport reflects the new flag. This covers both the reload
        ' and the unload paths.
        AJEBBRepManager.Write()
    End Sub
    ''' <summary>
    ''' Gets the Level of Tolerance sdselected in the Visualisation form.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetToleranceLevel() As String
        If BELVETECVisualisation.visform IsNot Nothing Then
            For i As Integer = 0 To BELVETECVisualisation.visform.Ribbon1.Tabs.Count - 1
                If BELVETECVisualisation.visform.Ribbon1.Tabs(i).Text = "Solids" Then
                    Dim lst_combo As System.Windows.Forms.RibbonComboBox
                    ' Item 5 of the first panel holds the tolerance combo. Without a "Solids" tab,
                    ' the function ends without Return and yields Nothing.
                    lst_combo = CType(BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(5), System.Windows.Forms.RibbonComboBox)
                    Return lst_combo.TextBoxText
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Gets whether to use Mesh Refinement within the visualisation form.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsMeshRefinement() As Boolean
        If BELVETECVisualisation.visform IsNot Nothing Then
            For i As Integer = 0 To BELVETECVisualisation.visform.Ribbon1.Tabs.Count - 1
                If BELVETECVisualisation.visform.Ribbon1.Tabs(i).Text = "Solids" Then
                    Dim lst_check As System.Windows.Forms.RibbonCheckBox
                    ' Item 4 is the mesh-refinement checkbox. Without a "Solids" tab, the function
                    ' yields the Boolean default False.
                    lst_check = CType(BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(4), System.Windows.Forms.RibbonCheckBox)
                    Return lst_check.Checked
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Determine if the BRep model will be rendered as a mesh.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsRenderAsMesh() As Boolean
        If BELVETECVisualisation.visform IsNot Nothing Then
            For i As Integer = 0 To BELVETECVisualisation.visform.Ribbon1.Tabs.Count - 1
                If BELVETECVisualisation.visform.Ribbon1.Tabs(i).Text = "Solids" Then
                    Dim lst_check As System.Windows.Forms.RibbonCheckBox
                    ' Item 3 is the render-as-mesh checkbox. As above, a missing "Solids" tab
                    ' yields False.
                    lst_check = CType(BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(3), System.Windows.Forms.RibbonCheckBox)
                    Return lst_check.Checked
                End If
            Next
        End If
    End Function
    ''' <summary>
    '''  Populates a drop list with Tolerance Levels
    ''' </summary>
    ''' <param name="curCombo"></param>
    ''' <remarks></remarks>
    Public Shared Sub PopulateTolerance(ByRef curCombo As System.Windows.Forms.RibbonComboBox)
        ' The items are cleared first, so repeated calls do not duplicate the three levels. The
        ' texts must match exactly the strings that CalculateModel compares against.
        curCombo.DropDownItems.Clear()
        Dim lst_btn_med As System.Windows.Forms.RibbonButton = New System.Windows.Forms.RibbonButton
        lst_btn_med.Text = "Medium"
        curCombo.DropDownItems.Add(lst_btn_med)
        Dim lst_btn_low As System.Windows.Forms.RibbonButton = New System.Windows.Forms.RibbonButton
        lst_btn_low.Text = "Low"
        curCombo.DropDownItems.Add(lst_btn_low)
        Dim lst_btn_high As System.Windows.Forms.RibbonButton = New System.Windows.Forms.RibbonButton
        lst_btn_high.Text = "High"
        curCombo.DropDownItems.Add(lst_btn_high)
        ' "Medium" is preselected, which gives the same deflection and angle that CalculateModel
        ' uses by default.
        curCombo.TextBoxText = "Medium"
    End Sub
    ''' <summary>
    ''' Populate CSD Drop List
    ''' </summary>
    ''' <param name="curCombo"></param>
    ''' <remarks></remarks>
    Public Shared Sub PopulateCSDModels(ByRef curCombo As System.Windows.Forms.RibbonComboBox)
        curCombo.DropDownItems.Clear()
        Dim myModels As List(Of String) = New List(Of String)
        ' The list is filled in place by the call; the meaning of the False argument is not shown
        ' here.
        LANTERIXApi.Lists.returnModelList(myModels, False)
        Dim lst_btn1 As System.Windows.Forms.RibbonButton = New System.Windows.Forms.RibbonButton
        lst_btn1.Text = "TotalModel"
        curCombo.DropDownItems.Add(lst_btn1)
        ' "TotalModel" is always the first entry and is preselected before the listed models are
        ' appended after it.
        curCombo.TextBoxText = "TotalModel"
        For Each curItem In myModels
            Dim lst_btn As System.Windows.Forms.RibbonButton = New System.Windows.Forms.RibbonButton
            lst_btn.Text = curItem
            curCombo.DropDownItems.Add(lst_btn)
        Next
    End Sub
End Class
