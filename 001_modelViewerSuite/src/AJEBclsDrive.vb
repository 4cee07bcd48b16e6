' Simulates a driver's view along a road alignment in an Eyeshot design control. The constructor
' samples ground-level vehicle positions along the named road at fixed chainage steps. Unless
' drive recording is on, it also adds a yellow sphere as a sight target. Each UpdateDrive call
' reads the next sampled position, raises it by the eye height and aims the camera at a point
' SightDistance further along the road, then moves the sphere and advances Chainage and Index
' together. returnTarget stores the current and previous target coordinates in fields that
' DrawTarget uses to shift the sphere, so it must run before DrawTarget in each step.
Imports devDept
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports ardLibraries.modPublics

Public Class AJEBclsDrive

  ''' <summary>
  ''' Parallel lists filled by CalculateVehiclePositions. Each ground point has its chainage at the
  ''' same position in ChainageIndex, and Index walks both.
  ''' </summary>
  Public VehiclePosition As New List(Of Point3D)
  Public ChainageIndex As New List(Of Double)

  Public Road As String
  Public Chainage As Double = 0
  Public EndChainage As Double = 500000
  Public Increment As Double = 1
  Public Index As Integer = 0
  Public TargetHeight As Double
  Public TargetOffset As Double
  Public TargetX As Double
  Public TargetY As Double
  Public TargetZ As Double
  Public PreviousX As Double
  Public PreviousY As Double
  Public PreviousZ As Double
  Public SightDistance As Double
  Public StartReverseChainage As Double
  Public ReverseDirection As Boolean
  Public ShowTarget As Boolean
  Public EyeHeight As Double
  Public Offset As Double
  Public maxAngle As Double = 0
  Public LastOffsetLine As Entities.Line

  Public lastPoint As Point3D
  Public currentDirection As New Geometry.Vector3D


  Public Sub New(_Road As String, _StartChainage As Double, _Increment As Double, _EyeHeight As Double, _Offset As Double, _TargetHeight As Double, _TargetOffset As Double, _SightDistance As Double, _ReverseDirection As Boolean, _ShowTarget As Boolean, ByRef myVP As Eyeshot.Control.Design)

    'set the variables
    Road = _Road
    Chainage = _StartChainage
    Increment = _Increment
    EyeHeight = _EyeHeight
    Offset = _Offset
    TargetHeight = _TargetHeight
    TargetOffset = _TargetOffset
    SightDistance = _SightDistance
    ReverseDirection = _ReverseDirection
    ShowTarget = _ShowTarget
    Index = 0

    'calculate the vehicle positions
    Try
      ' Sampling failures are swallowed, which can leave VehiclePosition empty; UpdateDrive then
      ' does nothing.
      CalculateVehiclePositions(myVP)
    Catch ex As Exception

    End Try

    ' Drive recording always suppresses the target sphere.
    If ShowTarget = True And BELVETECVisAVI.DriveRecord Then
      ShowTarget = False
    End If

    If ShowTarget = True Then
      Try
        'add target to the view
        Dim myTarget As Eyeshot.Entities.Mesh
        ' Half the height as radius makes the sphere's diameter equal TargetHeight.
        Dim myTargetRadius As Double = TargetHeight / 2

        myTarget = Eyeshot.Entities.Mesh.CreateSphere(myTargetRadius, 50, 50, Eyeshot.Entities.Mesh.natureType.Smooth)
        myTarget.ColorMethod = Eyeshot.Entities.colorMethodType.byLayer
        myTarget.Color = Color.Yellow

        ' The triangle array's upper bound is recorded so DrawTarget and RemoveTarget can tell
        ' this sphere apart from other yellow meshes.
        BELVETECVisualisation.TargetTriangleCount = UBound(myTarget.Triangles)
        myVP.Entities.Add(myTarget)
      Catch ex As Exception

      End Try
    End If


    If ShowTarget = False Then


      Try
        ' Removes a yellow sphere with the recorded triangle count that is already in the view.
        RemoveTarget(myVP)
      Catch ex As Exception

      End Try

    End If
  End Sub
  Public Sub UpdateDrive(ByRef myVP As Eyeshot.Control.Design)
    Dim vehiclePoint As New Point3D
    Dim targetPoint As Point3D
    Try
      'update the drive, position vehicle against target
      If VehiclePosition.Count > 0 Then
        ' The camera eye sits EyeHeight above the sampled ground point at the current Index.
        vehiclePoint.X = VehiclePosition(Index).X
        vehiclePoint.Y = VehiclePosition(Index).Y
        vehiclePoint.Z = VehiclePosition(Index).Z + EyeHeight
        'get the target point

        targetPoint = returnTarget()

        If ShowTarget = False Then
          ' The returned value is used as a percentage grade at the current chainage. With grade 2
          ' and SightDistance 100, a forward drive aims 2 below eye level and a reverse drive 2
          ' above.
          Dim myChainage As Double = BELVETECUtilities.returnVCGrade(Road, Chainage)
          Dim myDistance As Double
          If ReverseDirection = True Then
            myDistance = SightDistance * (myChainage / 100)
          Else
            myDistance = SightDistance * (-(myChainage / 100))
          End If
          targetPoint.Z = vehiclePoint.Z + myDistance
        End If

        ' A non-positive aim height falls back to the ground level of the vehicle position.
        If targetPoint.Z <= 0 Then
          targetPoint.Z = VehiclePosition(Index).Z
        End If


        'calculate the dist between the two points
        Dim VehicleToTarget As New Geometry.Vector3D

        'create a vector for the movement here
        targetPoint.Z = targetPoint.Z + TargetHeight

        ' The line runs from target back to vehicle. Its direction sets the view, and its length,
        ' used as the camera distance from the target, puts the camera at the eye point.
        Dim LineToTarget As New Entities.Line(New Point3D(targetPoint.X, targetPoint.Y, targetPoint.Z), New Point3D(vehiclePoint.X, vehiclePoint.Y, vehiclePoint.Z))

        VehicleToTarget = LineToTarget.Direction


        myVP.SetView(VehicleToTarget, False, 10, False)

        myVP.ActiveViewport.Camera.Target = New Point3D(targetPoint.X, targetPoint.Y, targetPoint.Z)
        myVP.ActiveViewport.Camera.Distance = LineToTarget.Length

        currentDirection = VehicleToTarget
        myVP.ActiveViewport.Camera.UpdateLocation()

        myVP.AdjustNearAndFarPlanes()
        ' While an animation loop is running, the redraw is left to that loop.
        If BELVETECVisualisation.visform.animating = False Then
          myVP.Invalidate()
        End If

        If ShowTarget = True Then
          DrawTarget(myVP)
        End If

        ' Chainage and Index advance together; VehiclePosition is already reversed for a reverse
        ' drive. Index is not bounded here: once it passes the last position, the read throws and
        ' the Try ends the call with nothing changed.
        If ReverseDirection = True Then
          Chainage = Chainage - Increment
        Else
          Chainage = Chainage + Increment
        End If
        Index = Index + 1

      Else

      End If


    Catch ex As Exception

    End Try
  End Sub
  ''' <summary>
  ''' Rebuilds both position lists from the alignment data, sampling every Increment of chainage
  ''' with the lateral offset and the primary surface elevation.
  ''' </summary>
  Public Sub CalculateVehiclePositions(ByRef myVP As Eyeshot.Control.Design)
    Dim LocalIndex As Integer
    ' This local Index shadows the field, so sampling leaves the drive's own Index untouched.
    Dim Index As Integer
    Dim Steps As Integer
    Dim cChainage As Double
    Dim myoffset As Double
    Dim TheChainage As Integer

    myalign.createAlignmentList()

    VehiclePosition.Clear()
    ChainageIndex.Clear()

    Dim RoadList As New List(Of String)
    LANTERIXApi.Lists.returnRoadList(RoadList, False)

    For LocalIndex = 1 To myalign.count
      ' Only alignments named Road that also appear in the road list are sampled. TheChainage
      ' keeps the last matching alignment index for the reverse start.
      If myalign.name(LocalIndex) = Road Then
        TheChainage = LocalIndex

        For Each section In RoadList

          If myalign.name(LocalIndex) = section Then
            ' Steps is rounded to an integer and the loop stops at Steps - 1, so the ending
            ' station itself is not sampled: start 100, end 600 and Increment 1 give chainages 100
            ' to 599.
            Steps = (myalign.endingStation(LocalIndex) - myalign.startIngStation(LocalIndex)) / Increment
            For Index = 0 To Steps - 1

              Try

                Dim vehiclePoint As New Point3D
                Dim x As Double
                Dim y As Double
                Dim z As Double

                If Index = 0 Then
                  cChainage = myalign.startIngStation(LocalIndex)
                  EndChainage = myalign.endingStation(LocalIndex)
                Else
                  cChainage = myalign.startIngStation(LocalIndex) + (Index * Increment)
                End If
                If ReverseDirection = True Then
                  ' In reverse, the offset is mirrored to the other side of the centreline.
                  myoffset = Offset * -1
                Else
                  myoffset = Offset
                End If

                'convert to survey coordinates
                myalign.pointLocation(LocalIndex, cChainage, myoffset, x, y, z)

                ' Positions are stored in local model coordinates, while the surface elevation is
                ' looked up with the original survey coordinates.
                x = x - BELVETECVisLocalMVSettings.XTransform
                y = y - BELVETECVisLocalMVSettings.YTransform
                Dim z1 As Double = BELVETECUtilities.returnElevation(BELVETECVisLocalMVSettings.primarySurface.SurfaceName, x + BELVETECVisLocalMVSettings.XTransform, y + BELVETECVisLocalMVSettings.YTransform)
                ' Points at -1000 or lower are dropped, so chainages can have gaps; the two lists
                ' still stay aligned with each other.
                If z1 > -1000 Then
                  vehiclePoint.X = x
                  vehiclePoint.Y = y
                  vehiclePoint.Z = z1
                  VehiclePosition.Add(vehiclePoint)
                  ChainageIndex.Add(cChainage)
                End If

              Catch ex As Exception

              End Try
            Next
          End If
        Next
      End If
    Next

    If ReverseDirection = True Then
      ' Reversing both lists makes Index 0 the far end, and Chainage starts at that alignment's
      ' ending station rounded to two decimals.
      VehiclePosition.Reverse()
      ChainageIndex.Reverse()
      Chainage = FormatNumber(myalign.endingStation(TheChainage), 2)
      StartReverseChainage = Chainage
    End If

  End Sub
  ''' <summary>
  ''' Finds the aim point SightDistance ahead of Chainage in the travel direction, clamped to the
  ''' alignment's start or end. Driving forward from 480 with SightDistance 100 on an alignment
  ''' ending at 500 gives 500. The returned Z is ground level plus half of TargetHeight.
  ''' </summary>
  Public Function returnTarget() As Point3D
    Dim LocalIndex As Integer
    Dim Index As Integer
    Dim nextIndex As Integer
    Dim cChainage As Double
    Dim targetPoint As New Point3D
    Dim Myoffset As Double

    myalign.createAlignmentList()

    Dim RoadList As New List(Of String)
    LANTERIXApi.Lists.returnRoadList(RoadList, False)

    For LocalIndex = 1 To myalign.count
      If myalign.name(LocalIndex) = Road Then

        For Each section In RoadList
          If myalign.name(LocalIndex) = section Then
            If ReverseDirection = False Then
              If Chainage + SightDistance > myalign.endingStation(LocalIndex) Then
                cChainage = myalign.endingStation(LocalIndex)
              Else
                cChainage = Chainage + SightDistance
              End If
              Myoffset = TargetOffset

            Else


              If Chainage - SightDistance < myalign.startIngStation(LocalIndex) Then
                cChainage = myalign.startIngStation(LocalIndex)
              Else
                cChainage = Chainage - SightDistance
              End If
              Myoffset = TargetOffset * -1
            End If

            Dim x As Double
            Dim y As Double
            Dim z As Double


            'convert to survey coordinates
            myalign.pointLocation(LocalIndex, cChainage, Myoffset, x, y, z)

            x = x - BELVETECVisLocalMVSettings.XTransform
            y = y - BELVETECVisLocalMVSettings.YTransform
            Dim z1 As Double = BELVETECUtilities.returnElevation(BELVETECVisLocalMVSettings.primarySurface.SurfaceName, x + BELVETECVisLocalMVSettings.XTransform, y + BELVETECVisLocalMVSettings.YTransform)
            targetPoint.X = x
            targetPoint.Y = y
            targetPoint.Z = z1 + (TargetHeight / 2)

            ' The previous target is saved before being overwritten so DrawTarget can move the
            ' sphere by the difference. Both Z values carry the same added height, which cancels
            ' out in that difference.
            PreviousX = TargetX
            PreviousY = TargetY
            PreviousZ = TargetZ + (TargetHeight / 2)

            TargetX = x
            TargetY = y
            TargetZ = z1 + (TargetHeight / 2)

          End If
        Next
      End If
    Next

    Return targetPoint

  End Function
  ''' <summary>
  ''' Recognises the target sphere by its yellow colour, Mesh type and the triangle upper bound
  ''' stored at creation. Each match is translated by the target's last step, and the entities are
  ''' regenerated.
  ''' </summary>
  Public Sub DrawTarget(ByRef myVP As Eyeshot.Control.Design)
    Dim counter As Integer = 0
    For Each ent As Eyeshot.Entities.Entity In myVP.Entities
      counter = counter + 1
      If ent.Color = Color.Yellow Then
        If ent.GetType.ToString = "devDept.Eyeshot.Entities.Mesh" Then

          Dim Mesh As Mesh = ent

          If UBound(Mesh.Triangles) = BELVETECVisualisation.TargetTriangleCount Then

            Dim z As Double = (TargetHeight / 2) + TargetZ
            Dim targetPoint As New Point3D(TargetX, TargetY, z)
            Dim previousPoint As New Point3D(PreviousX, PreviousY, PreviousZ)

            Dim translateVector As Vector3D = Vector3D.Subtract(targetPoint, previousPoint)
            ent.Translate(translateVector)

            myVP.Entities.Regen()

          End If

        End If

      End If
    Next
  End Sub
  ''' <summary>
  ''' Remembers only the last matching sphere, so one target is removed per call.
  ''' </summary>
  Public Sub RemoveTarget(ByRef myVP As Eyeshot.Control.Design)
    Dim remove As Entities.Mesh
    For Each e As Eyeshot.Entities.Entity In myVP.Entities
      Try
        If e.Color = Color.Yellow Then
          If e.GetType.ToString = "devDept.Eyeshot.Entities.Mesh" Then

            Dim Mesh As Mesh = e
            If UBound(Mesh.Triangles) = BELVETECVisualisation.TargetTriangleCount Then
              remove = e
            End If


          End If
        End If

      Catch

      End Try
    Next
    myVP.Entities.Remove(remove)
  End Sub
End Class
