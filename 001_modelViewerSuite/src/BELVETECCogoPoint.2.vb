' Keeps the block references of managed cogo points in step with their point data, and controls
' how those blocks draw in viewports. The manager methods walk the shared
' BELVETECCogoPointManager.pointList. updatePointAttributes rewrites attribute text and visibility
' from each point's style, and updatePointPosition recomputes coordinates and reference properties
' from a point's dynamic position. Two DrawableOverrule subclasses find the drawn block's point in
' that same list by ObjectId. They push a model transform for viewport scale and twist when both
' the style's viewportScale/viewportRotate flags and the manager's applyAutoCogoPoint switches
' allow it. The second overrule draws the style's block definition member by member, building
' attribute text as it draws.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Runtime
Imports devDept.Serialization
Imports ardLibraries
Imports modelViewerSuite.eventArgs
Imports modelViewerSuite.styles
Imports modelViewerSuite.supportClasses

Partial Public Class BELVETECCogoPointManager

    ''' <summary>
    ''' Updates all points inside one transaction that is committed once at the end. An exception on
    ''' one point is caught inside the loop, so the remaining points are still processed and the
    ''' earlier changes still commit.
    ''' </summary>
    Public Shared Sub updatePointAttributes()

        ' The shared loading flag is a re-entrancy guard: a call that arrives while an update is
        ' already running returns at once instead of rewriting the same attributes again.
        If loading = True Then
            Exit Sub
        End If

        loading = True

        Dim curDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim curDB As Database = curDoc.Database

        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        ' A document lock is taken because the block references and attributes are opened for
        ' write against the active document.
        Using doclock As DocumentLock = curDoc.LockDocument

            Using acTrans As Transaction = curDB.TransactionManager.StartTransaction
                For Each pt As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
                    Try

                        Dim blkRef As BlockReference = acTrans.GetObject(pt.objectIDBlock, OpenMode.ForWrite)

                        If blkRef IsNot Nothing Then

                            Dim attCol As AttributeCollection = blkRef.AttributeCollection
                            ' Symbol-only status is looked up once per point by GUID and then
                            ' applies to every attribute of that block.
                            Dim symbolOnly As Boolean = BELVETECCogoPointUtilities.isSymbolOnly(pt.GUID)
                            For Each objID As ObjectId In attCol

                                ' TryCast gives Nothing for any non-attribute object, and passing
                                ' False means erased objects are not opened.
                                Dim att As AttributeReference = TryCast(acTrans.GetObject(objID, OpenMode.ForWrite, False), AttributeReference)

                                If att IsNot Nothing Then

                                    'dynamic labels
                                    Dim writeText As String = pt.style.returnFormattedString(att.Tag)
                                    ' An empty formatted string leaves the attribute's current
                                    ' text in place rather than blanking it.
                                    If Not writeText = "" Then
                                        att.TextString = writeText
                                    End If
                                    'dynamic labels

                                End If

                                ' Symbol-only points hide every attribute; otherwise each
                                ' attribute follows the display setting of the property that the
                                ' style links to its tag.
                                If symbolOnly = True Then
                                    att.Visible = False
                                Else
                                    Dim propertyName As String = pt.style.returnPropertyName(att.Tag)
                                    att.Visible = BELVETECPropertyDisplayManager.isPropertyVisible(propertyName)
                                End If

                                att.Dispose()

                            Next

                        End If

                        blkRef.Dispose()
                    Catch ex As System.Exception

                    End Try
                Next

                acTrans.Commit()
            End Using

        End Using

        loading = False
    End Sub

    ''' <summary>
    ''' For a dynamically positioned point, refreshes the reference, copies plan position and
    ''' elevation into pointDetails, and writes the reference properties. For a static point with an
    ''' alignment, only alignment, chainage and offset are refreshed from its fixed XY. Labels are
    ''' rebuilt through setupCoreProperties only when a dynamic position or a second elevation was
    ''' evaluated.
    ''' </summary>
    Public Shared Sub updatePointPosition(ByVal curPoint As BELVETECCogoPoint)
        Try
            Dim updateLabelPosition As Boolean = False
            If curPoint.useDynamicPosition = True Then
                ' updateReference must run first so the horizontal and vertical values read below
                ' reflect the current reference geometry.
                curPoint.dynamicPosition.updateReference()

                Try
                    If curPoint.dynamicPosition.horizontal IsNot Nothing Then
                        If curPoint.pointDetails Is Nothing Then
                            curPoint.pointDetails = New BELVETECGeom.point
                        End If
                        ' When the horizontal location is missing, an empty point is created and
                        ' pointDetails keeps its old coordinates for this pass. Coordinates are
                        ' copied only when a location already exists.
                        If curPoint.dynamicPosition.horizontal.pointLocation Is Nothing Then
                            curPoint.dynamicPosition.horizontal.pointLocation = New BELVETECGeom.point
                        Else
                            curPoint.pointDetails.X = curPoint.dynamicPosition.horizontal.pointLocation.X
                            curPoint.pointDetails.Y = curPoint.dynamicPosition.horizontal.pointLocation.Y
                            ' The height comes from the vertical reference's elevation, not from
                            ' the horizontal location.
                            curPoint.pointDetails.Z = curPoint.dynamicPosition.vertical.elevation
                        End If
                    End If
                Catch ex As Autodesk.AutoCAD.Runtime.Exception

                End Try

                ' This is set before the property writes, so the labels are still rebuilt if one
                ' of the writes below throws partway through.
                updateLabelPosition = True
                Try
                    If curPoint.dynamicPosition.horizontal.referenceAlignment <> "" Then
                        curPoint.setPropertyValue("Alignment", curPoint.dynamicPosition.horizontal.referenceAlignment)
                    End If
                    ' The stored chainage and offset are the base values plus the added values;
                    ' for example, chainage 120 with addedChainage 5 is written as 125.
                    curPoint.setPropertyValue("Chainage", curPoint.dynamicPosition.horizontal.chainage + curPoint.dynamicPosition.horizontal.addedChainage)
                    curPoint.setPropertyValue("Offset", curPoint.dynamicPosition.horizontal.offset + curPoint.dynamicPosition.horizontal.addedOffset)

                    ' For staticXY references, the chainage and offset just written are replaced
                    ' by values measured from pointDetails' XY against the reference alignment.
                    If curPoint.dynamicPosition.horizontal.positionType = BELVETECEnums.positionReferenceType.staticXY Then

                        If curPoint.dynamicPosition.horizontal.referenceAlignment <> "" Then
                            Dim chainageValue = LANTERIXApi.Alignments.returnChainage(curPoint.dynamicPosition.horizontal.referenceAlignment, curPoint.pointDetails.X, curPoint.pointDetails.Y)
                            Dim offsetValue = LANTERIXApi.Alignments.returnOffset(curPoint.dynamicPosition.horizontal.referenceAlignment, curPoint.pointDetails.X, curPoint.pointDetails.Y)
                            curPoint.setPropertyValue("Chainage", chainageValue)
                            curPoint.setPropertyValue("Offset", offsetValue)
                        End If

                    End If
                    curPoint.setPropertyValue("String", curPoint.dynamicPosition.vertical.referenceString)
                    curPoint.setPropertyValue("Surface", curPoint.dynamicPosition.vertical.referenceSurface)
                    curPoint.setPropertyValue("String Code", curPoint.dynamicPosition.horizontal.referenceCode)
                    curPoint.setPropertyValue("Reference Grade", curPoint.dynamicPosition.vertical.slope)
                    curPoint.setPropertyValue("Added Level", curPoint.dynamicPosition.vertical.addedElevation)

                    ' The horizontal string code takes precedence. The vertical one replaces the
                    ' value written above only when the horizontal code is empty.
                    If curPoint.dynamicPosition.horizontal.referenceCode = "" Then
                        curPoint.setPropertyValue("String Code", curPoint.dynamicPosition.vertical.referenceCode)
                    End If

                    ' Crossfall is computed only when both a vertical code and a vertical string
                    ' are set, using the point's plan position.
                    If curPoint.dynamicPosition.vertical.referenceCode <> "" And curPoint.dynamicPosition.vertical.referenceString <> "" Then
                        Dim xShift = BELVETECUtilities.returnCrossfall(curPoint.dynamicPosition.vertical.referenceString, curPoint.dynamicPosition.vertical.referenceCode, curPoint.pointDetails.X, curPoint.pointDetails.Y)
                        curPoint.setPropertyValue("Code Crossfall", xShift)
                    End If
                Catch ex As Autodesk.AutoCAD.Runtime.Exception

                End Try

            Else
                'fix for autocogopoints loop settings
                If curPoint.dynamicPosition IsNot Nothing Then
                    ' Without a dynamic position, a point that has a reference alignment still
                    ' gets its alignment name, chainage and offset recomputed from its fixed XY.
                    ' updateLabelPosition stays False here unless the second elevation below sets
                    ' it.
                    If curPoint.dynamicPosition.horizontal.referenceAlignment <> "" Then
                        curPoint.setPropertyValue("Alignment", curPoint.dynamicPosition.horizontal.referenceAlignment)
                        Dim chainageValue = LANTERIXApi.Alignments.returnChainage(curPoint.dynamicPosition.horizontal.referenceAlignment, curPoint.pointDetails.X, curPoint.pointDetails.Y)
                        Dim offsetValue = LANTERIXApi.Alignments.returnOffset(curPoint.dynamicPosition.horizontal.referenceAlignment, curPoint.pointDetails.X, curPoint.pointDetails.Y)
                        curPoint.setPropertyValue("Chainage", chainageValue)
                        curPoint.setPropertyValue("Offset", offsetValue)
                    End If
                End If
            End If

            If curPoint.useDynamicPositionSecondElevation Then
                ' The second elevation's location is pinned to the point's current XY before its
                ' reference is updated, so both elevations are taken at the same plan position.
                curPoint.dynamicPositionSecondElevation.horizontal.pointLocation = New BELVETECGeom.point(curPoint.pointDetails.X, curPoint.pointDetails.Y)
                curPoint.dynamicPositionSecondElevation.updateReference()
                updateLabelPosition = True
            End If

            If updateLabelPosition Then
                curPoint.setupCoreProperties()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub


    ''' <summary>
    ''' Runs updatePointPosition for each point in list order; each call catches its own runtime
    ''' exceptions, so one failing point does not stop the rest.
    ''' </summary>
    Public Shared Sub updatePointPositions()

        For Each curPoint As BELVETECCogoPoint In pointList
            updatePointPosition(curPoint)
        Next

    End Sub


End Class

''' <summary>
''' Pairs a label's text with the segment it annotates; the rotation is worked out on demand from
''' the segment's end points.
''' </summary>
Public Class BELVETECSegmentLabelProperties
    Public labelText As String
    Public segment As BELVETECGeom.segment
    Public Sub New(ByVal labelText As String, ByVal segment As BELVETECGeom.segment)
        Me.labelText = labelText
        Me.segment = segment
    End Sub

    ''' <summary>
    ''' The angle is measured from P0 to P1, so swapping the segment's ends changes the result.
    ''' </summary>
    Public Function returnRotation() As Double
        Return BELVETECUtilities.returnAngleBetweenPoints(segment.P0, segment.P1)
    End Function
End Class
''' <summary>
''' The only constructor overwrites the -9999 field defaults with the values passed in.
''' </summary>
Public Class BELVETECEntityViewportSettings
    Public viewPort As ObjectId
    Public scale As Double = -9999
    Public rotation As Double = -9999
    Public Sub New(ByVal viewPort As ObjectId, ByVal scale As Double, ByVal rotation As Double)
        Me.viewPort = viewPort
        Me.scale = scale
        Me.rotation = rotation
    End Sub
End Class


''' <summary>
''' WorldDraw returns False, so the graphics system calls ViewportDraw for each viewport, and that
''' is where the per-viewport scale and twist are applied.
''' </summary>
Public Class BELVETECCogoPointOverule
    Inherits DrawableOverrule

    Overrides Function WorldDraw(ByVal d As Drawable, ByVal wd As WorldDraw) As Boolean
        wd.Geometry.StartAttributesSegment()

        Return False
    End Function

    Overrides Sub ViewportDraw(ByVal d As Drawable, ByVal vd As ViewportDraw)


        Try
            Dim br As BlockReference = TryCast(d, BlockReference)
            Dim db As Database = vd.Context.Database

            ' With a null or erased viewport there is no scale or twist to read, so the block
            ' draws normally.
            If vd.ViewportObjectId.IsNull = True Or vd.ViewportObjectId.IsErased = True Then
                MyBase.ViewportDraw(d, vd)
                Exit Sub
            End If

            Using tr As Transaction = db.TransactionManager.StartTransaction

                Dim vp As Autodesk.AutoCAD.DatabaseServices.Viewport = tr.GetObject(vd.ViewportObjectId, OpenMode.ForRead)
                Dim viewportScale As Double = vp.CustomScale
                Dim viewportRotation = vp.TwistAngle

                'start point processing

                Dim curPoint As BELVETECCogoPoint
                ' Linear search by block ObjectId, repeated on every draw of every block, so the
                ' cost grows with the size of pointList.
                For Each pt As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
                    If pt.objectIDBlock = br.ObjectId Then
                        curPoint = pt
                        Exit For
                    End If
                Next

                If curPoint IsNot Nothing And vp IsNot Nothing Then

                    ' When AcadWindowId is 1, this method draws nothing for the block in that
                    ' viewport.
                    If Not vd.Viewport.AcadWindowId = 1 Then ' in model space

                        Dim drawPoint As Point3d = br.Position

                        Dim rotation As Matrix3d
                        ' Rotating by the negative of the twist about the insertion point counters
                        ' the viewport's twist; for example, a 30° twist gives a -30° rotation.
                        rotation = Matrix3d.[Rotation](-viewportRotation, Vector3d.ZAxis, drawPoint)

                        Dim modelBackScale As Matrix3d
                        ' Both back-scales are centred on the insertion point so the block stays
                        ' in place. With point scale 2 and viewport scale 0.5, the factors are 0.5
                        ' and 2, giving a combined factor of 1.
                        modelBackScale = Matrix3d.Scaling(1 / curPoint.scale, drawPoint)

                        Dim vpScaleBack As Matrix3d
                        vpScaleBack = Matrix3d.Scaling(1 / viewportScale, drawPoint)

                        Dim applyScale As Boolean = False
                        Dim applyRotation As Boolean = False

                        If curPoint.style.viewportScale And BELVETECCogoPointManager.applyAutoCogoPointScale Then
                            applyScale = True
                        End If
                        If curPoint.style.viewportRotate And BELVETECCogoPointManager.applyAutoCogoPointRotation Then
                            applyRotation = True
                        End If

                        ' A zero rotation stands in when rotation is off, so the combined product
                        ' used for scaling needs no separate no-rotation branch.
                        If applyRotation = False Then
                            rotation = Matrix3d.[Rotation](0, Vector3d.ZAxis, drawPoint)
                        End If

                        If applyScale Then
                            vd.Geometry.PushModelTransform(modelBackScale * vpScaleBack * rotation)
                        Else
                            If applyRotation Then
                                vd.Geometry.PushModelTransform(rotation)
                            End If

                        End If


                        'draw current and pop geo before exit listItem checking
                        MyBase.ViewportDraw(d, vd)
                        vd.Geometry.PopModelTransform()
                    End If

                End If

                tr.Commit()
            End Using

        Catch ex As System.Exception

        End Try


    End Sub

    ''' <summary>
    ''' ORs fixed bit values into the flags returned by the base class. Entities and block
    ''' definitions gain 2112. A block reference has bit 4 cleared when it is set, because Xor after
    ''' the test can only remove it. Bit 32 is added when a reference holds attributes or a
    ''' definition has attribute definitions.
    ''' </summary>
    Private Function getattributes(ByVal d As Drawable, ByVal flags As Integer) As Integer
        If TypeOf d Is Entity Then
            flags = flags Or 2112
        End If

        If TypeOf d Is BlockReference Then
            If (flags And 4) <> 0 Then
                flags = flags Xor 4
            End If

            ' Holding Attributes
            Dim br As BlockReference = CType(d, BlockReference)
            If br.AttributeCollection.Count > 0 Then
                flags = flags Or 32
            End If
        ElseIf TypeOf d Is BlockTableRecord Then
            'individual enitites within a block definition.
            flags = flags Or 2112

            Dim btr As BlockTableRecord = CType(d, BlockTableRecord)
            If btr.HasAttributeDefinitions Then
                flags = flags Or 32
            End If

        End If
        Return flags
    End Function
    Public Overrides Function SetAttributes(ByVal d As Drawable, ByVal t As DrawableTraits) As Integer
        ' Both overrides pass the base result through getattributes, so drawing setup and viewport
        ' logical flags receive the same adjustments.
        Return getattributes(d, MyBase.SetAttributes(d, t))
    End Function
    Public Overrides Function ViewportDrawLogicalFlags(ByVal d As Drawable, ByVal vd As ViewportDraw) As Integer
        Return getattributes(d, MyBase.ViewportDrawLogicalFlags(d, vd))
    End Function
End Class


''' <summary>
''' WorldDraw draws the block normally and returns True when both auto switches are off or the
''' current view is not the layout's paper space. Otherwise it returns False, which leaves drawing
''' to ViewportDraw.
''' </summary>
Public Class BELVETECCogoPointBricsCADOverule
    Inherits DrawableOverrule

    Overrides Function WorldDraw(ByVal d As Drawable, ByVal wd As WorldDraw) As Boolean

        'Fix for bricscad
        Dim forceNormal As Boolean = False

        If BELVETECCogoPointManager.applyAutoCogoPointScale = False And BELVETECCogoPointManager.applyAutoCogoPointRotation = False Then
            forceNormal = True
        End If

        'Fix for bricscad
        If IsInLayoutPaper() = False Then
            forceNormal = True
        End If
        'Fix for bricscad

        If forceNormal Then
            MyBase.WorldDraw(d, wd)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns True only when TileMode is off, a paper space viewport exists, and the editor's
    ''' current viewport is that paper space viewport. A model space viewport inside a layout
    ''' returns False.
    ''' </summary>
    Public Shared Function IsInLayoutPaper() As Boolean

        Dim curDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim curDB As Database = curDoc.Database

        Dim ed As Editor = curDoc.Editor


        If curDB.TileMode = True Then
            Return False
        Else
            If curDB.PaperSpaceVportId = ObjectId.Null Then
                Return False
            Else
                If ed.CurrentViewportObjectId = ObjectId.Null Then
                    Return False
                Else
                    If ed.CurrentViewportObjectId = curDB.PaperSpaceVportId Then
                        Return True
                    Else
                        ' We are in a model space viewport
                        Return False
                    End If
                End If
            End If
        End If


    End Function

    ''' <summary>
    ''' Draws the members of a block definition straight into the given geometry instead of drawing
    ''' the stored reference. Attribute definitions become temporary AttributeReferences that carry
    ''' freshly formatted text. Those are skipped for symbol-only points or when the linked property
    ''' is hidden. A userScale of -9999 means no user scale was found.
    ''' </summary>
    Private Sub DrawBlockBricsCAD(ByRef vd As ViewportDraw, ByRef drawGeom As Geometry, ByVal templateId As ObjectId, ByVal curCogoPoint As BELVETECCogoPoint, ByVal userScale As Double)

        ' Display settings are read before isPropertyVisible is consulted for each attribute
        ' below.
        BELVETECPropertyDisplayManager.read()

        Try
            If Not templateId.IsNull Then
                Dim curDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                Dim curDB As Database = curDoc.Database

                'added for save block reference from block
                Dim templateDB As Database
                templateDB = templateId.Database

                Dim symbolOnly As Boolean = BELVETECCogoPointUtilities.isSymbolOnly(curCogoPoint.GUID)

                Using doclock As DocumentLock = curDoc.LockDocument
                    ' An open-close transaction on the definition's own database reads the members
                    ' without an ordinary transaction on that database.
                    Using tr As Transaction = templateDB.TransactionManager.StartOpenCloseTransaction
                        Using blockdef As BlockTableRecord = TryCast(tr.GetObject(templateId, OpenMode.ForRead), BlockTableRecord)
                            Dim index As Integer = 0
                            For Each member As ObjectId In blockdef
                                Using ent1 As Entity = TryCast(tr.GetObject(member, OpenMode.ForRead), Entity)

                                    ' Invisible members of the definition are never drawn.
                                    If ent1.Visible = False Then
                                        Continue For
                                    End If
                                    If TypeOf ent1 Is AttributeDefinition Then

                                        Dim ad As AttributeDefinition = TryCast(ent1, AttributeDefinition)
                                        If ad IsNot Nothing Then
                                            If symbolOnly = False Then

                                                Dim propertyName As String = curCogoPoint.style.returnPropertyName(ad.Tag)
                                                If BELVETECPropertyDisplayManager.isPropertyVisible(propertyName) Then

                                                    Using attRef As AttributeReference = New AttributeReference()
                                                        'copy the layer, position, style, rotation on mText with the
                                                        'layer, position, style and rotation of this attribute defintion 
                                                        attRef.SetDatabaseDefaults(templateDB)
                                                        attRef.SetAttributeFromBlock(ad, Matrix3d.Identity)
                                                        If Not userScale = -9999 Then
                                                            ' This cancels the user scale folded into the block
                                                            ' matrix. With user scale 2, the outer matrix scales
                                                            ' by 2 and this step by 0.5, so attribute text ends
                                                            ' up at the plain viewport scale.
                                                            attRef.TransformBy(Matrix3d.Scaling(1 / userScale, Point3d.Origin))
                                                        End If

                                                        'dynamic labels
                                                        attRef.TextString = curCogoPoint.style.returnFormattedString(ad.Tag)

                                                        'dynamic labels

                                                        drawGeom.Draw(attRef)
                                                    End Using

                                                End If

                                            End If

                                        Else
                                            drawGeom.Draw(ent1)
                                        End If

                                    Else
                                        drawGeom.Draw(ent1)
                                    End If
                                End Using
                            Next
                        End Using
                        tr.Commit()
                    End Using
                End Using
            End If
        Catch ex As System.Exception

        End Try

    End Sub
    ''' <summary>
    ''' Skips nested draws, resolves the style's block definition, builds a
    ''' displacement-rotation-scale matrix for the viewport, and draws the definition under it.
    ''' </summary>
    Overrides Sub ViewportDraw(ByVal d As Drawable, ByVal vd As ViewportDraw)

        Try

            If vd.ViewportObjectId.IsNull = True Or vd.ViewportObjectId.IsErased = True Then
                MyBase.ViewportDraw(d, vd)
                Exit Sub
            End If

            ' Nested drawing returns without drawing anything through this overrule.
            If vd.Context.IsNesting Then
                Exit Sub
            End If

            Dim ent As DBPoint = TryCast(d, DBPoint)
            Dim blockId As ObjectId = ObjectId.Null
            Dim db As Database = vd.Context.Database
            Dim blockEnt As BlockReference = TryCast(d, BlockReference)

            'start cogo point processing
            Dim curPoint As BELVETECCogoPoint
            For Each pt As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
                If pt.objectIDBlock = blockEnt.ObjectId Then
                    curPoint = pt
                    Exit For
                End If
            Next

            Using tr As Transaction = db.TransactionManager.StartOpenCloseTransaction
                '***start block definition
                Using bt As BlockTable = TryCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
                    'symbol name
                    Dim blkName As String = curPoint.style.blockName

                    ' The definition is looked up in the drawing's block table by the style's
                    ' block name.
                    blockId = bt(blkName)
                End Using
                '***end block definition

                Dim vp As Autodesk.AutoCAD.DatabaseServices.Viewport = tr.GetObject(vd.ViewportObjectId, OpenMode.ForRead)

                Dim drawPoint = blockEnt.Position

                Dim viewportRotation = -vp.TwistAngle

                ' The base scale is the viewport's linetype scale multiplier; any valid user scale
                ' multiplies into it below.
                Dim viewportScale As Double = vd.Viewport.LinetypeScaleMultiplier
                Dim userScaleValue As Double = -9999

                Dim userScale As BELVETECCogoPointTypes.pointProperty
                ' A missing, non-numeric or zero User Scale leaves the scale unchanged and
                ' userScaleValue at -9999.
                If curPoint.doesPropertyExists("User Scale", userScale) Then
                    If IsNumeric(userScale.value) Then
                        If Not CDbl(userScale.value) = 0 Then ' no need to check as the scale is zero
                            userScaleValue = CDbl(userScale.value)
                            viewportScale = viewportScale * userScaleValue
                        End If
                    End If
                End If

                Dim applyScale As Boolean = False
                Dim applyRotation As Boolean = False

                If curPoint.style.viewportScale And BELVETECCogoPointManager.applyAutoCogoPointScale Then
                    applyScale = True
                End If
                If curPoint.style.viewportRotate And BELVETECCogoPointManager.applyAutoCogoPointRotation Then
                    applyRotation = True
                End If

                Dim blockmatrix As Matrix3d

                If applyScale = True And applyRotation = True Then
                    ' Definition coordinates are first scaled and rotated about the origin, then
                    ' moved to the insertion point. The rotation is the negative twist; for
                    ' example, a 90° twist rotates the block by -90°.
                    blockmatrix = Matrix3d.Displacement(drawPoint.GetAsVector) * Matrix3d.[Rotation](viewportRotation, Vector3d.ZAxis, Point3d.Origin) * Matrix3d.Scaling(viewportScale, Point3d.Origin)
                End If

                If applyRotation = True And applyScale = False Then
                    blockmatrix = Matrix3d.Displacement(drawPoint.GetAsVector) * Matrix3d.[Rotation](viewportRotation, Vector3d.ZAxis, Point3d.Origin)
                End If

                If applyRotation = False And applyScale = True Then
                    blockmatrix = Matrix3d.Displacement(drawPoint.GetAsVector) * Matrix3d.Scaling(viewportScale, Point3d.Origin)
                End If

                ' With neither scaling nor rotation, the block draws normally and no transform is
                ' pushed, so none needs popping.
                If applyRotation = False And applyScale = False Then
                    MyBase.ViewportDraw(d, vd)
                    tr.Commit()
                    Exit Sub
                Else
                    vd.Geometry.PushModelTransform(blockmatrix)
                End If

                ' The Finally block pops the transform pushed above even if drawing the definition
                ' throws.
                Try
                    DrawBlockBricsCAD(vd, vd.Geometry, blockId, curPoint, userScaleValue)
                Finally
                    vd.Geometry.PopModelTransform()
                End Try

                tr.Commit()

            End Using
        Catch ex As System.Exception

            ' Any failure falls back to the base class's drawing of the entity.
            MyBase.ViewportDraw(d, vd)

        End Try


    End Sub

    ''' <summary>
    ''' Always ORs bit 2 into the flags returned by the base class, with no other changes.
    ''' </summary>
    Overrides Function SetAttributes(ByVal d As Autodesk.AutoCAD.GraphicsInterface.Drawable, ByVal t As Autodesk.AutoCAD.GraphicsInterface.DrawableTraits) As Integer
        Return MyBase.SetAttributes(d, t) Or 2
    End Function
End Class
