' Converts drawing entities on one layer (text, MText, block references or points) into COGO
' points according to a BELVETECCogoPointConversionStyle. CreateCogoPoints chooses one Get… method
' by the style's object type. That method reads the entities in a transaction and returns plain
' point records: X and Y come from the entity, and Z and the code are filled according to the
' style's elevation and description modes. Each record is then wrapped as a COGO point, drawn,
' added to point groups and written to cogoPoints.dat. In point mode, text from separate layers is
' first loaded into the two KD trees so that each point can pick up the nearest text within a
' fixed search box.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices

Imports NetTopologySuite.Index.KdTree
Imports ardLibraries.BELVETECGeom

Public Class BELVETECCogoPointConversion

    'This class defines how cad points (a wide variety of cad objects including text, mtext, block references and points) are converted
    'to cogo points. 
    Private _conversionStyle As BELVETECCogoPointConversionStyle

    'Used for finding elevations 
    Dim elevationTextPoints As New KdTree(Of BELVETECCoordinate)


    ''' <summary>
    ''' Same as the elevation tree, but the attached string is used as the point description.
    ''' </summary>
    Dim descriptionTextPoints As New KdTree(Of BELVETECCoordinate)


    Public Sub New(conversionStyle As BELVETECCogoPointConversionStyle)
        _conversionStyle = conversionStyle
    End Sub
    Public Property ConversionStyle As BELVETECCogoPointConversionStyle
        Get
            Return _conversionStyle
        End Get
        Set(value As BELVETECCogoPointConversionStyle)
            _conversionStyle = value
        End Set
    End Property
    Public Sub CreateCogoPoints()
        'Convert the points to cogo points given a combination of settings, points and default behavior

        'Start with object type creating the point information 
        Dim pointList As List(Of ardLibraries.BELVETECGeom.point)
        ' Passing an empty layer makes GetPointsFromText read the style's main Layer, and it does
        ' not copy text strings into codes unless the description mode is text.
        If ConversionStyle.ConversionObject = BELVETECCogoPointConversionStyle.objectType.text Then pointList = GetPointsFromText("")
        If ConversionStyle.ConversionObject = BELVETECCogoPointConversionStyle.objectType.mText Then pointList = GetPointsFromMText()
        If ConversionStyle.ConversionObject = BELVETECCogoPointConversionStyle.objectType.blockReference Then pointList = GetPointsFromBlockReference()
        If ConversionStyle.ConversionObject = BELVETECCogoPointConversionStyle.objectType.point Then pointList = GetPointsFromPoints()

        'Get our default point style
        Dim defPointStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(ConversionStyle.DefaultPointStyle)

        'Get our default code set
        Dim defCodeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(ConversionStyle.DefaultCodeSet)

        'Add the points to our point list 
        For Each p In pointList
            ' Each extracted record becomes one COGO point, and the record's code doubles as its
            ' code string.
            Dim cogoP As New BELVETECCogoPoint
            cogoP.pointDetails = p
            cogoP.codeString = p.code

            'Create a static cogo point if we have a default point style 
            If Not defPointStyle Is Nothing Then BELVETECCogoPointUtilities.createStaticCOGOPoint(cogoP, defPointStyle, defCodeSet, "", Nothing)

        Next

        'Pass to the point manager to finish drawing 
        BELVETECCogoPointManager.drawCOGOPoints()

        'Update our pointgroup
        For Each pG In BELVETECCogoPointManager.pointGroupList
            ' Every point group is refreshed so that group membership reflects the newly created
            ' points.
            pG.update(Nothing, True)
        Next

        'Write our pont list to a file 
        BELVETECCogoPointManager.writePoints(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

    End Sub
    ''' <summary>
    ''' Returns one record per block reference on the style's layer. In objectZ mode Z comes from
    ''' the insertion point; in attribute mode it comes from the named attribute. In the
    ''' textContents and findNearestText modes Z is not assigned here.
    ''' </summary>
    Private Function GetPointsFromBlockReference() As List(Of ardLibraries.BELVETECGeom.point)
        Dim pList As New List(Of ardLibraries.BELVETECGeom.point)
        Try
            Dim adoc As Document = Application.DocumentManager.MdiActiveDocument
            Dim db As Database = HostApplicationServices.WorkingDatabase
            Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor
            Dim idCollection As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(ConversionStyle.Layer)

            Using ts As Transaction = db.TransactionManager.StartTransaction
                For Each id As ObjectId In idCollection
                    ' A runtime failure on one entity skips only that entity; the remaining
                    ' entities are still processed.
                    Try

                        Dim dbO As DBObject = ts.GetObject(id, OpenMode.ForRead)
                        Dim brf As BlockReference = TryCast(dbO, BlockReference)
                        If Not brf Is Nothing Then
                            Dim adP As New ardLibraries.BELVETECGeom.point
                            adP.X = brf.Position.X
                            adP.Y = brf.Position.Y

                            If ConversionStyle.Elevation = BELVETECCogoPointConversionStyle.elevationType.objectZ Then adP.Z = brf.Position.Z

                            ' If several attributes share the elevation tag, the last one with
                            ' numeric text wins. For example, with "12.5" followed by "n/a", Z
                            ' ends up 12.5.
                            If ConversionStyle.Elevation = BELVETECCogoPointConversionStyle.elevationType.attribute Then
                                For Each aid As ObjectId In brf.AttributeCollection
                                    Dim aref As AttributeReference = TryCast(ts.GetObject(aid, OpenMode.ForWrite, False), AttributeReference)
                                    If Not aref Is Nothing Then
                                        If aref.Tag = ConversionStyle.ElevationAttribute Then
                                            If IsNumeric(aref.TextString) Then adP.Z = CDbl(aref.TextString)
                                        End If
                                    End If
                                    aref.Dispose()
                                Next
                            End If

                            'Get our description data
                            adP.code = ConversionStyle.DefaultDescription
                            If ConversionStyle.Description = BELVETECCogoPointConversionStyle.descriptionType.attribute Then
                                For Each aid As ObjectId In brf.AttributeCollection
                                    Dim aref As AttributeReference = TryCast(ts.GetObject(aid, OpenMode.ForWrite, False), AttributeReference)
                                    If Not aref Is Nothing Then
                                        If aref.Tag = ConversionStyle.DescriptionAttribute Then
                                            ' The attribute is read through its DBText base to get
                                            ' its text string.
                                            adP.code = CType(aref, DBText).TextString
                                        End If
                                    End If
                                    aref.Dispose()
                                Next
                            End If

                            pList.Add(adP)

                        End If

                    Catch ex As Autodesk.AutoCAD.Runtime.Exception

                    End Try

                Next

            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
        Return pList
    End Function
    ''' <summary>
    ''' Returns one record per DBPoint on the style's layer. In findNearestText modes it takes the
    ''' code and/or Z from the closest text found within 5 drawing units along X and Y.
    ''' </summary>
    Private Function GetPointsFromPoints() As List(Of ardLibraries.BELVETECGeom.point)
        Dim pList As New List(Of ardLibraries.BELVETECGeom.point)
        Try
            Dim adoc As Document = Application.DocumentManager.MdiActiveDocument
            Dim db As Database = HostApplicationServices.WorkingDatabase
            Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor
            Dim idCollection As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(ConversionStyle.Layer)

            Using ts As Transaction = db.TransactionManager.StartTransaction
                'Collect our elevation data if we need to 
                If ConversionStyle.Elevation = BELVETECCogoPointConversionStyle.elevationType.findNearestText Then
                    'Instantiate our KD Tree 
                    elevationTextPoints = New KdTree(Of BELVETECCoordinate)
                    ' A non-empty layer name makes GetPointsFromText copy each text string into
                    ' the code, which then travels with the coordinate. An empty
                    ' ElevationTextLayer falls back to the main Layer and yields
                    ' default-description codes instead.
                    Dim pointEleList = GetPointsFromText(ConversionStyle.ElevationTextLayer)
                    For Each pT In pointEleList
                        Dim adC As New BELVETECCoordinate(pT.X, pT.Y, pT.Z, pT.code)

                        elevationTextPoints.Insert(adC, adC)
                    Next

                End If

                'Collect our description data if we need to
                If ConversionStyle.Description = BELVETECCogoPointConversionStyle.descriptionType.findNearestText Then
                    descriptionTextPoints = New KdTree(Of BELVETECCoordinate)
                    Dim pointDesList = GetPointsFromText(ConversionStyle.DescriptionTextLayer)
                    For Each pT In pointDesList
                        Dim adC As New BELVETECCoordinate(pT.X, pT.Y, pT.Z, pT.code)
                        descriptionTextPoints.Insert(adC, adC)
                    Next
                End If

                For Each id As ObjectId In idCollection
                    Try

                        Dim dbO As DBObject = ts.GetObject(id, OpenMode.ForRead)
                        Dim obj As DBPoint = TryCast(dbO, DBPoint)
                        If Not obj Is Nothing Then
                            Dim adP As New ardLibraries.BELVETECGeom.point
                            'Get our description data
                            adP.code = ConversionStyle.DefaultDescription


                            adP.X = obj.Position.X
                            adP.Y = obj.Position.Y

                            If ConversionStyle.Description = BELVETECCogoPointConversionStyle.descriptionType.findNearestText Then

                                'Set our Envelope
                                Dim env As New NetTopologySuite.Geometries.Envelope((obj.Position.X - 5), (obj.Position.X + 5), obj.Position.Y - 5, obj.Position.Y + 5)

                                Dim textP = descriptionTextPoints.Query(env)
                                'Determine if we ahve points in our envelope

                                If Not textP Is Nothing Then
                                    'Find the nearest point
                                    Dim pointCode As String = BELVETECCogoPointUtilities.returnClosestPointData(New BELVETECCoordinate(adP.X, adP.Y, 0, ""), textP)
                                    adP.code = pointCode
                                End If
                            End If

                            If ConversionStyle.Elevation = BELVETECCogoPointConversionStyle.elevationType.findNearestText Then

                                'Set our Envelope
                                Dim env As New NetTopologySuite.Geometries.Envelope((obj.Position.X - 5), (obj.Position.X + 5), obj.Position.Y - 5, obj.Position.Y + 5)

                                Dim textP = elevationTextPoints.Query(env)
                                'Determine if we ahve points in our envelope

                                If Not textP Is Nothing Then
                                    'Find the nearest point
                                    Dim pointElevation As String = BELVETECCogoPointUtilities.returnClosestPointData(New BELVETECCoordinate(adP.X, adP.Y, 0, ""), textP)
                                    ' Text near the point that is not numeric, such as "EL 12",
                                    ' leaves Z unchanged.
                                    If IsNumeric(pointElevation) Then adP.Z = CDbl(pointElevation)
                                End If
                            End If

                            ' This check is independent of the nearest-text branch, because each
                            ' elevation mode is exclusive.
                            If ConversionStyle.Elevation = BELVETECCogoPointConversionStyle.elevationType.objectZ Then adP.Z = obj.Position.Z

                            pList.Add(adP)

                        End If

                    Catch ex As Autodesk.AutoCAD.Runtime.Exception

                    End Try

                Next

            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
        Return pList
    End Function
    ''' <summary>
    ''' Reads DBText on checkLayer, or on the style's Layer when checkLayer is empty. It serves both
    ''' as the converter for text objects and as the source of the nearest-text trees.
    ''' </summary>
    Private Function GetPointsFromText(Optional checkLayer As String = "") As List(Of ardLibraries.BELVETECGeom.point)
        'Used for finding cad based elevation and point values as well as point information. 
        Dim checkParameter As Boolean = True
        ' checkParameter records whether an explicit layer was given. Only then is the text string
        ' always used as the code.
        If checkLayer = "" Then
            checkLayer = ConversionStyle.Layer
            checkParameter = False
        End If


        Dim pList As New List(Of ardLibraries.BELVETECGeom.point)
        Try
            Dim adoc As Document = Application.DocumentManager.MdiActiveDocument
            Dim db As Database = HostApplicationServices.WorkingDatabase
            Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor
            Dim idCollection As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(checkLayer)

            Using ts As Transaction = db.TransactionManager.StartTransaction
                For Each id As ObjectId In idCollection
                    Try

                        Dim dbObj As DBObject = ts.GetObject(id, OpenMode.ForRead)
                        Dim textObj As DBText = TryCast(dbObj, DBText)

                        If Not textObj Is Nothing Then
                            Dim adP As New ardLibraries.BELVETECGeom.point
                            'Get our description data
                            adP.code = ConversionStyle.DefaultDescription
                            ' Order matters: the default code is set first, then replaced by the
                            ' text string for explicit layers, and replaced again when the
                            ' description mode is text.
                            If checkParameter Then adP.code = textObj.TextString

                            adP.X = textObj.Position.X
                            adP.Y = textObj.Position.Y

                            If ConversionStyle.Description = BELVETECCogoPointConversionStyle.descriptionType.text Then adP.code = textObj.TextString

                            If ConversionStyle.Elevation = BELVETECCogoPointConversionStyle.elevationType.objectZ Then adP.Z = textObj.Position.Z
                            If ConversionStyle.Elevation = BELVETECCogoPointConversionStyle.elevationType.textContents Then
                                ' Only fully numeric strings set Z. For example, "123.45" gives Z
                                ' 123.45, while "123.45m" leaves Z unset.
                                If IsNumeric(textObj.TextString) Then adP.Z = CDbl(textObj.TextString)
                            End If

                            pList.Add(adP)

                        End If
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        'Do nothing
                    End Try

                Next
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            'Do nothing 
        End Try
        Return pList
    End Function

    ''' <summary>
    ''' Mirrors the text reader for MText, using Location for position and Contents for the string.
    ''' </summary>
    Private Function GetPointsFromMText() As List(Of ardLibraries.BELVETECGeom.point)
        Dim pList As New List(Of ardLibraries.BELVETECGeom.point)
        Try
            Dim adoc As Document = Application.DocumentManager.MdiActiveDocument
            Dim db As Database = HostApplicationServices.WorkingDatabase
            Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor
            Dim idCollection As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(ConversionStyle.Layer)

            Using ts As Transaction = db.TransactionManager.StartTransaction
                For Each id As ObjectId In idCollection
                    Try

                        Dim dbObj As DBObject = ts.GetObject(id, OpenMode.ForRead)
                        Dim textObj As MText = TryCast(dbObj, MText)
                        If Not textObj Is Nothing Then

                            Dim adP As New ardLibraries.BELVETECGeom.point
                            'Get our description data
                            adP.code = ConversionStyle.DefaultDescription

                            adP.X = textObj.Location.X
                            adP.Y = textObj.Location.Y

                            If ConversionStyle.Description = BELVETECCogoPointConversionStyle.descriptionType.text Then adP.code = textObj.Contents

                            If ConversionStyle.Elevation = BELVETECCogoPointConversionStyle.elevationType.objectZ Then adP.Z = textObj.Location.Z
                            If ConversionStyle.Elevation = BELVETECCogoPointConversionStyle.elevationType.textContents Then
                                ' Contents may carry MText formatting codes; when it does,
                                ' IsNumeric rejects the string and Z stays unset.
                                If IsNumeric(textObj.Contents) Then adP.Z = CDbl(textObj.Contents)
                            End If

                            pList.Add(adP)

                        End If


                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        'Do nothing
                    End Try

                Next
            End Using

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            'Do nothing 
        End Try
        Return pList
    End Function

End Class
