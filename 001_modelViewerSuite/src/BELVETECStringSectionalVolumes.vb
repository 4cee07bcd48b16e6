' Holds the setup and per-section state of a cross-section volume calculation for one named
' string, and keeps the setup in JSON between sessions. A constructor or Update sets the options,
' then ProcessSections builds the section list, then Calculate runs over it. ProcessSections gets
' chainages from LANTERIXApi.Strings and keeps only those inside the StartChainage/EndChainage
' window. It reuses any existing section at the same chainage and stamps each section with resolve
' settings taken from SurfaceResolveRanges. Only DataMember fields reach the file, so LoadFromFile
' rebuilds the alignment number, the substring link and the calculator, and sections stays empty
' until ProcessSections runs again.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json
Imports System.Text
Imports Accord
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.modPublics
<DataContract()>
Partial Public Class BELVETECStringSectionalVolumes
    ''' <summary>
    ''' Also the name matched, case-insensitively, against alignment names in SetAlignmentNO, the
    ''' key for every LANTERIXApi.Strings call and the start of the saved file name.
    ''' </summary>
    <DataMember> Public StringName As String
    ''' <summary>
    ''' Goes into the file name of surface (non-subgrade) saves only, so the same string checked
    ''' against different designs gets separate files.
    ''' </summary>
    <DataMember> Private designName As String
    <DataMember> Public BaseSurfaceName As String
    <DataMember> Public SecondaryBaseSurface As String
    <DataMember> Public UseSecondaryBaseSurface As Boolean = False
    ''' <summary>
    ''' Chooses the file naming in SaveToFile and, in the full constructor, whether the default
    ''' design resolve ranges are added.
    ''' </summary>
    <DataMember> Private isSubgradeCalculation As Boolean = False
    <DataMember> Public IsSubgradeRegionEnd As Boolean = False
    <DataMember> Public CutFactor As Double = 1
    <DataMember> Public FillFactor As Double = 1
    <DataMember> Public CalculationMethod As BELVETECSectionVolumeMethod = BELVETECSectionVolumeMethod.averageEndArea
    <DataMember> Public ApplyCurvatureCorrection As Boolean = True
    ''' <summary>
    ''' Empty or "All Sections" means every chainage of the string. Any other value is passed to the
    ''' API to choose a subset and turns on the subset path in ProcessSections and RestoreSections.
    ''' </summary>
    <DataMember> Public SectionsList As String = "All Sections"
    ''' <summary>
    ''' Read by processSectionResolveDetails for each section. When the list is empty, each side of
    ''' each section resolves with built-in defaults instead.
    ''' </summary>
    <DataMember> Public SurfaceResolveRanges As New List(Of BELVETECSurfaceResolveRange)
    <DataMember> Public ExtentRanges As New List(Of BELVETECSectionalStringExtents)
    <DataMember> Public StringCalculationOptions As New BELVETECSectionalStringCalcOptions
    ''' <summary>
    ''' StartChainage and EndChainage form a half-open window [Start, End) applied in
    ''' ProcessSections. With the defaults, a section at 100000 is dropped and one at -10000 is
    ''' kept.
    ''' </summary>
    <DataMember> Public StartChainage As Double = -10000
    <DataMember> Public EndChainage As Double = 100000
    <DataMember> Public IsIncludedInTotal As Boolean = True
    <DataMember> Public ClipSubgradeAtExtents As Boolean = False

    ''' <summary>
    ''' Not a DataMember, so it is written to no file. After deserialization it is Nothing, because
    ''' field initializers do not run then, which is why ProcessSections checks for Nothing.
    ''' </summary>
    Private sections As New List(Of BELVETECVolumeSection)
    Private totalCutVolume As Double
    Private totalFillVolume As Double
    Private cumulativeVolume As Double
    ''' <summary>
    ''' One-based index into myalign, set by SetAlignmentNO and used by GetRadiusAtChainage. It
    ''' stays 0 when no alignment name matches.
    ''' </summary>
    Private alignmentNO As Integer
    Public MaterialTotals As New Dictionary(Of String, Double)
    Public curSubString As BELVETECSubString
    Private leftCutCentroid As Double
    Private rightCutCentroid As Double
    Private leftFillCentroid As Double
    Private rightFillCentroid As Double

    ''' <summary>
    ''' Not serialized, so LoadFromFile creates a new one after reading the file.
    ''' </summary>
    Public VolumeCalculator As New BELVETECSectionalVolumesCalculator

    ''' <summary>
    ''' Sets up a subgrade calculation against the default existing surface with an empty
    ''' SectionsList, so all sections of the string are taken. It computes right away only when
    ''' calculateString is True.
    ''' </summary>
    Public Sub New(stringName As String, subString As BELVETECSubString, calculateString As Boolean)
        Me.CalculationMethod = BELVETECSectionVolumeMethod.averageEndArea
        Me.StringName = stringName
        Me.designName = stringName
        Me.BaseSurfaceName = zdat.myDefaults.mexistingSUrface
        Me.ApplyCurvatureCorrection = True
        Me.SectionsList = ""
        Me.isSubgradeCalculation = True
        curSubString = subString

        ' Must run before any calculation so radius lookups use this string's alignment.
        SetAlignmentNO()

        Dim leftResolveRangeCut As New BELVETECSurfaceResolveRange With {.StartChainage = -1000000, .EndChainage = 1000000, .Condition = "Cut",
            .Side = "Left",
            .ResolveSlope = 10000,
            .UseCurrent = True,
            .ExtensionDistance = 0,
            .ExtensionSlope = -3}
        Dim rightResolveRangeCut As New BELVETECSurfaceResolveRange With {.StartChainage = -1000000, .EndChainage = 1000000, .Condition = "Cut",
            .Side = "Right",
            .ResolveSlope = 10000,
            .UseCurrent = True,
            .ExtensionDistance = 0,
            .ExtensionSlope = -3}
        Dim leftResolveRangeFill As New BELVETECSurfaceResolveRange With {.StartChainage = -1000000, .EndChainage = 1000000, .Condition = "Fill",
            .Side = "Left",
            .ResolveSlope = 10000,
            .UseCurrent = True,
            .ExtensionDistance = 0,
            .ExtensionSlope = -3}
        Dim rightResolveRangeFill As New BELVETECSurfaceResolveRange With {.StartChainage = -1000000, .EndChainage = 1000000, .Condition = "Fill",
            .Side = "Right",
            .ResolveSlope = 10000,
            .UseCurrent = True,
            .ExtensionDistance = 0,
            .ExtensionSlope = -3}

        ' Sections are built first, then the substring is refreshed with the section list, then
        ' Calculate(True) runs.
        If calculateString Then
            ProcessSections()
            If curSubString IsNot Nothing Then
                curSubString.Update(False, SectionsList)
            End If
            Calculate(True)
        End If
    End Sub

    ''' <summary>
    ''' Sets up a calculation from explicit options and always processes sections and calculates
    ''' before returning.
    ''' </summary>
    Public Sub New(stringName As String, sectionsList As String, designName As String, isSubgradeCalculation As Boolean, baseSurfaceName As String, cutFactor As Double, fillFactor As Double, calculationMethod As BELVETECSectionVolumeMethod, Optional subString As BELVETECSubString = Nothing, Optional applyCurvatureCorrection As Boolean = True)
        Me.StringName = stringName
        Me.designName = designName
        Me.BaseSurfaceName = baseSurfaceName
        Me.CutFactor = cutFactor
        Me.FillFactor = fillFactor
        Me.CalculationMethod = calculationMethod
        Me.ApplyCurvatureCorrection = applyCurvatureCorrection
        Me.isSubgradeCalculation = isSubgradeCalculation
        curSubString = subString
        Me.SectionsList = sectionsList

        SetAlignmentNO()

        Dim leftResolveRangeCut As New BELVETECSurfaceResolveRange With {.StartChainage = -10000, .EndChainage = 10000, .Condition = "Cut",
            .Side = "Left",
            .ResolveSlope = 10000,
            .UseCurrent = True,
            .ExtensionDistance = 0,
            .ExtensionSlope = -3}
        Dim rightResolveRangeCut As New BELVETECSurfaceResolveRange With {.StartChainage = -10000, .EndChainage = 10000, .Condition = "Cut",
            .Side = "Right",
            .ResolveSlope = 10000,
            .UseCurrent = True,
            .ExtensionDistance = 0,
            .ExtensionSlope = -3}
        Dim leftResolveRangeFill As New BELVETECSurfaceResolveRange With {.StartChainage = -10000, .EndChainage = 10000, .Condition = "Fill",
            .Side = "Left",
            .ResolveSlope = 10000,
            .UseCurrent = True,
            .ExtensionDistance = 0,
            .ExtensionSlope = -3}
        Dim rightResolveRangeFill As New BELVETECSurfaceResolveRange With {.StartChainage = -10000, .EndChainage = 10000, .Condition = "Fill",
            .Side = "Right",
            .ResolveSlope = 10000,
            .UseCurrent = True,
            .ExtensionDistance = 0,
            .ExtensionSlope = -3}

        ' Only surface calculations take these default ranges, as design edits. A subgrade
        ' calculation keeps none, so every datum and design side resolves by default (as the
        ' string calculator of the other constructor does).
        If isSubgradeCalculation = False Then
            leftResolveRangeCut.EditType = "Design"
            rightResolveRangeCut.EditType = "Design"
            leftResolveRangeFill.EditType = "Design"
            rightResolveRangeFill.EditType = "Design"

            SurfaceResolveRanges.Add(leftResolveRangeCut)
            SurfaceResolveRanges.Add(rightResolveRangeCut)
            SurfaceResolveRanges.Add(leftResolveRangeFill)
            SurfaceResolveRanges.Add(rightResolveRangeFill)
        End If

        ProcessSections()
        ' Calculate(False) follows a fresh ProcessSections here and in both Update overloads.
        ' Update passes True only when the sections were not rebuilt.
        Calculate(False)

    End Sub

    ''' <summary>
    ''' Compares chainages by exact Double equality over every section. If several sections match,
    ''' the last one's merge points are returned. If none match, the result is a new empty list.
    ''' </summary>
    Public Function GetDatum(chainage As Double) As List(Of BELVETECGeom.point)
        Dim result As New List(Of BELVETECGeom.point)
        For Each sec In sections
            If sec.Chainage = chainage Then
                result = sec.SubbaseBaseMergePoints
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' Keyed by section chainage. Dictionary.Add throws ArgumentException if two sections share a
    ''' chainage.
    ''' </summary>
    Public Function GetDatums() As Dictionary(Of Double, List(Of BELVETECGeom.point))
        Dim result As New Dictionary(Of Double, List(Of BELVETECGeom.point))
        For Each sec In sections
            result.Add(sec.Chainage, sec.SubbaseBaseMergePoints)
        Next
        Return result
    End Function
    ''' <summary>
    ''' Creates the SectionsVolumes folder if needed and writes only the DataMember fields. Subgrade
    ''' runs save to StringName.json. Surface runs save to
    ''' StringName_designName_BaseSurfaceName_Surface.json, so each string, design and base surface
    ''' combination has its own file.
    ''' </summary>
    Public Sub SaveToFile()
        If Directory.Exists(zdat.filePaths.datafolder + "SectionalVolumes\") = False Then
            Directory.CreateDirectory(zdat.filePaths.datafolder + "SectionalVolumes\")
        End If
        If isSubgradeCalculation = True Then
            Dim fileName As String = zdat.filePaths.datafolder + "SectionalVolumes\" & StringName & ".json"
            Dim stream1 As New MemoryStream()
            Dim ser As New DataContractJsonSerializer(GetType(BELVETECStringSectionalVolumes))
            ser.WriteObject(stream1, Me)
            File.WriteAllBytes(fileName, stream1.ToArray())
        Else
            Dim fileName As String = zdat.filePaths.datafolder + "SectionalVolumes\" & StringName & "_" & designName & "_" & BaseSurfaceName & "_Surface.json"
            Dim stream1 As New MemoryStream()
            Dim ser As New DataContractJsonSerializer(GetType(BELVETECStringSectionalVolumes))
            ser.WriteObject(stream1, Me)
            File.WriteAllBytes(fileName, stream1.ToArray())
        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing when the file is absent. Otherwise it restores the runtime state the JSON
    ''' lacks: the alignment index from StringName, the given substring and a new calculator.
    ''' Sections must be rebuilt with ProcessSections before results are available.
    ''' </summary>
    Public Shared Function LoadFromFile(fileName As String, curString As BELVETECSubString) As BELVETECStringSectionalVolumes
        If File.Exists(fileName) Then
            Dim json As String = File.ReadAllText(fileName)
            Dim stream As New MemoryStream(Encoding.UTF8.GetBytes(json))
            Dim deserializer As New DataContractJsonSerializer(GetType(BELVETECStringSectionalVolumes))
            Dim result As BELVETECStringSectionalVolumes = DirectCast(deserializer.ReadObject(stream), BELVETECStringSectionalVolumes)
            result.SetAlignmentNO()
            result.curSubString = curString
            result.VolumeCalculator = New BELVETECSectionalVolumesCalculator
            Return result
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Rebuilds sections only when the base surface name changes or forceFullUpdate is set.
    ''' Example: changing only CutFactor from 1 to 1.2 keeps the base surface the same, so
    ''' Calculate(True) reruns on the existing sections without fetching chainages again.
    ''' </summary>
    Public Sub Update(baseSurfaceName As String, cutFactor As Double, fillFactor As Double, calculationMethod As BELVETECSectionVolumeMethod, applyCurvatureCorrection As Boolean, subString As BELVETECSubString, Optional forceFullUpdate As Boolean = False)
        Dim doFullUpdate As Boolean = False
        If Me.BaseSurfaceName <> baseSurfaceName Then
            doFullUpdate = True
            Me.BaseSurfaceName = baseSurfaceName
        End If
        If forceFullUpdate = True Then
            doFullUpdate = True
        End If

        Me.FillFactor = fillFactor
        Me.CutFactor = cutFactor
        Me.CalculationMethod = calculationMethod
        Me.ApplyCurvatureCorrection = applyCurvatureCorrection
        Me.curSubString = subString

        If doFullUpdate = True Then
            ProcessSections()
            Calculate(False)
        Else
            Calculate(True)
        End If
    End Sub
    ''' <summary>
    ''' Changes the string, section list, design or base surface, all of which can change which
    ''' sections exist, so it always does a full ProcessSections and Calculate(False).
    ''' </summary>
    Public Sub Update(stringName As String, sectionsList As String, designName As String, baseSurfaceName As String, subString As BELVETECSubString)
        Me.StringName = stringName
        Me.SectionsList = sectionsList
        Me.designName = designName
        Me.BaseSurfaceName = baseSurfaceName
        Me.curSubString = subString

        ProcessSections()
        Calculate(False)
    End Sub
    ''' <summary>
    ''' Checks every alignment from 1 to count, so the last name match wins. The field is not
    ''' cleared first, so a failed match keeps whatever index was there before.
    ''' </summary>
    Private Sub SetAlignmentNO()
        Dim alignsCount As Integer = myalign.count
        For bb = 1 To alignsCount
            If myalign.getname(bb).ToUpper = StringName.ToUpper Then
                alignmentNO = bb
            End If
        Next bb
    End Sub
    ''' <summary>
    ''' myalign.getRadius fills radius through its last argument. That result depends on alignmentNO
    ''' having been set by SetAlignmentNO.
    ''' </summary>
    Private Function GetRadiusAtChainage(chainage As Double) As Double
        Dim radius As Double
        myalign.getRadius(alignmentNO, chainage, radius)
        Return radius
    End Function
    ''' <summary>
    ''' All eight apply flags are cleared first, so a section only resolves where a range covers it
    ''' now. Each range whose half-open [StartChainage, EndChainage) holds the chainage then turns
    ''' on its flag and copies its extension, resolve-slope and use-current values to the datum or
    ''' design side chosen by EditType, Condition and Side. A later covering range overwrites the
    ''' values of an earlier one for the same side. Unrecognised EditType, Condition or Side strings
    ''' are skipped. Example: a range 0 to 100 covers a section at 0 but not one at 100.
    ''' </summary>
    Private Sub processSectionResolveDetails(ByRef curSection As BELVETECVolumeSection)
        curSection.LeftResolveDatum.ApplyLeftCut = False
        curSection.RightResolveDatum.ApplyRightCut = False
        curSection.LeftResolveDatum.ApplyLeftFill = False
        curSection.RightResolveDatum.ApplyRightFill = False
        curSection.LeftResolveDesign.ApplyLeftCut = False
        curSection.RightResolveDesign.ApplyRightCut = False
        curSection.LeftResolveDesign.ApplyLeftFill = False
        curSection.RightResolveDesign.ApplyRightFill = False
        For Each surfResolveRange In SurfaceResolveRanges
            If surfResolveRange.EditType = "Datum" Then
                ' The same coverage test as the design branch. "Both" writes identical values to
                ' the left and right details.
                If curSection.Chainage >= surfResolveRange.StartChainage And curSection.Chainage < surfResolveRange.EndChainage Then
                    Select Case surfResolveRange.Condition
                        Case "Cut"
                            Select Case surfResolveRange.Side
                                Case "Left"
                                    curSection.LeftResolveDatum.ApplyLeftCut = True
                                    curSection.LeftResolveDatum.ExtensionDistanceCut = surfResolveRange.ExtensionDistance
                                    curSection.LeftResolveDatum.ExtensionSlopeCut = surfResolveRange.ExtensionSlope
                                    curSection.LeftResolveDatum.ResolveSlopeCut = surfResolveRange.ResolveSlope
                                    curSection.LeftResolveDatum.UseCurrentSlopeCut = surfResolveRange.UseCurrent
                                Case "Right"
                                    curSection.RightResolveDatum.ApplyRightCut = True
                                    curSection.RightResolveDatum.ExtensionDistanceCut = surfResolveRange.ExtensionDistance
                                    curSection.RightResolveDatum.ExtensionSlopeCut = surfResolveRange.ExtensionSlope
                                    curSection.RightResolveDatum.ResolveSlopeCut = surfResolveRange.ResolveSlope
                                    curSection.RightResolveDatum.UseCurrentSlopeCut = surfResolveRange.UseCurrent
                                Case "Both"
                                    curSection.LeftResolveDatum.ApplyLeftCut = True
                                    curSection.LeftResolveDatum.ExtensionDistanceCut = surfResolveRange.ExtensionDistance
                                    curSection.LeftResolveDatum.ExtensionSlopeCut = surfResolveRange.ExtensionSlope
                                    curSection.LeftResolveDatum.ResolveSlopeCut = surfResolveRange.ResolveSlope
                                    curSection.LeftResolveDatum.UseCurrentSlopeCut = surfResolveRange.UseCurrent
                                    curSection.RightResolveDatum.ApplyRightCut = True
                                    curSection.RightResolveDatum.ExtensionDistanceCut = surfResolveRange.ExtensionDistance
                                    curSection.RightResolveDatum.ExtensionSlopeCut = surfResolveRange.ExtensionSlope
                                    curSection.RightResolveDatum.ResolveSlopeCut = surfResolveRange.ResolveSlope
                                    curSection.RightResolveDatum.UseCurrentSlopeCut = surfResolveRange.UseCurrent
                            End Select
                        Case "Fill"
                            Select Case surfResolveRange.Side
                                Case "Left"
                                    curSection.LeftResolveDatum.ApplyLeftFill = True
                                    curSection.LeftResolveDatum.ExtensionDistanceFill = surfResolveRange.ExtensionDistance
                                    curSection.LeftResolveDatum.ExtensionSlopeFill = surfResolveRange.ExtensionSlope
                                    curSection.LeftResolveDatum.ResolveSlopeFill = surfResolveRange.ResolveSlope
                                    curSection.LeftResolveDatum.UseCurrentSlopeFill = surfResolveRange.UseCurrent
                                Case "Right"
                                    curSection.RightResolveDatum.ApplyRightFill = True
                                    curSection.RightResolveDatum.ExtensionDistanceFill = surfResolveRange.ExtensionDistance
                                    curSection.RightResolveDatum.ExtensionSlopeFill = surfResolveRange.ExtensionSlope
                                    curSection.RightResolveDatum.ResolveSlopeFill = surfResolveRange.ResolveSlope
                                    curSection.RightResolveDatum.UseCurrentSlopeFill = surfResolveRange.UseCurrent
                                Case "Both"
                                    curSection.LeftResolveDatum.ApplyLeftFill = True
                                    curSection.LeftResolveDatum.ExtensionDistanceFill = surfResolveRange.ExtensionDistance
                                    curSection.LeftResolveDatum.ExtensionSlopeFill = surfResolveRange.ExtensionSlope
                                    curSection.LeftResolveDatum.ResolveSlopeFill = surfResolveRange.ResolveSlope
                                    curSection.LeftResolveDatum.UseCurrentSlopeFill = surfResolveRange.UseCurrent
                                    curSection.RightResolveDatum.ApplyRightFill = True
                                    curSection.RightResolveDatum.ExtensionDistanceFill = surfResolveRange.ExtensionDistance
                                    curSection.RightResolveDatum.ExtensionSlopeFill = surfResolveRange.ExtensionSlope
                                    curSection.RightResolveDatum.ResolveSlopeFill = surfResolveRange.ResolveSlope
                                    curSection.RightResolveDatum.UseCurrentSlopeFill = surfResolveRange.UseCurrent
                            End Select
                    End Select
                End If
            ElseIf surfResolveRange.EditType = "Design" Then
                If curSection.Chainage >= surfResolveRange.StartChainage And curSection.Chainage < surfResolveRange.EndChainage Then
                    Select Case surfResolveRange.Condition
                        Case "Cut"
                            Select Case surfResolveRange.Side
                                Case "Left"
                                    curSection.LeftResolveDesign.ApplyLeftCut = True
                                    curSection.LeftResolveDesign.ExtensionDistanceCut = surfResolveRange.ExtensionDistance
                                    curSection.LeftResolveDesign.ExtensionSlopeCut = surfResolveRange.ExtensionSlope
                                    curSection.LeftResolveDesign.ResolveSlopeCut = surfResolveRange.ResolveSlope
                                    curSection.LeftResolveDesign.UseCurrentSlopeCut = surfResolveRange.UseCurrent
                                Case "Right"
                                    curSection.RightResolveDesign.ApplyRightCut = True
                                    curSection.RightResolveDesign.ExtensionDistanceCut = surfResolveRange.ExtensionDistance
                                    curSection.RightResolveDesign.ExtensionSlopeCut = surfResolveRange.ExtensionSlope
                                    curSection.RightResolveDesign.ResolveSlopeCut = surfResolveRange.ResolveSlope
                                    curSection.RightResolveDesign.UseCurrentSlopeCut = surfResolveRange.UseCurrent
                                Case "Both"
                                    curSection.LeftResolveDesign.ApplyLeftCut = True
                                    curSection.LeftResolveDesign.ExtensionDistanceCut = surfResolveRange.ExtensionDistance
                                    curSection.LeftResolveDesign.ExtensionSlopeCut = surfResolveRange.ExtensionSlope
                                    curSection.LeftResolveDesign.ResolveSlopeCut = surfResolveRange.ResolveSlope
                                    curSection.LeftResolveDesign.UseCurrentSlopeCut = surfResolveRange.UseCurrent
                                    curSection.RightResolveDesign.ApplyRightCut = True
                                    curSection.RightResolveDesign.ExtensionDistanceCut = surfResolveRange.ExtensionDistance
                                    curSection.RightResolveDesign.ExtensionSlopeCut = surfResolveRange.ExtensionSlope
                                    curSection.RightResolveDesign.ResolveSlopeCut = surfResolveRange.ResolveSlope
                                    curSection.RightResolveDesign.UseCurrentSlopeCut = surfResolveRange.UseCurrent
                            End Select
                        Case "Fill"
                            Select Case surfResolveRange.Side
                                Case "Left"
                                    curSection.LeftResolveDesign.ApplyLeftFill = True
                                    curSection.LeftResolveDesign.ExtensionDistanceFill = surfResolveRange.ExtensionDistance
                                    curSection.LeftResolveDesign.ExtensionSlopeFill = surfResolveRange.ExtensionSlope
                                    curSection.LeftResolveDesign.ResolveSlopeFill = surfResolveRange.ResolveSlope
                                    curSection.LeftResolveDesign.UseCurrentSlopeFill = surfResolveRange.UseCurrent
                                Case "Right"
                                    curSection.RightResolveDesign.ApplyRightFill = True
                                    curSection.RightResolveDesign.ExtensionDistanceFill = surfResolveRange.ExtensionDistance
                                    curSection.RightResolveDesign.ExtensionSlopeFill = surfResolveRange.ExtensionSlope
                                    curSection.RightResolveDesign.ResolveSlopeFill = surfResolveRange.ResolveSlope
                                    curSection.RightResolveDesign.UseCurrentSlopeFill = surfResolveRange.UseCurrent
                                Case "Both"
                                    curSection.LeftResolveDesign.ApplyLeftFill = True
                                    curSection.LeftResolveDesign.ExtensionDistanceFill = surfResolveRange.ExtensionDistance
                                    curSection.LeftResolveDesign.ExtensionSlopeFill = surfResolveRange.ExtensionSlope
                                    curSection.LeftResolveDesign.ResolveSlopeFill = surfResolveRange.ResolveSlope
                                    curSection.LeftResolveDesign.UseCurrentSlopeFill = surfResolveRange.UseCurrent
                                    curSection.RightResolveDesign.ApplyRightFill = True
                                    curSection.RightResolveDesign.ExtensionDistanceFill = surfResolveRange.ExtensionDistance
                                    curSection.RightResolveDesign.ExtensionSlopeFill = surfResolveRange.ExtensionSlope
                                    curSection.RightResolveDesign.ResolveSlopeFill = surfResolveRange.ResolveSlope
                                    curSection.RightResolveDesign.UseCurrentSlopeFill = surfResolveRange.UseCurrent
                            End Select
                    End Select
                End If
            End If
        Next
        ' Only an empty range list triggers this. When ranges exist but none cover the chainage,
        ' every side stays off. The detail objects are replaced, not edited, so values set by
        ' earlier passes are dropped.
        If SurfaceResolveRanges.Count = 0 Then
            curSection.LeftResolveDatum = New BELVETECVolumeSectionResolveDetails(10000, 10000, 0, 0, 0, 0, True, True)
            curSection.RightResolveDatum = New BELVETECVolumeSectionResolveDetails(10000, 10000, 0, 0, 0, 0, True, True)
            curSection.LeftResolveDatum.ApplyLeftCut = True
            curSection.RightResolveDatum.ApplyRightCut = True
            curSection.LeftResolveDatum.ApplyLeftFill = True
            curSection.RightResolveDatum.ApplyRightFill = True
            curSection.LeftResolveDesign = New BELVETECVolumeSectionResolveDetails(10000, 10000, 0, 0, 0, 0, True, True)
            curSection.RightResolveDesign = New BELVETECVolumeSectionResolveDetails(10000, 10000, 0, 0, 0, 0, True, True)
            curSection.LeftResolveDesign.ApplyLeftCut = True
            curSection.RightResolveDesign.ApplyRightCut = True
            curSection.LeftResolveDesign.ApplyLeftFill = True
            curSection.RightResolveDesign.ApplyRightFill = True
        End If
    End Sub
    ''' <summary>
    ''' Has an effect only for a chosen subset of sections. With all sections there is nothing to
    ''' restore.
    ''' </summary>
    Public Sub RestoreSections()
        If SectionsList = "" Or SectionsList = "All Sections" Then
        Else
            LANTERIXApi.Strings.restoreStringSections(StringName)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the section list from the chainages the API returns. The API's subgrade data is
    ''' prepared in the same pass, and IsTrimNetworkStrings is passed to it negated. Existing
    ''' sections are reused by chainage so they keep their data, and only sections inside the
    ''' chainage window survive.
    ''' </summary>
    Public Sub ProcessSections()
        If sections Is Nothing Then
            sections = New List(Of BELVETECVolumeSection)
        End If
        Dim newSectionsList As New List(Of BELVETECVolumeSection)
        Dim chainageList As New List(Of Double)
        ' The "all sections" path takes the API's full chainage list as it is. Only the subset
        ' path removes duplicates.
        If SectionsList = "" Or SectionsList = "All Sections" Then
            chainageList = LANTERIXApi.Strings.returnChainageListAll(StringName)
            If StringCalculationOptions.IsTrimNetworkStrings = True Then
                LANTERIXApi.Strings.setupSubgradeData(StringName, False)
            Else
                LANTERIXApi.Strings.setupSubgradeData(StringName, True)
            End If
        Else
            ' GetChainageList drops the first returned entry before duplicates are removed.
            chainageList = GetChainageList()
            chainageList = RemoveDuplicates(chainageList)
            If StringCalculationOptions.IsTrimNetworkStrings = True Then
                LANTERIXApi.Strings.setupSubgradeData(StringName, SectionsList, False, False)
            Else
                LANTERIXApi.Strings.setupSubgradeData(StringName, SectionsList, False, True)
            End If
        End If

        ' Sections outside [StartChainage, EndChainage) are dropped here, even if they existed
        ' before.
        For Each sectionChainage In chainageList
            If sectionChainage >= Me.StartChainage And sectionChainage < Me.EndChainage Then
                Dim curSection As BELVETECVolumeSection = GetSection(sectionChainage)
                If curSection Is Nothing Then
                    Dim newSection As New BELVETECVolumeSection(sectionChainage)
                    processSectionResolveDetails(newSection)
                    newSectionsList.Add(newSection)
                Else
                    ' Resolve settings are applied again because the ranges may have changed.
                    ' Reused sections are flagged for update, while new sections keep whatever
                    ' RequiresUpdate their constructor gives them.
                    processSectionResolveDetails(curSection)
                    curSection.RequiresUpdate = True
                    newSectionsList.Add(curSection)
                End If
            End If
        Next
        ' The list is filled in place rather than replaced, so a list already handed out by
        ' GetSections shows the new sections.
        sections.Clear()
        sections.AddRange(newSectionsList)

    End Sub
    ''' <summary>
    ''' Uses exact Double equality, so 20.0 and 20.0000001 both stay. The order of the result
    ''' follows the HashSet's enumeration.
    ''' </summary>
    Public Function RemoveDuplicates(inputList As List(Of Double)) As List(Of Double)
        ' Create a HashSet to store unique values
        Dim uniqueValues As New HashSet(Of Double)(inputList)

        ' Convert the HashSet back to a List
        Dim resultList As List(Of Double) = uniqueValues.ToList()

        Return resultList
    End Function

    ''' <summary>
    ''' Returns the chainage of every API entry except the first. Example: returned entries at 0, 20
    ''' and 40 give 20 and 40.
    ''' </summary>
    Public Function GetChainageList() As List(Of Double)
        Dim result As New List(Of Double)
        Dim firstFlag As Boolean = True
        Dim chainageList() As ardLibraries.modStructures.makeChainageListTYPE
        LANTERIXApi.Strings.returnChainageList(StringName, SectionsList, chainageList)
        For Each chainage In chainageList
            If firstFlag = False Then
                result.Add(chainage.chainage)
            End If
            firstFlag = False
        Next
        Return result
    End Function
    ''' <summary>
    ''' Uses exact chainage equality and returns Nothing when no section matches. ProcessSections
    ''' relies on that Nothing to decide whether to create a section.
    ''' </summary>
    Public Function GetSection(chainage As Double) As BELVETECVolumeSection
        Return Me.sections.Where(Function(x) x.Chainage = chainage).FirstOrDefault
    End Function
    Public Function GetSectionsCount() As Integer
        Return Me.sections.Count
    End Function
    ''' <summary>
    ''' Returns the live list, not a copy, so callers see later rebuilds and any change they make
    ''' affects this object.
    ''' </summary>
    Public Function GetSections() As List(Of BELVETECVolumeSection)
        Return Me.sections
    End Function
    ''' <summary>
    ''' A section passes only if it is flagged valid, its first design point's Y is not 96.0, its
    ''' design span exceeds 0.1 and its base span exceeds 0.3. Example: a design span of 12 with a
    ''' base span of 0.2 fails.
    ''' </summary>
    Public Function IsSectionDataValid(section As BELVETECVolumeSection) As Boolean
        If section.IsValid = False Then
            Return False
        End If
        If section.DesignPoints.Count > 0 Then
            If section.DesignPoints.First.Y = 96.0 Then Return False
        End If
        If GetLength(section.DesignPoints) > 0.1 And GetLength(section.BasePoints) > 0.3 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Measures only the horizontal gap between the first and last points, not the length along the
    ''' points, and gives 0 for fewer than two points. Example: X values 3, 8, -2 give |3 - (-2)| =
    ''' 5.
    ''' </summary>
    Public Function GetLength(points As List(Of BELVETECGeom.point)) As Double
        If points.Count > 1 Then
            Dim startX As Double = points.First.X
            Dim endX As Double = points.Last.X
            Return Math.Abs(startX - endX)
        Else

            Return 0.0
        End If

    End Function

End Class
