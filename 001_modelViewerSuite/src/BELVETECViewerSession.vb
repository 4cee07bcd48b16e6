''' <summary>
''' Keeps the active subgrade editing session in shared, process-wide fields: the current sub-model,
''' the styles, the viewer manager, the editor form and the selected entity. The load-style methods
''' reread styles, section styles, sub-models and the viewer manager from .dat files in the common
''' and data folders. Each reread replaces the shared fields, so an earlier reference to the old
''' list or manager is no longer the one in use. CreateSession then chooses the current sub-model
''' and records its GUID on the viewer manager.
''' </summary>
Public Class BELVETECViewerSession
    Public Shared curSubModel As BELVETECSubModel
    Public Shared curSubStyles As BELVETECSubStylesManager
    Public Shared curViewerManager As BELVETECSubgradeViewerManager
    Public Shared curViewer As AJEBfrmSubgradeEditor
    Public Shared selectedEnt As devDept.Eyeshot.Entities.Entity
    Public Shared FirstLoad As Boolean = True

    ''' <summary>
    ''' Reads no files, unlike CreateSession; it attaches the given objects and stamps the model's
    ''' GUID on the manager, so subModel and viewerManager must both be non-Nothing.
    ''' </summary>
    Public Shared Sub SetSession(subModel As BELVETECSubModel, viewerManager As BELVETECSubgradeViewerManager, viewer As AJEBfrmSubgradeEditor)
        curSubModel = subModel
        curViewerManager = viewerManager
        curViewer = viewer
        curViewerManager.LoadedSubModelGUID = curSubModel.GUID
    End Sub
    ''' <summary>
    ''' Returns True whenever a live viewer and a sub-model are both present, even when the model is
    ''' not dynamic and nothing is rebuilt; only dynamic models get Update(True, True).
    ''' </summary>
    Public Shared Function UpdateSubgradeEditorView() As Boolean

        If curViewer IsNot Nothing Then
            If curViewer.IsDisposed = False Then
                If curSubModel IsNot Nothing Then
                    If curSubModel.IsDynamic = True Then
                        curSubModel.Update(True, True)
                    End If
                    Return True
                End If
            End If
        End If

        Return False

    End Function
    ''' <summary>
    ''' Clears the selection on every entity in the viewer, then reselects those whose EntityData
    ''' certificate has the given GUID; entities without a certificate stay unselected. Camera
    ''' animation is on only for the zoom-fit and is turned off again afterwards.
    ''' </summary>
    Public Shared Sub SelectEntity(GUID As String)
        If curViewer IsNot Nothing Then
            For Each ent In curViewer.Model1.Entities
                ent.Selected = False
                Dim curEntityCert As BELVETECEntityCertificate = ent.EntityData
                If curEntityCert IsNot Nothing Then
                    If curEntityCert.Guid = GUID Then
                        ent.Selected = True
                    End If
                End If
            Next
            curViewer.Model1.AnimateCamera = True
            curViewer.Model1.ZoomFit(True)
            curViewer.Model1.Refresh()
            curViewer.Update()
            curViewer.Model1.AnimateCamera = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads all shared data from disk, then visits each sub-model, skipping non-dynamic ones
    ''' unless forceUpdateAll is True. curSubModel is reassigned before each ExternalUpdate, so
    ''' afterwards it holds the last model in the list.
    ''' </summary>
    Public Shared Sub UpdateAllSubModels(Optional forceUpdateAll As Boolean = False)
        curSubStyles = BELVETECSubStylesIO.Read(ardLibraries.modPublics.zdat.filePaths.commonFolder & "subStyles.dat")
        BELVETECSubgradeSectionStylesManager.Read()
        curViewerManager = BELVETECSubViewerManagerIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subViewerManager.dat")
        BELVETECSubModelManager.subModelList = BELVETECSubModelsIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subModels.dat")
        For Each subModel In BELVETECSubModelManager.subModelList
            curSubModel = subModel
            Dim updateModel As Boolean = curSubModel.IsDynamic
            If forceUpdateAll Then
                updateModel = True
            End If
            If updateModel Then
                curSubModel.ExternalUpdate()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Does the same reload, but updates only models whose ModelName equals modelName exactly;
    ''' duplicate names are all updated, and curSubModel is left as the last list entry whether or
    ''' not it matched.
    ''' </summary>
    Public Shared Sub UpdateSubModel(modelName As String)
        curSubStyles = BELVETECSubStylesIO.Read(ardLibraries.modPublics.zdat.filePaths.commonFolder & "subStyles.dat")
        BELVETECSubgradeSectionStylesManager.Read()
        curViewerManager = BELVETECSubViewerManagerIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subViewerManager.dat")
        BELVETECSubModelManager.subModelList = BELVETECSubModelsIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subModels.dat")
        For Each subModel In BELVETECSubModelManager.subModelList
            curSubModel = subModel
            If curSubModel.ModelName = modelName Then
                curSubModel.ExternalUpdate()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears curSubModel, resets FirstLoad and reloads shared data; curViewer keeps its value.
    ''' </summary>
    Public Shared Sub SetupForNewSubgradeModel()
        FirstLoad = True
        curSubModel = Nothing
        curSubStyles = BELVETECSubStylesIO.Read(ardLibraries.modPublics.zdat.filePaths.commonFolder & "subStyles.dat")
        curViewerManager = BELVETECSubViewerManagerIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subViewerManager.dat")
        BELVETECSubgradeSectionStylesManager.Read()
        BELVETECSubModelManager.subModelList = BELVETECSubModelsIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subModels.dat")
    End Sub
    Public Shared Sub Load()
        curSubStyles = BELVETECSubStylesIO.Read(ardLibraries.modPublics.zdat.filePaths.commonFolder & "subStyles.dat")
        BELVETECSubgradeSectionStylesManager.Read()
        BELVETECSubModelManager.subModelList = BELVETECSubModelsIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subModels.dat")
        curViewerManager = BELVETECSubViewerManagerIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subViewerManager.dat")
    End Sub
    ''' <summary>
    ''' Registers line and text styles on viewer.Model1 first. With no currentMBModel, it reopens
    ''' the sub-model whose GUID the viewer manager last recorded, provided the list is not empty
    ''' and a GUID is stored. Otherwise it takes the sub-model whose BaseLANTERIXModel matches; if
    ''' several match, the last one wins, and if none matches, curSubModel stays Nothing.
    ''' </summary>
    Public Shared Sub CreateSession(viewer As AJEBfrmSubgradeEditor, Optional currentMBModel As String = "")
        FirstLoad = True
        curSubModel = Nothing
        curSubStyles = BELVETECSubStylesIO.Read(ardLibraries.modPublics.zdat.filePaths.commonFolder & "subStyles.dat")
        curSubStyles.SetupLineTypes(viewer.Model1)
        curSubStyles.SetupTextStyles(viewer.Model1)
        BELVETECSubgradeSectionStylesManager.Read()
        BELVETECSubModelManager.subModelList = BELVETECSubModelsIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subModels.dat")
        curViewerManager = BELVETECSubViewerManagerIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subViewerManager.dat")
        If currentMBModel = "" Then
            ' And does not short-circuit, so LoadedSubModelGUID is read even when the list is
            ' empty, and curViewerManager must be non-Nothing here.
            If BELVETECSubModelManager.subModelList.Count > 0 And curViewerManager.LoadedSubModelGUID <> "" Then
                curSubModel = BELVETECSubModelManager.GetSubModelGUID(curViewerManager.LoadedSubModelGUID)
            End If
        Else
            For Each subModel In BELVETECSubModelManager.subModelList
                If subModel.BaseLANTERIXModel = currentMBModel Then
                    curSubModel = subModel
                    curViewerManager.LoadedSubModelGUID = curSubModel.GUID
                End If
            Next
        End If

        curViewer = viewer
    End Sub

    ''' <summary>
    ''' Matches editedSubModel's GUID against the freshly read list, so curSubModel becomes the
    ''' stored copy, not the object passed in. If no GUID matches, curSubModel keeps its previous
    ''' value, and the manager is stamped with that value's GUID.
    ''' </summary>
    Public Shared Sub CreateSession(viewer As AJEBfrmSubgradeEditor, editedSubModel As BELVETECSubModel)
        FirstLoad = True
        Dim editedGUID As String = editedSubModel.GUID
        curSubStyles = BELVETECSubStylesIO.Read(ardLibraries.modPublics.zdat.filePaths.commonFolder & "subStyles.dat")
        curSubStyles.SetupLineTypes(viewer.Model1)
        curSubStyles.SetupTextStyles(viewer.Model1)
        BELVETECSubgradeSectionStylesManager.Read()
        BELVETECSubModelManager.subModelList = BELVETECSubModelsIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subModels.dat")
        For Each subModel In BELVETECSubModelManager.subModelList
            If subModel.GUID = editedGUID Then
                curSubModel = subModel
            End If
        Next
        curViewerManager = BELVETECSubViewerManagerIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subViewerManager.dat")
        curViewerManager.LoadedSubModelGUID = curSubModel.GUID
        curViewer = viewer
    End Sub

End Class
