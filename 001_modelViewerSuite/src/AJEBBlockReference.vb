''' <summary>
''' An Eyeshot block reference that moves its linked SolmeFenObject along that object's alignment,
''' one chainage step per animation frame. Animate runs on each frame unless the form is recording,
''' updating an AVI frame or refreshing. The first instance to find blockRefCameraControlSet unset
''' takes on camera duty, stepping the drive timer or the video frame, and then every instance calls
''' updateModelDetails. That method advances the chainage, wraps it at the alignment ends, and
''' stores a translation, a turn about Z and a grade angle in fields. MoveTo reads those fields
''' while drawing, applies them to the model-view matrix and copies the insertion point back to the
''' object.
''' </summary>
Public Class BELVETECBlockReference
    Inherits devDept.Eyeshot.Entities.BlockReference
    Public startOrientation As devDept.Geometry.Quaternion
    Public finalOrientation As devDept.Geometry.Quaternion
    Public deltaT As Double
    Private t As Double = 0
    Public controlsCamera As Boolean = False
    Public translationVect As devDept.Geometry.Vector3D
    Private rotationAxis As devDept.Geometry.Vector3D
    Private rotationAngle As Double
    Public firstPt As devDept.Geometry.Point3D
    Private CurrentrotateAngleAxisX As Double
    Private rotateAngleAxisX As Double
    Private customTransform As devDept.Geometry.Transformation
    Public isAnimating As Boolean = False
    Public updateAnimatePos As Boolean = False
    Public firstOne As Boolean = True
    Private delta As devDept.Geometry.Vector3D
    Private rotationAxisGrade As devDept.Geometry.Vector3D
    Private currentAngleAsRadians As Double
    Private newAngleasRadians As Double
    Private myObject As SolmeFenObject
    Private startElevation As Double = 0

    Private moveToPos As devDept.Geometry.Point3D
    Private movefrom As devDept.Geometry.Point3D


    Public Sub New(ByVal t As devDept.Geometry.Transformation, ByVal blockName As String)
        MyBase.New(t, blockName)
    End Sub

    Private Sub updateModelDetails()
        Try

            ' The object is looked up again each frame from EntityData. Any exception here lands
            ' in the empty catch, leaving the previous frame's values in place.
            myObject = AJEBclsVisObjects.returnObject(CStr(Me.EntityData))
            If Not myObject.isAnimated Then Exit Sub
            ' A reset request restarts the first-frame setup below and is cleared here.
            If myObject.animateReset Then
                firstOne = True
                myObject.animateReset = False
            End If
            Dim curChainage As Double = myObject.position.horizontal.chainage

            ' The step per frame scales with animationSpeed and the unit setting. For example,
            ' speed 60 in metric gives 60 × 0.277778 × 0.033 ≈ 0.55 chainage per frame.
            Dim incAmount As Double = If(ardLibraries.modPublics.zdat.myDefaults.isMetric(), myObject.animationSpeed * 0.277778 * 0.033, myObject.animationSpeed * 1.46667 * 0.033)
            Dim startChainage As Double = myObject.position.horizontal.returnStartChainage()
            Dim endchainage As Double = myObject.position.horizontal.returnEndChainage()
            If Not myObject.animateReverse Then
                ' Going forward past the end restarts at startChainage. Going in reverse below the
                ' start restarts one step short of endchainage.
                curChainage = If(curChainage + incAmount > endchainage, startChainage, curChainage + incAmount)
            Else
                curChainage = If(curChainage - incAmount < startChainage, endchainage - incAmount, curChainage - incAmount)
            End If

            ' Runs only on the first frame after a start or reset. It backs up the object's
            ' rotation, chainage and insertion and fixes the starting heading, so later turns
            ' about Z are measured from that heading.
            If firstOne Then
                myObject.backupRotation = myObject.position.horizontal.rotation
                myObject.backupChainage = myObject.position.horizontal.chainage
                myObject.backupInsX = myObject.InsertionX
                myObject.backupInsY = myObject.InsertionY
                myObject.backupInsZ = myObject.InsertionZ
                myObject.position.updateReference()
                currentAngleAsRadians = devDept.Geometry.Utility.DegToRad(myObject.position.horizontal.rotation)
            End If

            myObject.position.horizontal.chainage = curChainage
            myObject.position.updateReference()

            ' Alignment coordinates are shifted by XTransform and YTransform into local model
            ' coordinates; the elevation is not shifted.
            moveToPos = New devDept.Geometry.Point3D(myObject.position.horizontal.pointLocation.X - BELVETECVisLocalMVSettings.XTransform,
                                                                                myObject.position.horizontal.pointLocation.Y - BELVETECVisLocalMVSettings.YTransform,
                                                                                myObject.position.vertical.elevation)
            movefrom = New devDept.Geometry.Point3D(myObject.InsertionX, myObject.InsertionY, myObject.InsertionZ)
            Dim furtherPoint As ardLibraries.AJEBGeom.point = myObject.position.horizontal.returnPoint(curChainage, 5)
            If firstOne Then
                ' The grade axis is set only once, lying level at the current insertion height and
                ' pointing from the new position towards returnPoint(curChainage, 5).
                rotationAxisGrade = New devDept.Geometry.Vector3D(New devDept.Geometry.Point3D(moveToPos.X, moveToPos.Y, myObject.InsertionZ), New devDept.Geometry.Point3D(furtherPoint.X - BELVETECVisLocalMVSettings.XTransform, furtherPoint.Y - BELVETECVisLocalMVSettings.YTransform, myObject.InsertionZ))
            End If


            Dim nextPos As BELVETECPosition = New BELVETECPosition()
            ' A clone probes one unit ahead, or one unit behind in reverse, and is clamped to stay
            ' 0.01 inside the alignment ends.
            myObject.position.clone(nextPos)
            If Not myObject.animateReverse Then
                nextPos.horizontal.chainage = Math.Min(nextPos.horizontal.chainage + 1, myObject.position.horizontal.returnEndChainage() - 0.01)
            Else
                nextPos.horizontal.chainage = Math.Max(nextPos.horizontal.chainage - 1, myObject.position.horizontal.returnStartChainage() + 0.01)
            End If
            nextPos.updateReference()

            nextPos.horizontal.pointLocation.X -= BELVETECVisLocalMVSettings.XTransform
            nextPos.horizontal.pointLocation.Y -= BELVETECVisLocalMVSettings.YTransform
            ' In reverse the points are swapped, so the sign of the grade follows the direction of
            ' travel.
            rotateAngleAxisX = If(myObject.animateReverse, getAngleRad(New ardLibraries.AJEBGeom.point(nextPos.horizontal.pointLocation.X, nextPos.horizontal.pointLocation.Y, nextPos.vertical.elevation), New ardLibraries.AJEBGeom.point(moveToPos.X, moveToPos.Y, moveToPos.Z)), getAngleRad(New ardLibraries.AJEBGeom.point(moveToPos.X, moveToPos.Y, moveToPos.Z), New ardLibraries.AJEBGeom.point(nextPos.horizontal.pointLocation.X, nextPos.horizontal.pointLocation.Y, nextPos.vertical.elevation)))
            delta = devDept.Geometry.Vector3D.Subtract(moveToPos, movefrom)
            newAngleasRadians = devDept.Geometry.Utility.DegToRad(myObject.position.horizontal.rotation)
            ' The block is hidden when the elevation is below -100 or the object is marked
            ' invisible.
            Me.Visible = myObject.position.vertical.elevation >= -100 AndAlso myObject.visible
            ' These flags tell MoveTo that fresh values are ready.
            updateAnimatePos = True
            isAnimating = True
            firstOne = False
        Catch ex As Exception

        End Try
    End Sub
    Protected Overrides Sub Animate(ByVal frameNumber As Integer)
        Try
            If Not BELVETECVisualisation.visform.recordingVideo AndAlso Not BELVETECVisAVI.updatingFrame AndAlso Not BELVETECVisualisation.visform.refreshing Then
                ' The shared flag lets only the first instance that gets here control the camera;
                ' the others only update their own models.
                If Not BELVETECVisualisation.visform.blockRefCameraControlSet Then
                    controlsCamera = True
                    BELVETECVisualisation.visform.blockRefCameraControlSet = True
                End If

                If controlsCamera Then
                    ' While a drive runs, its timer is stopped and its tick called directly, so
                    ' drive steps keep pace with animation frames. Otherwise, a camera animation
                    ' steps one video frame and redraws.
                    If BELVETECVisualisation.visform.DriveRunning Then
                        BELVETECTimers.stopDriveTimer()
                        BELVETECVisualisation.visform.driveTimer_Tick(Nothing, Nothing)
                    ElseIf BELVETECVisualisation.visform.cameraAnimating Then
                        Try
                            BELVETECVisualisation.visform.recordVideoForm.Timer1.Stop()
                        Catch ex As Exception

                        End Try
                        BELVETECVisualisation.visform.recordVideoForm.incrementVideoFrame()
                        BELVETECVisualisation.visform.eyeVisualisation.Update()
                    End If

                End If
                updateModelDetails()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Overrides Sub MoveTo(ByVal data As devDept.Eyeshot.DrawParams)

        ' Without fresh values from updateModelDetails, the block draws as the base class does.
        If updateAnimatePos Then


            ' The turn about Z is the whole heading change since the first frame, pivoting about
            ' InsertionPoint.
            Dim rotateAngleAxisZ As Double = newAngleasRadians - currentAngleAsRadians
            Dim rotZ As devDept.Geometry.Rotation = New devDept.Geometry.Rotation(rotateAngleAxisZ, devDept.Geometry.Vector3D.AxisZ,
                                                                                  New devDept.Geometry.Point3D(Me.InsertionPoint.X, Me.InsertionPoint.Y, Me.InsertionPoint.Z))


            ' The translation and Z turn are combined, then the full rotateAngleAxisX is applied
            ' about rotationAxisGrade around InsertionPoint.
            customTransform = New devDept.Geometry.Translation(delta) * rotZ

            Dim angleAxisXGrade As Double = rotateAngleAxisX - CurrentrotateAngleAxisX
            Dim rotGradX As devDept.Geometry.Rotation = New devDept.Geometry.Rotation(rotateAngleAxisX, rotationAxisGrade,
                                                                                  New devDept.Geometry.Point3D(Me.InsertionPoint.X, Me.InsertionPoint.Y, Me.InsertionPoint.Z))
            customTransform *= rotGradX

            ' Applied to the render context before the base draw, so the block's geometry appears
            ' in the moved pose.
            data.RenderContext.MultMatrixModelView(customTransform)
            MyBase.MoveTo(data)
            myObject.InsertionX = Me.InsertionPoint.X
            myObject.InsertionY = Me.InsertionPoint.Y
            myObject.InsertionZ = Me.InsertionPoint.Z
            myObject.currentRotation = myObject.position.horizontal.rotation
            ' Recording the grade angle and the insertion values lets the next frame's delta start
            ' from this pose.
            CurrentrotateAngleAxisX = rotateAngleAxisX
        Else
            MyBase.MoveTo(data)
        End If

    End Sub

    ''' <summary>
    ''' Gives the angle of a rise of p2.Z − p1.Z over a run of 1, matching the one-unit probe. A
    ''' rise of 0.05 gives about 0.04996 rad; X and Y are ignored.
    ''' </summary>
    Private Function getAngleRad(ByVal p1 As ardLibraries.AJEBGeom.point, ByVal p2 As ardLibraries.AJEBGeom.point) As Double

        Return Math.Atan2(p2.Z - p1.Z, 1)
        End Function

End Class
