' Keeps the shared in-memory lists of 3D viewer labels and turns them into Eyeshot LeaderAndText
' labels on a Design control. Generated labels (survey point, pipe network, string name, road name
' and design data) are rebuilt the same way each time: every label with that Type string is
' removed, then fresh ones are added. User labels are edited through a DataGridView and written to
' and read from VisLabels.txt by SaveList and LoadList. Label X/Y values are local, meaning world
' X/Y minus the current transform, and the transform is added back whenever a surface, chainage or
' offset is queried. The grid-index methods count only labels whose Type is neither RoadName nor
' DDF, so their indexes match the rows SaveList writes and LoadLabelList shows.
Imports System.IO
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Control.Labels
Imports devDept.Geometry
Imports ardLibraries.modPublics

''' <summary>
''' Class to allow procedures and functions dealing with 3D visualisation labels
''' </summary>
''' <remarks></remarks>
Public Class AJEBclsVisLabels
    'This class manages the label list for the 3d model viewer.

    Public Shared LabelList As New List(Of BELVETECVisLabel) 'List containing the labels stored in memory (they are saved to file later)
    ''' <summary>
    ''' DrawLabels copies this list and then clears it in both modes, so it must be refilled,
    ''' through AddStringNameLabelsInSubgradeEditor and AddPipeNetworkLabels with the subgrade model
    ''' type, before every subgrade editor draw.
    ''' </summary>
    Public Shared LabelList_SubgradeEditor As New List(Of BELVETECVisLabel) 'Separate list used so the subgradeEditor can have its own list and the model viewer etc does not need to be reloaded when the subgrade editor is opened.
    ''' <summary>
    ''' Built once, when the class is first used, from zdat.filePaths.commonFolder with a trailing
    ''' backslash, so a file name can be appended to it directly.
    ''' </summary>
    Public Shared LabelStylePath As String = zdat.filePaths.commonFolder & "Visualisation\Label Styles\" 'Path to the label format files

    ''' <summary>
    ''' Appends to the caller's list rather than replacing it, so a caller that wants only this
    ''' road's data must pass an empty list, as AddDesignDataLabels does. Every record added gets
    ''' the same AlignmentIndex, RoadIndex and RoadName.
    ''' </summary>
    Public Shared Sub ReadRoadDesignData(ByVal RoadName As String, ByRef DesignData As List(Of BELVETECVisDesignData))
        'THis function reads the String Design data for a given road the Design data file and fills a List with it.
        'Each design data is stored as a design data object so the different parts of the design data can be used on labels etc.

        Dim ctr As Integer, n As Integer
        Dim CountDDF As Integer = 0
        ' The alignment list is rebuilt first so that myalign.count and myalign.name below reflect
        ' the current alignments.
        myalign.createAlignmentList()
        Dim AlignmentIndex As Integer, RoadIndex As Integer

        Dim RoadList As New List(Of String)
        LANTERIXApi.Lists.returnRoadList(RoadList, False)

        ' RoadIndex is the zero-based position of RoadName in the road list. If the name appears
        ' more than once, the last match wins. If it is absent, RoadIndex keeps its default of 0.
        For Each a As String In RoadList
            If a = RoadName Then RoadIndex = ctr
            ctr = ctr + 1
        Next

        ' Alignment indexes run from 1 to count, unlike RoadIndex. An unmatched name leaves
        ' AlignmentIndex at 0, and a failing name lookup only skips that one alignment.
        For n = 1 To myalign.count
            Try
                If myalign.name(n) = RoadName Then AlignmentIndex = n
            Catch ex As Exception
            End Try
        Next

        Try
            Dim myDataReader As List(Of ardLibraries.IDataStore) = LANTERIXApi.Strings.returnRoadDesignSettings(RoadName)
            Dim myDesignDataIndex As Integer = -1

            ' Each settings record becomes one design data object. DesignDataIndex is its
            ' zero-based position in the road's settings, and Chainage is the record's start
            ' chainage. If an exception is thrown partway through, the records already added stay
            ' in the list.
            For Each a As ardLibraries.IDataStore In myDataReader
                myDesignDataIndex = myDesignDataIndex + 1
                Dim myDD As New BELVETECVisDesignData
                myDD.AlignmentIndex = AlignmentIndex
                myDD.RoadIndex = RoadIndex
                myDD.Chainage = a.startChainage
                myDD.RoadName = RoadName
                myDD.DesignData = a.make3dString
                myDD.DesignDataIndex = myDesignDataIndex
                DesignData.Add(myDD)
                CountDDF = CountDDF + 1
            Next
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Replaces every SurveyPoint label in the model viewer list with the current contents of the
    ''' survey class's label list. Matches are collected first and removed afterwards because
    ''' removing items from a List while enumerating it with For Each throws.
    ''' </summary>
    Public Shared Sub AddSurveyPointLabels()
        'This procedure adds survey point label to the main label list
        Dim mylabellist As New List(Of BELVETECVisLabel)

        Try
            For Each l As BELVETECVisLabel In LabelList
                If l.Type = "SurveyPoint" Then
                    mylabellist.Add(l)
                End If
            Next
            For Each l As BELVETECVisLabel In mylabellist
                LabelList.Remove(l)
            Next
        Catch ex As Exception
        End Try

        ' AddRange copies references, so the label objects are shared with the survey class's list
        ' and later edits through either list affect both.
        LabelList.AddRange(BELVETECModelViewerSurvey.labelList)

    End Sub
    ''' <summary>
    ''' Pipe network labels are gathered from both lists but removed only from the list chosen by
    ''' modelType. Remove returns False for a label the chosen list does not hold, so gathering from
    ''' the other list does no harm. The pipe manager's labels are then appended to that same list.
    ''' </summary>
    Public Shared Sub AddPipeNetworkLabels(Optional ByVal modelType As BELVETECEnums.eyeshotModelType = BELVETECEnums.eyeshotModelType.modelViewer)
        'This procedure removed all exiting pipenetwork labels from the model viewer label list and adds the ones from the pipenetwork classes label list
        Dim myLabelList As New List(Of BELVETECVisLabel)

        Try

            For Each l As BELVETECVisLabel In LabelList
                If l.Type = "PipeNetwork" Then
                    myLabelList.Add(l)
                End If
            Next
            For Each l As BELVETECVisLabel In LabelList_SubgradeEditor
                If l.Type = "PipeNetwork" Then
                    myLabelList.Add(l)
                End If
            Next

            ' modelType is checked per label, but its value never changes inside the loop, so
            ' every collected label goes to the same list's Remove.
            For Each l As BELVETECVisLabel In myLabelList
                If modelType = BELVETECEnums.eyeshotModelType.modelViewer Then
                    LabelList.Remove(l)
                Else
                    LabelList_SubgradeEditor.Remove(l)
                End If
            Next

        Catch ex As Exception
        End Try

        If modelType = BELVETECEnums.eyeshotModelType.modelViewer Then
            LabelList.AddRange(BELVETECPipePitManager.labelList)
        Else
            LabelList_SubgradeEditor.AddRange(BELVETECPipePitManager.labelList)
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds the StringName labels in the subgrade editor list only. Each string is labelled
    ''' once, at its middle chainage, with the elevation taken from surfaceName.
    ''' </summary>
    Public Shared Sub AddStringNameLabelsInSubgradeEditor(ByVal surfaceName As String)
        'This procedure adds string name labels to the main label list in the subgrade editor.
        'This is done sepaeately because it is done for various exaggerated levels on the exiting grade which is reloaded each time the exaggeration level changes.
        'to avoid the string names from disappearing the strings names are addded from their own sub to the subgradeEditor LabelList.

        Dim ch As Double
        Dim defaultOffset As Double = 0
        Dim mylabellist As New List(Of BELVETECVisLabel)

        Try

            For Each l As BELVETECVisLabel In LabelList_SubgradeEditor
                If l.Type = "StringName" Then
                    mylabellist.Add(l)
                End If
            Next
            For Each l As BELVETECVisLabel In mylabellist
                LabelList_SubgradeEditor.Remove(l)
            Next
        Catch ex As Exception
        End Try

        Dim p1 As ardLibraries.BELVETECGeom.point = Nothing
        Try
            Dim a As String = BELVETECViewerSession.curSubStyles.StringLabelStyle

            Dim myList As New List(Of String)
            LANTERIXApi.Lists.returnStringList(myList, False)

            For Each s1 As String In myList
                ' Middle chainage example: a string from chainage 100 to 300 gives (300 - 100) / 2
                ' = 100, then 100 + 100 = 200.
                ch = (BELVETECUtilities.returnEndChainage(s1) - BELVETECUtilities.returnStartChainage(s1)) / 2
                ch = ch + BELVETECUtilities.returnStartChainage(s1)
                ' The point is taken at offset 0 from the string at the middle chainage. Its Z is
                ' then replaced by the surface elevation at that X/Y.
                LANTERIXApi.Alignments.returnPoint(s1, ch, 0, p1)
                p1.Z = BELVETECUtilities.returnElevation(surfaceName, p1.X, p1.Y)
                ' Points whose surface elevation is -1000 or lower get no label.
                If p1.Z > -1000 Then
                    ' This method shifts by the viewer manager's transform, while the model viewer
                    ' methods use BELVETECVisLocalMVSettings.
                    p1.X = p1.X - BELVETECViewerSession.curViewerManager.XTransform
                    p1.Y = p1.Y - BELVETECViewerSession.curViewerManager.YTransform

                    Dim MyLabel As New BELVETECVisLabel
                    MyLabel.Prefix = s1
                    MyLabel.X = p1.X
                    MyLabel.Y = p1.Y
                    MyLabel.Z = p1.Z
                    ' String name labels use a leader offset of 25, while road name and design
                    ' data labels use 50.
                    MyLabel.Offset = 25
                    MyLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(a)
                    MyLabel.Type = "StringName"
                    LabelList_SubgradeEditor.Add(MyLabel)

                End If

            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the RoadName labels in the model viewer list. Old RoadName labels are always
    ''' removed, so turning showRoadNames off clears them on the next call. RoadName labels are
    ''' never saved and are skipped by the grid-index methods.
    ''' </summary>
    Public Shared Sub AddRoadNameLabels()
        'This procedure adds road name labels to the main label list (not the subgradeEditor ones).
        Dim ch As Double, defaultOffset As Double = 0, X As Double, Y As Double, Z As Double
        Dim mylabellist As New List(Of BELVETECVisLabel)

        Try
            For Each l As BELVETECVisLabel In LabelList
                If l.Type = "RoadName" Then
                    mylabellist.Add(l)
                End If
            Next
            For Each l As BELVETECVisLabel In mylabellist
                LabelList.Remove(l)
            Next
        Catch ex As Exception
        End Try

        Try
            Dim A As String = BELVETECVisLocalMVSettings.roadNamesLabelStyle
            Dim ShowRoadNames As Boolean = BELVETECVisLocalMVSettings.showRoadNames

            Dim RoadList As New List(Of String)
            LANTERIXApi.Lists.returnRoadList(RoadList, False)

            If ShowRoadNames Then
                ' The nested loop keeps only alignments whose name is also in the road list.
                ' myalign.count and names are used as they stand, because this method does not
                ' rebuild the alignment list first.
                For n1 = 1 To myalign.count
                    For Each s As String In RoadList
                        If myalign.name(n1) = s Then
                            ' Middle chainage is found as in AddStringNameLabelsInSubgradeEditor,
                            ' for example start 0 and end 500 gives 250. The point is taken at
                            ' offset 0 and its Z is replaced by the primary surface elevation.
                            ch = (BELVETECUtilities.returnEndChainage(myalign.name(n1)) - BELVETECUtilities.returnStartChainage(myalign.name(n1))) / 2
                            ch = ch + BELVETECUtilities.returnStartChainage(myalign.name(n1))
                            Try
                                myalign.pointLocation(n1, ch, defaultOffset, X, Y, Z)
                            Catch ex As Exception
                            End Try
                            Z = BELVETECUtilities.returnElevation(BELVETECVisLocalMVSettings.primarySurface.SurfaceName, X, Y)

                            ' As with string names, a surface elevation of -1000 or lower
                            ' suppresses the label. X/Y become local by subtracting the model
                            ' viewer transform.
                            If Z > -1000 Then
                                X = X - BELVETECVisLocalMVSettings.XTransform
                                Y = Y - BELVETECVisLocalMVSettings.YTransform

                                Dim MyLabel As New BELVETECVisLabel
                                MyLabel.Prefix = myalign.name(n1)
                                MyLabel.X = X
                                MyLabel.Y = Y
                                MyLabel.Z = Z
                                MyLabel.Offset = 50
                                MyLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(A)
                                MyLabel.Type = "RoadName"
                                LabelList.Add(MyLabel)
                            End If
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when filtering is off, or when Code exactly equals FilterCode (case-sensitive
    ''' string compare). For example, filter on with FilterCode "C1" accepts "C1" and rejects "C2"
    ''' and "c1".
    ''' </summary>
    Public Shared Function AddCode(ByVal CodeFilter As Boolean, ByVal FilterCode As String, ByVal Code As String) As Boolean
        'This function is used to check if a code should be added to the string of codes displayed by the label.

        AddCode = False
        If CodeFilter Then
            If Code = FilterCode Then
                AddCode = True
            Else
                AddCode = False
            End If
        Else
            AddCode = True
        End If
    End Function
    ''' <summary>
    ''' Contents(0) names the kind of design data record. The position holding the code differs by
    ''' kind: index 1 for VaryLeg and VaryProfile, 3 for VaryDeleteLeg, 4 for VaryInsert, 5 for
    ''' VaryInterpolate, and so on. An unknown kind, a flag that hides the kind, or a rejected code
    ''' returns "".
    ''' </summary>
    Public Shared Function FormatDesignDataLabel(ByVal Contents As List(Of String), ByVal ShowTemplates As Boolean, ByVal ShowBatter As Boolean, ByVal ShowVariations As Boolean, ByVal CodeFilter As Boolean, ByVal Code As String) As String
        'This function takes a chainage po9int of design data and formats it and then meges the other chainages with following the strings converted in this function so the string moves from caninage to chainage.
        'This is done to reduce the amount of text displayed at any one chainage.

        Dim includeCode As Boolean = False
        FormatDesignDataLabel = ""
        ' A missing item, such as a record shorter than the index read, throws and is caught,
        ' giving "". VB's And does not short-circuit, so the code item is read even when
        ' ShowVariations is False.
        Try
            Select Case Contents.Item(0)
                Case "Template"
                    If ShowTemplates Then
                        ' For a Template record, item 4 equal to "Yes" marks a transition and item
                        ' 3 supplies the name in brackets. For example {"Template",…,…,"T1","No"}
                        ' gives "Template Applied (T1)".
                        If Contents.Item(4) = "Yes" Then
                            FormatDesignDataLabel = "Template Transition (" & Contents.Item(3) & ")"
                        Else
                            FormatDesignDataLabel = "Template Applied (" & Contents.Item(3) & ")"
                        End If
                    End If
                Case "VaryInsert"
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(4)) Then
                        FormatDesignDataLabel = "Code Inserted (" & Contents.Item(4) & ")"
                    End If
                Case "VaryLeg"
                    ' Example: {"VaryLeg","C1"} with ShowVariations True and the filter off gives
                    ' "Code Width &/or Slope Changed (C1)".
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(1)) Then
                        FormatDesignDataLabel = "Code Width &/or Slope Changed (" & Contents.Item(1) & ")"
                    End If
                Case "VaryDeleteLeg"
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(3)) Then
                        FormatDesignDataLabel = "Code Deleted (" & Contents.Item(3) & ")"
                    End If
                Case "VaryAlignSO"
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(1)) Then
                        FormatDesignDataLabel = "Code Widened to " & Contents.Item(4) & " & Slope Set from Surface (" & Contents.Item(1) & ")"
                    End If
                Case "VaryAlignWiden"
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(1)) Then
                        FormatDesignDataLabel = "Code Widened to " & Contents.Item(5) & " (" & Contents.Item(1) & ")"
                    End If
                Case "VaryProfile"
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(1)) Then
                        FormatDesignDataLabel = "Code Offset &/or Levels Set to " & Contents.Item(5) & " (" & Contents.Item(1) & ")"
                    End If
                Case "VaryLabelToSurface"
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(1)) Then
                        FormatDesignDataLabel = "Code Levels Matched to " & Contents.Item(4) & " (" & Contents.Item(1) & ")"
                    End If
                Case "VaryInsertSurface"
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(3)) Then
                        FormatDesignDataLabel = "Code Levels Set to " & Contents.Item(5) & " and Set Width to " & Contents.Item(6) & " (" & Contents.Item(3) & ")"
                    End If
                Case "VaryDeleteOut"
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(3)) Then
                        FormatDesignDataLabel = "Delete Codes Outside (" & Contents.Item(3) & ")"
                    End If
                Case "VaryWarp"
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(2)) Then
                        FormatDesignDataLabel = "Warp Code (" & Contents.Item(2) & ")"
                    End If
                Case "VaryInterpolate"
                    If ShowVariations And AddCode(CodeFilter, Code, Contents.Item(5)) Then
                        FormatDesignDataLabel = "Insert & Interpolate Code on Section (" & Contents.Item(5) & ")"
                    End If
                ' Conditional delete and table drain records depend only on ShowVariations. The
                ' code filter does not apply to them.
                Case "VaryConditionalDelete"
                    If ShowVariations Then
                        FormatDesignDataLabel = "Conditional Delete"
                    End If
                ' Civil3D super elevation, StripDepth and Compaction records are shown whatever
                ' the show flags and code filter are.
                Case "C3DSuper"
                    FormatDesignDataLabel = "Civil3D Super Elevation Applied"
                Case "TableDrain"
                    If ShowVariations Then
                        FormatDesignDataLabel = "Table Drain Added/Changed"
                    End If
                ' All six batter kinds produce the same text and depend only on ShowBatter.
                Case "Batter2Leg"
                    If ShowBatter Then
                        FormatDesignDataLabel = "Batter Added/Changed"
                    End If
                Case "BatterBasicSlope"
                    If ShowBatter Then
                        FormatDesignDataLabel = "Batter Added/Changed"
                    End If
                Case "BatterDayBasin"
                    If ShowBatter Then
                        FormatDesignDataLabel = "Batter Added/Changed"
                    End If
                Case "BatterSpecialDr"
                    If ShowBatter Then
                        FormatDesignDataLabel = "Batter Added/Changed"
                    End If
                Case "BattersSlope"
                    If ShowBatter Then
                        FormatDesignDataLabel = "Batter Added/Changed"
                    End If
                Case "BattersFixed"
                    If ShowBatter Then
                        FormatDesignDataLabel = "Batter Added/Changed"
                    End If
                Case "StripDepth"
                    FormatDesignDataLabel = "Stripping Depth Added/Changed"
                Case "Compaction"
                    FormatDesignDataLabel = "Compaction Factor Added/Changed"
            End Select
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Groups design data records by exact chainage equality into one label each, appending to
    ''' DesignDataLabels. Display flags fall back to showing everything unfiltered if the settings
    ''' cannot be read.
    ''' </summary>
    Public Shared Sub setupDesignDataLabels(ByRef DesignData As List(Of BELVETECVisDesignData), ByRef DesignDataLabels As List(Of BELVETECVisDesignDataLabel))
        'This procedure is used to take the design data for a road asnd convert it into a list of design data labels that include all the desgin data at a chainage on a single label.
        'this ensures only one label is created at each chainage.

        Dim myDesignDataString As String
        Dim showTemplates As Boolean = True
        Dim showBatter As Boolean = True
        Dim showVariations As Boolean = True
        Dim CodeFilter As Boolean = False
        Dim code As String = ""
        Try
            showTemplates = BELVETECVisLocalMVSettings.showTemplatesDDF
            showBatter = BELVETECVisLocalMVSettings.showBattersDDF
            showVariations = BELVETECVisLocalMVSettings.showVariationsDDF
            CodeFilter = BELVETECVisLocalMVSettings.codeFilterDDF
            code = BELVETECVisLocalMVSettings.codeFilterCodeDDF
        Catch ex As Exception
        End Try

        Try
            For Each DD1 As BELVETECVisDesignData In DesignData
                'See if there is already a label at this chainage
                Dim Exists As Boolean = False
                ' Negative chainages are clamped to 0 on the caller's objects themselves, so they
                ' group with any chainage 0 records and keep the clamped value afterwards.
                If DD1.Chainage < 0 Then DD1.Chainage = 0
                For Each DDL1 As BELVETECVisDesignDataLabel In DesignDataLabels
                    ' Exists ensures a record is appended to the first label at its chainage only.
                    If DD1.Chainage = DDL1.Chainage And Exists = False Then
                        'If a label is already at this chainage add the details to the existing label on a new line
                        Exists = True
                        ' Example: two records at chainage 120, a Template T1 and a VaryLeg C1.
                        ' The first creates "Ch: 120" plus a newline and "Template Applied (T1)".
                        ' The second appends a newline and "Code Width &/or Slope Changed (C1)".
                        myDesignDataString = FormatDesignDataLabel(DD1.DesignData, showTemplates, showBatter, showVariations, CodeFilter, code)
                        If myDesignDataString = "" Then
                        Else
                            DDL1.Contents = DDL1.Contents & vbCrLf & myDesignDataString
                        End If

                    End If
                Next
                ' A label is created only when the record formats to non-empty text. If the first
                ' record at a chainage is hidden, the next visible record at that chainage creates
                ' the label instead.
                If Exists = False Then
                    'If no label is at the chainage crate a new one
                    Dim DDL1 As New BELVETECVisDesignDataLabel
                    myDesignDataString = FormatDesignDataLabel(DD1.DesignData, showTemplates, showBatter, showVariations, CodeFilter, code)
                    If myDesignDataString = "" Then
                    Else
                        DDL1.Chainage = DD1.Chainage
                        DDL1.Contents = "Ch: " & DD1.Chainage & vbCrLf & myDesignDataString
                        DesignDataLabels.Add(DDL1)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Rebuilds the DDF labels in the model viewer list for the road named in designDataRoadName.
    ''' The design data is always read and grouped, but labels are added only when showDesignData is
    ''' on. DDF labels are never saved.
    ''' </summary>
    Public Shared Sub AddDesignDataLabels()
        'This procedure adds the descriptions of design data at ecah chainage for a given road to the main label list.
        'It checks for labels at the same chainage and then groups all the design data at that chainage into one label.

        Dim ch As Double, defaultOffset As Double = 0, X As Double, Y As Double, Z As Double
        Dim mylabellist As New List(Of BELVETECVisLabel)
        Dim mydesignData As New List(Of BELVETECVisDesignData)
        Dim mydesignDatalabels As New List(Of BELVETECVisDesignDataLabel)

        Try

            For Each l As BELVETECVisLabel In LabelList
                If l.Type = "DDF" Then
                    mylabellist.Add(l)
                End If
            Next
            For Each l As BELVETECVisLabel In mylabellist
                LabelList.Remove(l)
            Next

        Catch ex As Exception
        End Try


        Try
            Dim A As String = BELVETECVisLocalMVSettings.designDataLabelStyle
            Dim ShowDesignData As Boolean = BELVETECVisLocalMVSettings.showDesignData
            Dim roadName As String = BELVETECVisLocalMVSettings.designDataRoadName

            'Load the design data from the Design Data File for the selected road.
            ReadRoadDesignData(roadName, mydesignData)

            'Bundle the design data for each label into a single string.
            If mydesignData.Count > 0 Then
                setupDesignDataLabels(mydesignData, mydesignDatalabels)
                ' Every label is placed on the alignment index of the first record.
                ' ReadRoadDesignData gives every record the same index, so the first stands for
                ' all.
                Dim n1 = mydesignData.Item(0).AlignmentIndex
                Dim r1 = mydesignData.Item(0).RoadIndex

                If ShowDesignData Then
                    'cycle through each design data label and create a visualisation label for it.
                    For n2 = 0 To mydesignDatalabels.Count - 1
                        ' Each label sits at offset -1.5 from the alignment. Its Z is the road
                        ' string's elevation at that chainage, passed through the visualisation's
                        ' exaggeration so it lines up with the exaggerated model.
                        ch = mydesignDatalabels.Item(n2).Chainage
                        If ch < 0 Then ch = 0
                        ' A label whose position or elevation lookup throws is skipped, and the
                        ' remaining chainages are still labelled.
                        Try
                            myalign.pointLocation(n1, ch, -1.5, X, Y, Z)
                            X = X - BELVETECVisLocalMVSettings.XTransform
                            Y = Y - BELVETECVisLocalMVSettings.YTransform
                            Z = LANTERIXApi.Strings.returnStringElevation(roadName, ch)
                            Z = BELVETECVisualisation.returnExaggeratedZ(Z)

                            Dim MyLabel As New BELVETECVisLabel
                            MyLabel.Prefix = mydesignDatalabels.Item(n2).Contents
                            MyLabel.X = X
                            MyLabel.Y = Y
                            MyLabel.Z = Z
                            MyLabel.Offset = 50
                            MyLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(A)
                            MyLabel.Type = "DDF"
                            LabelList.Add(MyLabel)
                        Catch ex As Exception
                        End Try
                    Next
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Exactly eight Type strings count as user labels. UpdateUserLabels uses this list to decide
    ''' which labels get a new style and Z. SaveList keeps more than these types, since it drops
    ''' only RoadName and DDF.
    ''' </summary>
    Public Shared Function isUserLabel(ByVal labelType As String) As Boolean
        'This function detemines of the label type passed to it is a user deifned one that can have contents abjusted by the user within the visuaisation module

        If labelType = "Blank" Then
            isUserLabel = True
        ElseIf labelType = "Chainage" Then
            isUserLabel = True
        ElseIf labelType = "Offset" Then
            isUserLabel = True
        ElseIf labelType = "Elevation" Then
            isUserLabel = True
        ElseIf labelType = "Level Difference" Then
            isUserLabel = True
        ElseIf labelType = "Crossfall" Then
            isUserLabel = True
        ElseIf labelType = "Two Point (By Layer)" Then
            isUserLabel = True
        ElseIf labelType = "Road Chainages" Then
            isUserLabel = True
        Else
            isUserLabel = False
        End If

    End Function
    ''' <summary>
    ''' The style is reloaded by name so edited style files take effect. Z is re-read from each
    ''' label's own surface at world X/Y, which is the stored local X/Y plus the transform. The list
    ''' is saved only if at least one user label was found.
    ''' </summary>
    Public Shared Sub UpdateUserLabels()
        'This procedure upates the elevations for all the user defined labels

        Dim cnt As Integer = 0
        Dim save As Boolean = False
        For Each MyLabel As BELVETECVisLabel In LabelList
            If isUserLabel(MyLabel.Type) Then
                MyLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(MyLabel.LabelStyle.Name)
                MyLabel.Z = BELVETECUtilities.returnElevation(MyLabel.Surface, MyLabel.X + BELVETECVisLocalMVSettings.XTransform, MyLabel.Y + BELVETECVisLocalMVSettings.YTransform)
                save = True
            End If
            cnt = cnt + 1
        Next
        If save Then SaveList()
    End Sub
    ''' <summary>
    ''' Builds Prefix, an optional line break, the computed value, then Suffix. Chainage, Offset and
    ''' Elevation use Prop1 as the string or surface, and Level Difference and Crossfall use Prop1
    ''' and Prop2, all at world X/Y. Blank, and any other type, gives just Prefix, line break and
    ''' Suffix.
    ''' </summary>
    Public Shared Function SetContents(ByRef MyLabel As BELVETECVisLabel) As String
        'This function handles all the differnet label types and all the possible inputs into the label string.

        SetContents = MyLabel.Prefix

        If MyLabel.NewLine Then SetContents = SetContents & vbCrLf

        If MyLabel.Type = "Chainage" Then
            ' FormatNumber with 2 gives two decimal places, for example 1234.5 becomes "1,234.50"
            ' in a culture that uses comma grouping.
            SetContents = SetContents & FormatNumber(BELVETECUtilities.returnChainage(MyLabel.Prop1, MyLabel.X + BELVETECVisLocalMVSettings.XTransform, MyLabel.Y + BELVETECVisLocalMVSettings.YTransform), 2)
        End If
        If MyLabel.Type = "Offset" Then
            SetContents = SetContents & FormatNumber(BELVETECUtilities.returnOffset(MyLabel.Prop1, MyLabel.X + BELVETECVisLocalMVSettings.XTransform, MyLabel.Y + BELVETECVisLocalMVSettings.YTransform), 2)
        End If
        If MyLabel.Type = "Elevation" Then
            SetContents = SetContents & FormatNumber(BELVETECUtilities.returnElevation(MyLabel.Prop1, MyLabel.X + BELVETECVisLocalMVSettings.XTransform, MyLabel.Y + BELVETECVisLocalMVSettings.YTransform), 2)
        End If
        If MyLabel.Type = "Level Difference" Then
            SetContents = SetContents & FormatNumber(BELVETECUtilities.returnLevelDifference(MyLabel.Prop1, MyLabel.Prop2, MyLabel.X + BELVETECVisLocalMVSettings.XTransform, MyLabel.Y + BELVETECVisLocalMVSettings.YTransform), 2)
        End If
        If MyLabel.Type = "Crossfall" Then
            ' Crossfall is appended as returned, without FormatNumber, so its format is set by
            ' returnCrossfall.
            SetContents = SetContents & BELVETECUtilities.returnCrossfall(MyLabel.Prop1, MyLabel.Prop2, MyLabel.X + BELVETECVisLocalMVSettings.XTransform, MyLabel.Y + BELVETECVisLocalMVSettings.YTransform)
        End If

        SetContents = SetContents & MyLabel.Suffix

        Return SetContents
    End Function
    ''' <summary>
    ''' Converts one label and its text into an Eyeshot LeaderAndText and appends it to the active
    ''' viewport. The label's Type is stored in LabelData so picked viewport labels can be traced
    ''' back to their kind.
    ''' </summary>
    Private Shared Sub addLabeltoCollection(ByVal MyLabel As BELVETECVisLabel, ByVal Contents As String, ByVal myVP As Design)
        'This Sub is used to take label details and create a label within the model viewer collection.

        ' The family is the text before ", size" ("Arial, 10pt"), or all of it for a bare name ("Segoe UI").
        Dim a1 = MyLabel.LabelStyle.Font.Split(","c)(0)
        ' The size comes from the style's FontSize field, not from the size text that may follow
        ' the comma in Font.
        Dim a2 As Single = MyLabel.LabelStyle.FontSize

        ' A style name that matches none of the cases leaves a3 at its default value 0, which is
        ' FontStyle.Regular.
        Dim a3 As FontStyle
        Select Case MyLabel.LabelStyle.FontStyle
            Case "Bold"
                a3 = FontStyle.Bold
            Case "Italic"
                a3 = FontStyle.Italic
            Case "Regular"
                a3 = FontStyle.Regular
            Case "Strikeout"
                a3 = FontStyle.Strikeout
            Case "Underline"
                a3 = FontStyle.Underline
        End Select

        Dim a4 As Color = Color.FromArgb(MyLabel.LabelStyle.FontColourR, MyLabel.LabelStyle.FontColourG, MyLabel.LabelStyle.FontColourB)
        ' The leader's 2D vector is (0, Offset), so Offset sets how far the text sits from the
        ' anchor point along the leader.
        Dim a5 As New LeaderAndText(MyLabel.X, MyLabel.Y, MyLabel.Z, Contents, New Font(a1, a2, a3), a4, New Vector2D(0, MyLabel.Offset))
        a5.LabelData = MyLabel.Type

        If MyLabel.LabelStyle.Fill Then
            ' Transparency is a percentage converted to alpha. For example, 40 gives 255 - 255 *
            ' 0.4 = 153, 0 gives fully opaque 255, and 100 gives 0.
            Dim trans As Integer = MyLabel.LabelStyle.Transparency
            trans = CInt(255 - 255 * (trans / 100))
            Dim a6 As Color = Color.FromArgb(trans, MyLabel.LabelStyle.FillColourR, MyLabel.LabelStyle.FillColourG, MyLabel.LabelStyle.FillColourB)
            CType(a5, TextOnly).FillColor = a6
        End If

        ' ID is the count before the add, which is the index this label will take in the
        ' viewport's Labels collection. Labels drawn several times, such as Road Chainages, end
        ' with the ID of their last copy.
        MyLabel.ID = myVP.ActiveViewport.Labels.Count

        a5.Visible = True
        a5.Selectable = True
        myVP.ActiveViewport.Labels.Add(a5)

    End Sub
    ''' <summary>
    ''' Copies the chosen list so that clearing the subgrade list at the end cannot disturb the
    ''' loop. It then clears the viewport's labels and adds one viewport label per list label,
    ''' except for the two multi-point types. A label that throws is skipped and the rest are still
    ''' drawn.
    ''' </summary>
    Public Shared Sub DrawLabels(ByVal myVP As devDept.Eyeshot.Control.Design, Optional ByVal modelView As BELVETECEnums.eyeshotModelType = BELVETECEnums.eyeshotModelType.modelViewer)
        'This procedure draws the labels for the selected label list (modelViewer or SubgradeEditor).

        Dim CodeList As List(Of BELVETECVisLabel)

        CodeList = New List(Of BELVETECVisLabel)
        If modelView = BELVETECEnums.eyeshotModelType.modelViewer Then
            CodeList.AddRange(LabelList)
        Else
            CodeList.AddRange(LabelList_SubgradeEditor)
        End If

        Try
            myVP.ActiveViewport.Labels.Clear()
            For Each myLabel As BELVETECVisLabel In CodeList
                Try
                    Dim addLabel As Boolean = False
                    ' Road Chainages draws one label at each chainage Prop1's string returns. The
                    ' text is Prefix, optional break, chainage and Suffix, at offset 0, with Z
                    ' from the label's surface. The shared label object's X/Y/Z are overwritten
                    ' each time, so the last chainage's position is what remains and what SaveList
                    ' writes.
                    If myLabel.Type = "Road Chainages" Then
                        addLabel = True
                        Dim chList As List(Of Double) = LANTERIXApi.Strings.returnChainageList(myLabel.Prop1)
                        For Each chval In chList
                            Dim X1 As Double, Y1 As Double
                            Dim contents As String
                            contents = myLabel.Prefix
                            If myLabel.NewLine Then contents = contents & vbCrLf
                            contents = contents & chval & myLabel.Suffix
                            Dim p1 As ardLibraries.BELVETECGeom.point = Nothing
                            LANTERIXApi.Alignments.returnPoint(myLabel.Prop1, chval, 0, p1)
                            X1 = p1.X - BELVETECVisLocalMVSettings.XTransform
                            Y1 = p1.Y - BELVETECVisLocalMVSettings.YTransform
                            myLabel.X = X1
                            myLabel.Y = Y1
                            myLabel.Z = BELVETECUtilities.returnElevation(myLabel.Surface, p1.X, p1.Y)
                            addLabeltoCollection(myLabel, contents, myVP)
                        Next
                    End If
                    ' Two Point (By Layer) draws one label at the midpoint of each 2D segment on
                    ' the CAD layer named by Prop1, showing the percentage gradient between the
                    ' segment ends on the label's surface.
                    If myLabel.Type = "Two Point (By Layer)" Then
                        addLabel = True
                        Dim myList As New List(Of Segment2D)
                        AJEBCADUtilities.returnSegmentsfromLayer(myLabel.Prop1, myList)
                        For Each s In myList
                            Dim Z1 = BELVETECUtilities.returnElevation(myLabel.Surface, s.P0.X, s.P0.Y)
                            Dim Z2 = BELVETECUtilities.returnElevation(myLabel.Surface, s.P1.X, s.P1.Y)
                            ' Example: Z1 = 10, Z2 = 9 and length 50 give 1 / 50 * 100 = 2, which
                            ' becomes -2 because the second end is lower. The value is rounded to
                            ' two decimals before it is joined to the text.
                            Dim ZDifference As Double = Math.Abs(Z1 - Z2)
                            Dim Gradient As Double = ZDifference / s.Length * 100
                            Dim contents As String
                            contents = myLabel.Prefix
                            If myLabel.NewLine Then contents = contents & vbCrLf
                            If Z2 < Z1 Then Gradient = -Gradient
                            Gradient = FormatNumber(Gradient, 2)
                            contents = contents & Gradient & myLabel.Suffix
                            Dim X1 As Double = s.MidPoint.X - BELVETECVisLocalMVSettings.XTransform
                            Dim Y1 As Double = s.MidPoint.Y - BELVETECVisLocalMVSettings.YTransform
                            myLabel.X = X1
                            myLabel.Y = Y1
                            myLabel.Z = BELVETECUtilities.returnElevation(myLabel.Surface, s.MidPoint.X, s.MidPoint.Y)
                            addLabeltoCollection(myLabel, contents, myVP)
                        Next
                    End If

                    ' Only labels of the other types go through SetContents. This keeps the two
                    ' multi-point types from also drawing a single label at their stored position.
                    If Not addLabel Then
                        Dim Contents As String = SetContents(myLabel)
                        addLabeltoCollection(myLabel, Contents, myVP)
                    End If

                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

        'Clear the subgrade editor label list or the labels will be drawn in both the sucgrade editor and the model viewers model.
        LabelList_SubgradeEditor.Clear()

    End Sub
    ''' <summary>
    ''' Writes every label except RoadName and DDF to VisLabels.txt, overwriting the file. The first
    ''' line holds the count minus one, so an empty list writes -1 and LoadList then reads no
    ''' labels. Each label follows as 17 lines in a fixed order that LoadList and LoadLabelList read
    ''' back in the same order.
    ''' </summary>
    Public Shared Sub SaveList()
        'this procedure saves the label list to file.

        'First filter out the two road line labels that do not need to be saved and the design data labels.
        Dim myLabelList As New List(Of BELVETECVisLabel)
        For n1 = 0 To LabelList.Count - 1
            If LabelList.Item(n1).Type = "RoadName" Or LabelList.Item(n1).Type = "DDF" Then
            Else
                myLabelList.Add(LabelList.Item(n1))
            End If
        Next

        Dim myFile As String = zdat.filePaths.datafolder & "VisLabels.txt"
        Try
            Dim sw1 As New StreamWriter(myFile)

            ' The count line holds the last index, not the count, because the readers loop from 0
            ' to this value inclusive. For example, 3 labels write 2, and the readers loop 0, 1,
            ' 2.
            sw1.WriteLine(myLabelList.Count - 1)

            For Each MyLabel As BELVETECVisLabel In myLabelList
                sw1.WriteLine(MyLabel.ID)
                sw1.WriteLine(MyLabel.LabelStyle.Name)
                sw1.WriteLine(MyLabel.NewLine)
                sw1.WriteLine(MyLabel.Offset)
                sw1.WriteLine(MyLabel.Prefix)
                sw1.WriteLine(MyLabel.Prop1)
                sw1.WriteLine(MyLabel.Prop2)
                sw1.WriteLine(MyLabel.Prop3)
                sw1.WriteLine(MyLabel.Prop4)
                sw1.WriteLine(MyLabel.Prop5)
                sw1.WriteLine(MyLabel.Prop6)
                sw1.WriteLine(MyLabel.Suffix)
                sw1.WriteLine(MyLabel.Surface)
                sw1.WriteLine(MyLabel.Type)
                sw1.WriteLine(MyLabel.X)
                sw1.WriteLine(MyLabel.Y)
                sw1.WriteLine(MyLabel.Z)
            Next

            sw1.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the whole model viewer list with the file's labels. Generated labels such as road
    ''' names and design data are not in the file, so they must be added again after a load. A
    ''' missing file leaves the list untouched.
    ''' </summary>
    Public Shared Sub LoadList()
        'This procedure loads teh label list form file.

        Dim myFile As String = zdat.filePaths.datafolder & "VisLabels.txt"

        If File.Exists(myFile) Then
            Try
                LabelList.Clear()

                Dim sr As New StreamReader(myFile)
                Dim masterCount As Integer = sr.ReadLine
                ' Each line is converted implicitly to the field's type. A label that fails to
                ' convert is skipped, and loading continues with the next label.
                For n1 = 0 To masterCount
                    Try
                        Dim MyLabel As New BELVETECVisLabel
                        MyLabel.ID = sr.ReadLine
                        MyLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(sr.ReadLine)
                        MyLabel.NewLine = sr.ReadLine
                        MyLabel.Offset = sr.ReadLine
                        MyLabel.Prefix = sr.ReadLine
                        MyLabel.Prop1 = sr.ReadLine
                        MyLabel.Prop2 = sr.ReadLine
                        MyLabel.Prop3 = sr.ReadLine
                        MyLabel.Prop4 = sr.ReadLine
                        MyLabel.Prop5 = sr.ReadLine
                        MyLabel.Prop6 = sr.ReadLine
                        MyLabel.Suffix = sr.ReadLine
                        MyLabel.Surface = sr.ReadLine
                        MyLabel.Type = sr.ReadLine
                        MyLabel.X = sr.ReadLine
                        MyLabel.Y = sr.ReadLine
                        MyLabel.Z = sr.ReadLine
                        LabelList.Add(MyLabel)
                    Catch ex As Exception

                    End Try
                Next

                sr.Close()
            Catch ex As Exception
                ' A failure outside a single label, such as opening the file or reading the count,
                ' is flagged and logged with the time for the refresh log instead of being raised.
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Error loading user labels: " & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fills the grid from the file, not from LabelList, so the rows follow the saved order. That
    ''' order is the same order the index-based methods count in, because SaveList also skips
    ''' RoadName and DDF.
    ''' </summary>
    Public Shared Sub LoadLabelList(ByRef myData As DataGridView)
        'This procedure loads the label list to a datagridview.

        Dim myFile As String = zdat.filePaths.datafolder & "VisLabels.txt"

        If File.Exists(myFile) Then
            Try
                myData.Rows.Clear()

                Dim sr As New StreamReader(myFile)
                Dim masterCount As Integer = sr.ReadLine
                For n1 = 0 To masterCount
                    Try
                        Dim MyLabel As New BELVETECVisLabel
                        MyLabel.ID = sr.ReadLine
                        MyLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(sr.ReadLine)
                        MyLabel.NewLine = sr.ReadLine
                        MyLabel.Offset = sr.ReadLine
                        MyLabel.Prefix = sr.ReadLine
                        MyLabel.Prop1 = sr.ReadLine
                        MyLabel.Prop2 = sr.ReadLine
                        MyLabel.Prop3 = sr.ReadLine
                        MyLabel.Prop4 = sr.ReadLine
                        MyLabel.Prop5 = sr.ReadLine
                        MyLabel.Prop6 = sr.ReadLine
                        MyLabel.Suffix = sr.ReadLine
                        MyLabel.Surface = sr.ReadLine
                        MyLabel.Type = sr.ReadLine
                        MyLabel.X = sr.ReadLine
                        MyLabel.Y = sr.ReadLine
                        MyLabel.Z = sr.ReadLine
                        ' The row is added with a placeholder value and then filled cell by cell.
                        ' Column 3 shows Type, column 4 the style name, column 5 the surface and
                        ' column 6 the offset.
                        myData.Rows.Add("Blank")
                        Dim datagridviewrow As DataGridViewRow = myData.Rows(myData.RowCount - 1)
                        Dim dataGridViewCboCell As DataGridViewComboBoxCell = CType(datagridviewrow.Cells(5), DataGridViewComboBoxCell)
                        Dim dataGridViewCboCell1 As DataGridViewComboBoxCell = CType(datagridviewrow.Cells(4), DataGridViewComboBoxCell)
                        ' The two combo cells get their item lists before their values are set, so
                        ' the saved surface and style names can be among their choices.
                        BELVETECUtilities.PopulateSurfaceListDGV(dataGridViewCboCell)
                        BELVETECUtilities.PopulateLabelStylesDGV(dataGridViewCboCell1)

                        datagridviewrow.Cells(0).Value = MyLabel.Prefix
                        datagridviewrow.Cells(1).Value = MyLabel.NewLine
                        datagridviewrow.Cells(2).Value = MyLabel.Suffix
                        datagridviewrow.Cells(3).Value = MyLabel.Type
                        datagridviewrow.Cells(4).Value = MyLabel.LabelStyle.Name
                        datagridviewrow.Cells(5).Value = MyLabel.Surface
                        datagridviewrow.Cells(6).Value = MyLabel.Offset
                        datagridviewrow.Cells(7).Value = "..."
                    Catch ex As Exception

                    End Try
                Next

                sr.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Copies grid row cnt back onto the cnt-th label that is neither RoadName nor DDF, then saves.
    ''' Rows and labels must be in the same order and count, as they are after LoadLabelList on a
    ''' freshly saved list. The Type column is not read back, so a label's kind cannot be changed
    ''' here.
    ''' </summary>
    Public Shared Sub EditLabels(ByRef myData As DataGridView)
        'This procedure updates the label list instance from the datagridview

        Try
            Dim cnt As Integer = 0
            For Each MyLabel As BELVETECVisLabel In LabelList
                If MyLabel.Type = "RoadName" Or MyLabel.Type = "DDF" Then
                Else
                    MyLabel.Prefix = myData.Rows(cnt).Cells(0).Value
                    MyLabel.NewLine = myData.Rows(cnt).Cells(1).Value
                    MyLabel.Suffix = myData.Rows(cnt).Cells(2).Value
                    MyLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(myData.Rows(cnt).Cells(4).Value)
                    MyLabel.Surface = myData.Rows(cnt).Cells(5).Value
                    MyLabel.Offset = myData.Rows(cnt).Cells(6).Value
                    cnt = cnt + 1
                End If
            Next
            SaveList()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Index counts only labels that are neither RoadName nor DDF, matching grid rows. For example,
    ''' with [RoadName, Blank, DDF, Chainage], Index 1 deletes the Chainage label. DeleteALL removes
    ''' every such label, and the result is saved.
    ''' </summary>
    Public Shared Sub DeleteLabel(ByVal Index As Integer, ByVal DeleteALL As Boolean)
        'This function deletes a label from the label list

        Dim cnt As Integer = 0
        Dim labelsToDelete As New List(Of BELVETECVisLabel)
        Try
            For Each MyLabel As BELVETECVisLabel In LabelList
                Dim deleteThis As Boolean = False
                If MyLabel.Type = "RoadName" Or MyLabel.Type = "DDF" Then
                Else
                    If DeleteALL Then
                        deleteThis = True
                    Else
                        If cnt = Index Then
                            deleteThis = True
                        End If
                    End If
                    If deleteThis Then
                        labelsToDelete.Add(MyLabel)
                    End If
                    cnt = cnt + 1
                End If
            Next
            For Each MyLabel As BELVETECVisLabel In labelsToDelete
                LabelList.Remove(MyLabel)
            Next
            SaveList()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Removes every label except RoadName and DDF, including survey point and pipe network labels.
    ''' It does not call SaveList, so the file keeps the old labels until the next save.
    ''' </summary>
    Public Shared Sub RemoveUserLabels()
        'This procedure removes all user labels from the label list.

        Dim cnt As Integer = 0
        Dim labelsToRemove As New List(Of BELVETECVisLabel)
        Try
            For Each MyLabel As BELVETECVisLabel In LabelList
                Dim removeThis As Boolean = False
                If MyLabel.Type = "RoadName" Or MyLabel.Type = "DDF" Then
                Else
                    labelsToRemove.Add(MyLabel)
                    cnt = cnt + 1
                End If
            Next
            For Each MyLabel As BELVETECVisLabel In labelsToRemove
                LabelList.Remove(MyLabel)
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' X and Y are world coordinates and are stored as local ones by subtracting the transform.
    ''' Index counts as in DeleteLabel. The list is saved even when no label matched.
    ''' </summary>
    Public Shared Sub EditLabelXY(ByVal X As Double, ByVal Y As Double, ByVal Index As Integer)
        'This function edits the X and Y coords of a label.

        Dim cnt As Integer = 0
        Try
            For Each MyLabel As BELVETECVisLabel In LabelList
                If MyLabel.Type = "RoadName" Or MyLabel.Type = "DDF" Then
                Else
                    If Index = cnt Then
                        MyLabel.X = X - BELVETECVisLocalMVSettings.XTransform
                        MyLabel.Y = Y - BELVETECVisLocalMVSettings.YTransform
                    End If
                    cnt = cnt + 1
                End If
            Next
            SaveList()
        Catch ex As Exception
        End Try

    End Sub

End Class
