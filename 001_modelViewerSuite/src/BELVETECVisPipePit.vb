' Builds 3D display meshes for one drainage pipe: a swept tube between its upstream and downstream
' pits, a box or cylinder for the upstream pit, and a second pit mesh at the downstream end when
' that end sits at the network outlet elevation. Plan coordinates are shifted by the global
' XTransform/YTransform, and levels pass through returnExaggeratedZ, so all meshes share one
' local, vertically exaggerated frame. createMesh is the entry point and calls createPipeMesh,
' then createPitMesh. Meshes are kept in fields, labels go to the shared
' BELVETECPipePitManager.labelList, and exceptions are logged to refreshLog instead of reaching
' the caller.
Imports devDept

''' <summary>
''' Wraps one pipe and builds display meshes for its tube and its upstream pit, plus the downstream
''' pit at the outlet. Labels are added to the shared BELVETECPipePitManager.labelList.
''' </summary>
Public Class AJEBVisPipePit

    ''' <summary>
    ''' The pipe whose levels, size and pit links drive all geometry and label text; the constructor
    ''' replaces this default instance.
    ''' </summary>
    Public LANTERIXPipe As New RoadsDrainsCommunicator.clsCommonPipe
    ''' <summary>
    ''' Converted with CInt and passed as the last argument of CreateCylinder for the pipe and round
    ''' pits.
    ''' </summary>
    Public meshQuality As Double = 25
    Public displayMeshPipe As devDept.Eyeshot.Entities.Mesh
    Public displayMeshPit As devDept.Eyeshot.Entities.Mesh
    ''' <summary>
    ''' Set only by createPitMesh with outlet True, so the upstream pit in displayMeshPit is not
    ''' overwritten.
    ''' </summary>
    Public displayMeshOutletPit As devDept.Eyeshot.Entities.Mesh

    Sub New(ByVal LANTERIXPipe As RoadsDrainsCommunicator.clsCommonPipe)
        Me.LANTERIXPipe = LANTERIXPipe
    End Sub

    ''' <summary>
    ''' The tube axis runs from the upstream pit at usInvert1 plus half the external height to the
    ''' downstream pit at dsInvert2 plus half the height, so it follows the pipe centre rather than
    ''' its invert; for example, usInvert1 10.0 and height 0.6 give a centre of 10.3 before
    ''' exaggeration.
    ''' </summary>
    Public Sub createPipeMesh(curNetwork As AJEBPipeNetwork)
        Try
            Dim pipeLength As Double = Me.LANTERIXPipe.pipeLength
            Dim pipeHeight As Double = Me.LANTERIXPipe.externalHeight
            ' Any exception from here on, including one from a pit that cannot be read, ends in
            ' the Catch below.
            Dim usPit As RoadsDrainsCommunicator.clsCommonPit = BELVETECPipePitManager.returnUSPit(Me.LANTERIXPipe)
            Dim dsPit As RoadsDrainsCommunicator.clsCommonPit = BELVETECPipePitManager.returnDSPit(Me.LANTERIXPipe)
            ' Subtracting the transform keeps coordinates near the origin; for example, pitx
            ' 500120 with XTransform 500000 gives X = 120.
            Dim usPoint As devDept.Geometry.Point2D = New devDept.Geometry.Point2D(usPit.pitx - BELVETECVisLocalMVSettings.XTransform, usPit.pity - BELVETECVisLocalMVSettings.YTransform)
            Dim dsPoint As devDept.Geometry.Point2D = New devDept.Geometry.Point2D(dsPit.pitx - BELVETECVisLocalMVSettings.XTransform, dsPit.pity - BELVETECVisLocalMVSettings.YTransform)
            Dim dsPointZ As Double = BELVETECVisualisation.returnExaggeratedZ(Me.LANTERIXPipe.dsInvert2 + pipeHeight / 2)
            Dim dsRadius As Double = 0

            Dim alignment2D As devDept.Geometry.Point2D
            Dim alignment2D2 As devDept.Geometry.Point2D

            Dim usPitLocation As New devDept.Geometry.Point3D(usPoint.X, usPoint.Y, BELVETECVisualisation.returnExaggeratedZ(Me.LANTERIXPipe.usInvert1 + pipeHeight / 2))
            Dim ovigin As devDept.Geometry.Point3D = New devDept.Geometry.Point3D(0, 0, 0)
            Dim dsPitLocation As New devDept.Geometry.Point3D(dsPoint.X, dsPoint.Y, BELVETECVisualisation.returnExaggeratedZ(Me.LANTERIXPipe.dsInvert2 + pipeHeight / 2))

            Dim pipeSeg As New devDept.Geometry.Segment3D(usPitLocation, dsPitLocation)

            ' Recomputed from the 3D segment, so it includes slope and vertical exaggeration; the
            ' label below still shows the stored pipe length.
            pipeLength = pipeSeg.Length
            Me.displayMeshPipe = devDept.Eyeshot.Entities.Mesh.CreateCylinder(pipeHeight / 2, pipeLength, CInt(Me.meshQuality))
            ' Vector from the origin to the upstream pipe centre, reused below to move the profile
            ' circle to the start of the sweep path.
            Dim translateVector As devDept.Geometry.Vector3D = devDept.Geometry.Vector3D.Subtract(usPitLocation, ovigin)

            Me.displayMeshPipe.Translate(translateVector)

            alignment2D = New devDept.Geometry.Point2D(usPitLocation.X, usPitLocation.Y)
            alignment2D2 = New devDept.Geometry.Point2D(dsPoint.X, dsPoint.Y)

            Dim rotDiff As Double = BELVETECUtilities.returnRadiansBetweenPoints(alignment2D, alignment2D2)

            If alignment2D.X < alignment2D2.X Then
                rotDiff = -rotDiff
            End If

            Me.displayMeshPipe.Rotate(rotDiff, devDept.Geometry.Vector3D.AxisX, usPitLocation)

            alignment2D = New devDept.Geometry.Point2D(usPitLocation.X, usPitLocation.Z)
            alignment2D2 = New devDept.Geometry.Point2D(dsPoint.X, dsPointZ)

            Dim rotDiffY As Double = BELVETECUtilities.returnRadiansBetweenPoints(alignment2D, alignment2D2)

            If alignment2D.X < alignment2D2.X Then
                rotDiffY = -rotDiffY
            End If

            'create cylinder profile
            Dim pipeProfileCircle As devDept.Eyeshot.Entities.Circle


            ' The larger plan difference decides which axis the pipe mostly runs along.
            Dim absX As Double = Math.Abs(usPitLocation.X - dsPoint.X)
            Dim absY As Double = Math.Abs(usPitLocation.Y - dsPoint.Y)

            Dim pipeCL As New List(Of devDept.Geometry.Point3D)
            pipeCL.Add(usPitLocation)
            pipeCL.Add(dsPitLocation)

            Dim pipePolyline As New devDept.Eyeshot.Entities.LinearPath(pipeCL)

            ' A pipe running mostly along X gets its profile circle in the ZY plane; otherwise ZX
            ' is used. For example, dx 30 and dy 5 choose ZY.
            If absX > absY Then
                pipeProfileCircle = New devDept.Eyeshot.Entities.Circle(devDept.Geometry.Plane.ZY, pipeHeight / 2)
            Else
                pipeProfileCircle = New devDept.Eyeshot.Entities.Circle(devDept.Geometry.Plane.ZX, pipeHeight / 2)
            End If

            pipeProfileCircle.Translate(translateVector)
            ' Sweeps the circle along the two-point centreline; the resulting tube is the mesh
            ' kept in displayMeshPipe.
            Me.displayMeshPipe = pipeProfileCircle.SweepAsMesh(pipePolyline, 0.5, CType(1, devDept.Eyeshot.Entities.sweepMethodType), CType(5, devDept.Eyeshot.Entities.Mesh.natureType))

            Me.displayMeshPipe.ColorMethod = CType(0, devDept.Eyeshot.Entities.colorMethodType)
            ' Every pipe in a network takes the network's display colour.
            displayMeshPipe.Color = curNetwork.displayColour

            ' Tags the mesh with MVSType.Pipe so it can be told apart from pit meshes.
            displayMeshPipe.EntityData = New MVSBase("", "", MVSType.Pipe, "", "", "")

            ' The material is applied after the colour is set, and only when the network enables
            ' it.
            If curNetwork.showMaterial = True Then
                BELVETECVisualisation.ApplyMaterial(displayMeshPipe, curNetwork.material, False)
            End If

            If curNetwork.showPipeLabels = True Then
                ' The label sits at the plan midpoint of the pipe; pits at X 0 and 20 put it at X
                ' 10.
                Dim pipeLine As New devDept.Geometry.Segment2D(usPitLocation, dsPoint)
                ' Halfway between the two rim levels before exaggeration; rims 12.0 upstream and
                ' 10.0 downstream give 11.0.
                Dim labelZ As Double = BELVETECVisualisation.returnExaggeratedZ(dsPit.rimLevel + (usPit.rimLevel - dsPit.rimLevel) / 2)

                Dim curLabel As New BELVETECVisLabel
                curLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(curNetwork.pipeLabelStyle)

                Dim labelText As String = "Class: " & Me.LANTERIXPipe.pipeClass & vbNewLine
                labelText = labelText & "ID: " & Me.LANTERIXPipe.pipeID & vbNewLine
                labelText = labelText & "Length: " & FormatNumber(Me.LANTERIXPipe.pipeLength, 2) & vbNewLine
                labelText = labelText & "Grade: " & FormatNumber(Me.LANTERIXPipe.plSlope4, 2) & "%" & vbNewLine
                labelText = labelText & "Flow: " & FormatNumber(Me.LANTERIXPipe.plFlow3, 2) & vbNewLine
                labelText = labelText & "Velocity: " & FormatNumber(Me.LANTERIXPipe.plVelocity6, 2) & vbNewLine

                curLabel.Prefix = labelText
                curLabel.X = pipeLine.MidPoint.X
                curLabel.Y = pipeLine.MidPoint.Y
                curLabel.Z = labelZ
                curLabel.Offset = 50
                curLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(curNetwork.pipeLabelStyle)
                curLabel.Type = "PipeNetwork"

                ' Each call appends a new label, and nothing in this class removes earlier ones.
                BELVETECPipePitManager.labelList.Add(curLabel)

            End If

        Catch ex As Exception
            ' Sets a shared flag so the caller can tell that at least one element failed.
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Issue adding pipe: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' With outlet False, this builds the upstream pit. With outlet True, it builds the downstream
    ''' pit and swaps the two points, so the mesh is placed at its own pit and turned toward the
    ''' other pit.
    ''' </summary>
    Public Sub createPitMesh(curNetwork As AJEBPipeNetwork, Optional outlet As Boolean = False)
        Try

            Dim pipeLength As Double = Me.LANTERIXPipe.pipeLength

            Dim pipeHeight As Double = Me.LANTERIXPipe.externalHeight
            Dim usPit As RoadsDrainsCommunicator.clsCommonPit = BELVETECPipePitManager.returnUSPit(Me.LANTERIXPipe)
            Dim dsPit As RoadsDrainsCommunicator.clsCommonPit = BELVETECPipePitManager.returnDSPit(Me.LANTERIXPipe)

            Dim usPoint As devDept.Geometry.Point2D
            Dim dsPoint As devDept.Geometry.Point2D

            Dim pitInvert As Double
            Dim rimLevel As Double
            Dim pitMesh As devDept.Eyeshot.Entities.Mesh
            Dim labelPit As RoadsDrainsCommunicator.clsCommonPit 'Pit to be used for labelling

            If outlet = True Then
                usPoint = New devDept.Geometry.Point2D(dsPit.pitx - BELVETECVisLocalMVSettings.XTransform, dsPit.pity - BELVETECVisLocalMVSettings.YTransform)
                dsPoint = New devDept.Geometry.Point2D(usPit.pitx - BELVETECVisLocalMVSettings.XTransform, usPit.pity - BELVETECVisLocalMVSettings.YTransform)
                ' The pit extends from the exaggerated sump level to the exaggerated rim level;
                ' for example, sump 8.0 and rim 10.5 give a height of 2.5 at an exaggeration of 1.
                pitInvert = BELVETECVisualisation.returnExaggeratedZ(dsPit.sumplevel)
                rimLevel = BELVETECVisualisation.returnExaggeratedZ(dsPit.rimLevel)
                labelPit = dsPit
            Else
                usPoint = New devDept.Geometry.Point2D(usPit.pitx - BELVETECVisLocalMVSettings.XTransform, usPit.pity - BELVETECVisLocalMVSettings.YTransform)
                dsPoint = New devDept.Geometry.Point2D(dsPit.pitx - BELVETECVisLocalMVSettings.XTransform, dsPit.pity - BELVETECVisLocalMVSettings.YTransform)
                pitInvert = BELVETECVisualisation.returnExaggeratedZ(usPit.sumplevel)
                rimLevel = BELVETECVisualisation.returnExaggeratedZ(usPit.rimLevel)
                labelPit = usPit
            End If

            Dim structureHeight As Double = 0

            Dim pitLocation As devDept.Geometry.Point3D
            Dim ovigin As devDept.Geometry.Point3D

            If curNetwork.cubeStructure = True Then
                pitLocation = New devDept.Geometry.Point3D(usPoint.X, usPoint.Y, pitInvert)
                ' ovigin is half the box's plan size, so translating by pitLocation minus ovigin
                ' moves the box back by half its width and depth; a width of 1.2 shifts it 0.6.
                ovigin = New devDept.Geometry.Point3D(curNetwork.structureWidth / 2, curNetwork.structureHeight / 2, 0)
                ' structureHeight is used as the box's plan depth, and the vertical size is always
                ' rim minus sump.
                pitMesh = devDept.Eyeshot.Entities.Mesh.CreateBox(curNetwork.structureWidth, curNetwork.structureHeight, rimLevel - pitInvert)
            Else
                pitLocation = New devDept.Geometry.Point3D(usPoint.X, usPoint.Y, pitInvert)
                ovigin = New devDept.Geometry.Point3D(0, 0, 0)
                ' Round pits use structureRadius and need no plan offset, so translating by
                ' pitLocation puts the base at the sump.
                pitMesh = devDept.Eyeshot.Entities.Mesh.CreateCylinder(curNetwork.structureRadius, rimLevel - pitInvert, CInt(Me.meshQuality))
            End If

            Dim translateVector As devDept.Geometry.Vector3D = devDept.Geometry.Vector3D.Subtract(pitLocation, ovigin)

            pitMesh.Translate(translateVector)

            Dim alignment2D As New devDept.Geometry.Point2D(usPoint.X, usPoint.Y)
            Dim alignment2D2 As New devDept.Geometry.Point2D(dsPoint.X, dsPoint.Y)

            Dim rotDiff As Double = BELVETECUtilities.returnRadiansBetweenPoints(alignment2D, alignment2D2)
            ' Turns the pit about the vertical axis through its own location to face the other pit
            ' in plan; this is visible only on the box.
            pitMesh.Rotate(rotDiff, devDept.Geometry.Vector3D.AxisZ, pitLocation)

            pitMesh.EntityData = New MVSBase("", "", MVSType.Pit, "", "", "")

            pitMesh.ColorMethod = CType(0, devDept.Eyeshot.Entities.colorMethodType)
            pitMesh.Color = curNetwork.displayColour

            If curNetwork.showMaterial = True Then
                BELVETECVisualisation.ApplyMaterial(pitMesh, curNetwork.material, False)
            End If

            ' Keeps outlet and upstream pit meshes in separate fields, because one object can
            ' produce both.
            If outlet = True Then
                displayMeshOutletPit = pitMesh
            Else
                displayMeshPit = pitMesh
            End If

            If curNetwork.showStructureLabels = True Then
                Dim curLabel As New BELVETECVisLabel
                curLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(curNetwork.structureLabelStyle)


                Dim labelText As String = "Type: " & labelPit.pitType & vbNewLine
                labelText = labelText & "Rim Level: " & FormatNumber(labelPit.rimLevel, 2) & vbNewLine
                labelText = labelText & "Sump Level: " & FormatNumber(labelPit.sumplevel, 2) & vbNewLine
                ' A chainage of zero is treated as having no chainage, and that line is left out.
                If labelPit.roadChainage <> 0 Then
                    labelText = labelText & "CH: " & FormatNumber(labelPit.roadChainage, 2) & vbNewLine
                End If

                curLabel.Prefix = labelText
                ' The label uses the pit's plan position and its exaggerated rim level.
                curLabel.X = usPoint.X
                curLabel.Y = usPoint.Y
                curLabel.Z = rimLevel
                curLabel.Offset = 50
                curLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(curNetwork.structureLabelStyle)
                curLabel.Type = "PipeNetwork"

                BELVETECPipePitManager.labelList.Add(curLabel)
            End If
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Issue adding pit: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the pipe first, then its upstream pit, and then the outlet pit only when dsInvert2
    ''' exactly equals outletElevation.
    ''' </summary>
    Public Sub createMesh(ByVal curNetwork As AJEBPipeNetwork)
        createPipeMesh(curNetwork)
        createPitMesh(curNetwork)

        If Me.LANTERIXPipe.dsInvert2 = curNetwork.outletElevation Then
            createPitMesh(curNetwork, True)
        End If

    End Sub

End Class
