' Provides a dialog for viewing and editing the design data that applies to one string at one
' chainage: design variations, batter overrides, the string template and subgrade variations. The
' constructors and updateSection load all data for the string through LANTERIXApi in
' prepareDesignData. displayDesignData then keeps only the items whose chainage range contains the
' current chainage, lists them, and fills one filtered list per list box so that a selected index
' maps straight to its object. Selecting an item, or calling a create routine, puts the object in
' curData, curTemplate or curSubGradeData, records currentEditType and shows the object in
' PropertyGrid1. The object's region comes from setStartEndChainage, using the region combo or an
' on-screen pick. applyChanges writes back according to currentEditType, recomputes the string and
' reloads, so prepareDesignData must always run before displayDesignData.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ardLibraries
Imports ardLibraries.BELVETECDesignDataEnums
Imports ardLibraries.modStandardRoutines
Public Class AJEBfrmCrossSectionDesign
    ''' <summary>
    ''' String whose data is shown. When the caller passes a name starting with "GR-", it is
    ''' replaced by the value from roadBridge.GUIDForGradingName, so every later LANTERIXApi call
    ''' uses that value and not the name that was passed in.
    ''' </summary>
    Public stringName As String
    ''' <summary>
    ''' Current section chainage, rounded to three decimals on entry. The next and previous buttons
    ''' look for an exact match of this value in chainageList, so it must equal one of its entries
    ''' for navigation to move.
    ''' </summary>
    Public chainage As Double
    ''' <summary>
    ''' Offset and code picked by the caller. Only the create routines read them when pre-filling,
    ''' where the sign of the offset chooses left or right.
    ''' </summary>
    Public pickedOffset As Double
    Public pickedCode As String
    Public designDataType As ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData
    ''' <summary>
    ''' True only through the picking constructor. After a successful apply the form closes and does
    ''' not restore the editor panel.
    ''' </summary>
    Public creatingNew As Boolean = False
    ''' <summary>
    ''' Full lists as loaded for the string. prepareDesignData replaces them on every reload, so
    ''' objects held from an earlier load are not the ones in these lists afterwards.
    ''' </summary>
    Dim variationData As New List(Of ardLibraries.IAJEBDesignData)
    Dim batterData As New List(Of ardLibraries.IAJEBDesignData)
    Dim templateData As New List(Of ardLibraries.IAJEBDesignData)
    Dim subgradeVariations As New List(Of ardLibraries.BELVETECSubgradeVariation)

    ''' <summary>
    ''' Filtered lists kept in the same order as the matching list box items, so item i of
    ''' lstVariations, lstBatters or lstSubgrades is element i of its filtered list.
    ''' displayDesignData clears and refills each pair together to keep them aligned.
    ''' </summary>
    Dim variationDataFiltered As New List(Of ardLibraries.IAJEBDesignData)
    Dim batterDataFilters As New List(Of ardLibraries.IAJEBDesignData)
    Dim subgradeVariationFilters As New List(Of ardLibraries.BELVETECSubgradeVariation)

    ''' <summary>
    ''' Region chosen with the pick button. setStartEndChainage uses it once, only while
    ''' userPickedRegion is True.
    ''' </summary>
    Dim pickedStartChainage As Double
    Dim pickedEndChainage As Double
    ''' <summary>
    ''' Decides which object applyChanges writes and which setup routine regenData reruns:
    ''' variation, batter, template or subgrade variation.
    ''' </summary>
    Dim currentEditType As BELVETECEnums.designDataEditType
    ''' <summary>
    ''' Variation or batter now in the property grid. Both kinds share this field, and their type
    ''' property picks the cast.
    ''' </summary>
    Dim curData As ardLibraries.IAJEBDesignData
    Dim curTemplate As ardLibraries.IAJEBDesignData
    ''' <summary>
    ''' Subgrade variation now in the property grid. It is edited in place inside
    ''' subgradeVariations, which applyChanges writes back as a whole.
    ''' </summary>
    Dim curSubGradeData As ardLibraries.BELVETECSubgradeVariation
    Dim userPickedRegion As Boolean = False
    ''' <summary>
    ''' True when the string is given as a GUID or with the "GR-" prefix. setGrading then locks
    ''' chkInsertSections off.
    ''' </summary>
    Dim isGrading As Boolean = False

    ''' <summary>
    ''' Section chainages of the string in list order. The next and previous buttons step through it
    ''' by exact value matching.
    ''' </summary>
    Dim chainageList As New List(Of Double)

    ''' <summary>
    ''' Opens the form to create a new item of _designDataType at a picked point. pnl1 is hidden and
    ''' pnl2 moved to the corner so only the editor shows. Data is loaded and displayed before
    ''' setupNewDesignData, because the subgrade pre-fill reads curTemplate, which displayDesignData
    ''' sets.
    ''' </summary>
    Public Sub New(_stringName As String, _chainage As Double, _offset As Double, _designDataType As ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData)
        InitializeComponent()
        stringName = _stringName
        If isGUID(stringName) Then
            isGrading = True
        End If
        ' Only names longer than four characters are checked for the "GR-" prefix.
        If stringName.Length > 4 Then
            If Mid(stringName, 1, 3) = "GR-" Then
                stringName = roadBridge.GUIDForGradingName(stringName)
                isGrading = True
            End If
        End If
        ' In this constructor setGrading runs before the data loads. It depends only on isGrading,
        ' which is already set.
        setGrading()

        chainageList = LANTERIXApi.Strings.returnChainageList(stringName)

        ' FormatNumber rounds to three decimals, so a chainage of 120.12345 is stored as 120.123
        ' for the range tests and list matching.
        chainage = FormatNumber(_chainage, 3)
        pickedOffset = FormatNumber(_offset, 3)
        pickedCode = LANTERIXApi.Strings.returnNearestAtChainage(stringName, chainage, _offset)
        designDataType = _designDataType
        creatingNew = True
        pnl1.Visible = False
        pnl2.Left = 6
        pnl2.Top = 4
        ' The form is narrowed to the editor width, scaled for the screen DPI.
        Me.Width = AJEBDPIScaling.ScaleValue(373)
        btnApply.Enabled = True

        ' The order matters: prepareDesignData loads the lists, displayDesignData filters them and
        ' sets curTemplate, and only then does setupNewDesignData build and pre-fill the new
        ' object.
        Call prepareDesignData()
        Call displayDesignData()
        Call setupNewDesignData()
    End Sub
    ''' <summary>
    ''' Opens the form to browse and edit existing data at a chainage. No item is pre-selected, so
    ''' the editor controls stay hidden until the user picks or adds one.
    ''' </summary>
    Public Sub New(_stringName As String, _chainage As Double)
        InitializeComponent()
        stringName = _stringName
        If isGUID(stringName) Then
            isGrading = True
        End If
        If stringName.Length > 4 Then
            If Mid(stringName, 1, 3) = "GR-" Then
                stringName = roadBridge.GUIDForGradingName(stringName)
                isGrading = True
            End If
        End If
        chainageList = LANTERIXApi.Strings.returnChainageList(stringName)
        chainage = FormatNumber(_chainage, 3)
        Call prepareDesignData()
        Call displayDesignData()
        Call setGrading()
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Grading strings cannot take inserted sections, so the option is unchecked and locked. Other
    ''' strings have it checked and editable.
    ''' </summary>
    Private Sub setGrading()

        If isGrading = True Then
            chkInsertSections.Checked = False
            chkInsertSections.Enabled = False
        Else
            chkInsertSections.Checked = True
            chkInsertSections.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Builds a new pre-filled object of designDataType by calling the matching create routine with
    ''' preFill True. A type with no branch here creates nothing. The names cross in two pairs:
    ''' varMatchCodeToString goes to createVarSetCodeToString, and varSetCodeToSurface goes to
    ''' createVarMatchToSurface.
    ''' </summary>
    Private Sub setupNewDesignData()
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varSubgradeVariation Then
            Call createVarSubGrade(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varAlignmentSlopeandOffset Then
            Call createVarAlignmentSlopeOffset(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varConditionalDelete Then
            Call createVarConditionalDelete(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varCopyCodes Then
            Call createVarCopyCodes(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varDeleteOutsideCode Then
            Call createVarDeleteOutside(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varDeleteSection Then
            Call createVarDeleteSection(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertCodeMatchSurface Then
            Call createVarInsertSectionMatchSurface(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertSection Then
            Call createVarInsertSection(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertWithInterpolatedLevels Then
            Call createVarInsertWithInterpolateLevels(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varMatchCodeToString Then
            Call createVarSetCodeToString(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToSurface Then
            Call createVarMatchToSurface(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varVarySection Then
            Call createVarVaryCode(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varWidenToAlignment Then
            Call createVarWidenToAlignment(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.batFixedWidth Then
            Call createbatFixedWidth(True)
        End If
        If designDataType = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.batSlope Then
            Call createbatSlope(True)
        End If

    End Sub
    ''' <summary>
    ''' Moves the form to a new chainage or string, hides the editor and reloads. It is used by the
    ''' next and previous buttons, and by applyChanges on the form held in
    ''' BELVETECVisDesignData.xSectDesignForm. isGrading is not recomputed here.
    ''' </summary>
    Public Sub updateSection(_stringName As String, _chainage As Double)

        stringName = _stringName
        If stringName.Length > 4 Then
            If Mid(stringName, 1, 3) = "GR-" Then
                stringName = roadBridge.GUIDForGradingName(stringName)
            End If
        End If
        chainageList = LANTERIXApi.Strings.returnChainageList(stringName)
        chainage = FormatNumber(_chainage, 3)
        ' Clearing the grid and hiding the region controls makes sure no object from the old
        ' section stays editable after the reload.
        PropertyGrid1.SelectedObject = Nothing
        lblRegion.Visible = False
        cboRegionType.Visible = False
        chkInsertSections.Visible = False
        chkRebuildModels.Visible = False
        btrnPickChainages.Visible = False
        lblHeading.Text = ""
        btnApply.Enabled = False
        Call prepareDesignData()
        Call displayDesignData()

    End Sub
    ''' <summary>
    ''' Reloads every list for stringName from LANTERIXApi and refreshes the shared lists on
    ''' AJEBCSDLists. If any call throws, the exception is discarded and the lists assigned after
    ''' that point keep their earlier contents.
    ''' </summary>
    Private Sub prepareDesignData()
        Try

            variationData = New List(Of ardLibraries.IAJEBDesignData)
            batterData = New List(Of ardLibraries.IAJEBDesignData)
            templateData = New List(Of ardLibraries.IAJEBDesignData)
            ' The code, alignment, string and surface lists are filled into shared fields on
            ' AJEBCSDLists, not into this form.
            LANTERIXApi.Lists.returnCodeList(AJEBCSDLists.codeList, True)
            LANTERIXApi.Lists.returnAlignmentList(AJEBCSDLists.alignmentList, True)
            LANTERIXApi.Lists.returnStringList(AJEBCSDLists.stringList, True)
            LANTERIXApi.Lists.returnSurfaceList(AJEBCSDLists.surfaceList, True)

            ' Subgrade variations are reloaded here too, which replaces any unapplied object that
            ' a create routine has added to the list.
            subgradeVariations = LANTERIXApi.Strings.returnSubgradeVariationData(stringName)
            AJEBCSDLists.templateList = LANTERIXApi.Strings.returnLocalTemplate(stringName)
            batterData.Clear()
            batterData = LANTERIXApi.Strings.returnBatterData(stringName)

            variationData.Clear()
            variationData = LANTERIXApi.Strings.returnVariationData(stringName)

            templateData.Clear()
            templateData = LANTERIXApi.Strings.returnTemplateData(stringName)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Filters the loaded data to the current chainage and fills the three list boxes and the
    ''' template label. A range includes both ends: an item spanning 100 to 200 shows at chainage
    ''' 100 and at 200, but not at 200.001. The title and labels are set after the Try, so they
    ''' update even if filtering fails.
    ''' </summary>
    Private Sub displayDesignData()
        Try
            lstVariations.Items.Clear()
            variationDataFiltered.Clear()
            ' Each variation is tested against every type in turn, and the matching branch casts
            ' it to its concrete class. Each item has its own Try, so an item that fails to cast
            ' or read is skipped without stopping the rest.
            For Each dataItem As ardLibraries.IAJEBDesignData In variationData
                Try
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varConditionalDelete Then
                        Dim varData As ardLibraries.AJEBvarConditionalDelete = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Delete Sections Conditionally (" & varData.startChainage & " - " & varData.endChainage & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varCopyCodes Then
                        Dim varData As ardLibraries.AJEBvarCopyCodes = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Copy Codes (" & varData.startChainage & " - " & varData.endChainage & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varDeleteOutsideCode Then
                        Dim varData As ardLibraries.AJEBvarDeleteOutsideCode = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Delete Sections behind Code (" & varData.startChainage & " - " & varData.endChainage & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varDeleteSection Then
                        Dim varData As ardLibraries.AJEBvarDeleteSection = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Delete Section (" & varData.startChainage & " - " & varData.endChainage & ") (" & varData.code & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertCodeMatchSurface Then
                        Dim varData As ardLibraries.AJEBvarInsertCodeMatchSurface = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Insert Section & Match to Surface (" & varData.startChainage & " - " & varData.endChainage & ") (" & varData.newCode & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertSection Then
                        Dim varData As ardLibraries.AJEBvarInsertSection = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Insert Section (" & varData.startChainage & " - " & varData.endChainage & ") (" & varData.newCode & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertWithInterpolatedLevels Then
                        Dim varData As ardLibraries.AJEBvarInsertWithInterpolatedLevels = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Insert Section & Interpolate Level (" & varData.startChainage & " - " & varData.endChainage & ") (" & varData.newCode & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varVarySection Then
                        Dim varData As ardLibraries.AJEBvarVarySection = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Vary Section Slope and Width (" & varData.startChainage & " - " & varData.endChainage & ") (" & varData.code & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varWidenToAlignment Then
                        Dim varData As ardLibraries.AJEBvarWidenToAlignment = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Match Code to Alignment (" & varData.startChainage & " - " & varData.endChainage & ") (" & varData.code & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToSurface Then
                        Dim varData As ardLibraries.AJEBvarSetCodeToSurface = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Match Code to Surface (" & varData.startChainage & " - " & varData.endChainage & ") (" & varData.code & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varMatchCodeToString Then
                        Dim varData As ardLibraries.AJEBvarSetCodeToString = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Match Code to String (" & varData.startChainage & " - " & varData.endChainage & ") (" & varData.code & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varAlignmentSlopeandOffset Then
                        Dim varData As ardLibraries.AJEBvarAlignmentSlopeandOffset = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstVariations.Items.Add("Match Section Slope to Surface (" & varData.startChainage & " - " & varData.endChainage & ") (" & varData.code & ")")
                            variationDataFiltered.Add(dataItem)
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
            ' Batters are filtered the same way. lstSubgrades is cleared here, but its filtered
            ' list is cleared further down, just before it is refilled.
            lstBatters.Items.Clear()
            batterDataFilters.Clear()
            lstSubgrades.Items.Clear()
            For Each dataItem As ardLibraries.IAJEBDesignData In batterData
                Try
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.batFixedWidth Then
                        Dim varData As ardLibraries.BELVETECFixedWidthBatter = dataItem
                        If chainage >= varData.startChainage And chainage <= varData.endChainage Then
                            lstBatters.Items.Add("Fixed Width Batter (" & varData.startChainage & " - " & varData.endChainage & ")")
                            batterDataFilters.Add(dataItem)
                        End If
                    End If
                    If dataItem.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.batSlope Then
                        ' This local batterData hides the field of the same name inside the
                        ' branch. The loop still walks the field list, because the For Each
                        ' expression is evaluated outside this block.
                        Dim batterData As ardLibraries.BELVETECSlopeBatter = dataItem
                        If chainage >= batterData.startChainage And chainage <= batterData.endChainage Then
                            Dim sideText As String
                            ' The side label follows sidetoApply: both, left or right.
                            If batterData.sidetoApply = BELVETECDesignDataEnums.BELVETECCodeLeftOrRight.both Then
                                sideText = "Both"
                            End If
                            If batterData.sidetoApply = BELVETECDesignDataEnums.BELVETECCodeLeftOrRight.left Then
                                sideText = "Left"
                            End If
                            If batterData.sidetoApply = BELVETECDesignDataEnums.BELVETECCodeLeftOrRight.right Then
                                sideText = "Right"
                            End If
                            lstBatters.Items.Add("Slope Batter (" & batterData.startChainage & " - " & batterData.endChainage & ") (Side: " & sideText & ")")
                            batterDataFilters.Add(dataItem)
                        End If
                    End If
                Catch ex As Exception

                End Try

            Next

            ' Of the templates whose range contains the chainage, the last one wins. It sets both
            ' the label and curTemplate. If none match, both keep their earlier values. The local
            ' templateData inside the loop hides the field, as batterData does above.
            For Each dataItem As ardLibraries.IAJEBDesignData In templateData
                Try

                    Dim templateData As ardLibraries.BELVETECStringTemplate = dataItem
                    If chainage >= templateData.startChainage And chainage <= templateData.endChainage Then
                        lblTemplateName.Text = templateData.templateName
                        curTemplate = dataItem
                    End If

                Catch ex As Exception

                End Try
            Next

            ' Subgrade variations are read through StartChainage and EndChainage. The list text
            ' shows Code1, Code2 and LayerIndex separated by bars, for example "Subgrade Vary (0 -
            ' 500): C1|C2|1".
            subgradeVariationFilters.Clear()
            For Each itemData As ardLibraries.BELVETECSubgradeVariation In subgradeVariations
                If chainage >= itemData.StartChainage And chainage <= itemData.EndChainage Then
                    lstSubgrades.Items.Add("Subgrade Vary (" & itemData.StartChainage & " - " & itemData.EndChainage & "): " & itemData.Code1 & "|" & itemData.Code2 & "|" & itemData.LayerIndex)
                    subgradeVariationFilters.Add(itemData)
                End If

            Next


        Catch ex As Exception

        End Try
        ' Grading strings are held by GUID, so the readable name shown is looked up again through
        ' roadBridge.nameForGradingGUID.
        If isGUID(stringName) Then
            lblStringName.Text = roadBridge.nameForGradingGUID(stringName)
            Me.Text = "Design Data: " & roadBridge.nameForGradingGUID(stringName) & " - Ch: " & chainage

        Else
            lblStringName.Text = stringName
            Me.Text = "Design Data: " & stringName & " - Ch: " & chainage
        End If

        lblChainage.Text = "Chainage: " & chainage
    End Sub

    ''' <summary>
    ''' Sets the list heights for the screen DPI and adds the three region options.
    ''' setStartEndChainage matches these exact strings, so their text must stay the same in both
    ''' places.
    ''' </summary>
    Private Sub BELVETECCrossSectionDesign_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        lstVariations.Height = AJEBDPIScaling.ScaleValue(106)
        lstBatters.Height = AJEBDPIScaling.ScaleValue(55)
        lstSubgrades.Height = AJEBDPIScaling.ScaleValue(55)
        AJEBDPIScaling.RescaleButtonImages(Me)
        cboRegionType.Items.Add("Alignment extents")
        cboRegionType.Items.Add("Current chainage to alignment end")
        cboRegionType.Items.Add("Current chainage only")

        ' The property grid shows only properties whose category is "Parameters". Every other
        ' property of the edited objects is hidden.
        PropertyGrid1.BrowsableAttributes = New AttributeCollection(New Attribute() {New CategoryAttribute("Parameters")})
        Call modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub
    ''' <summary>
    ''' Asks on screen for a start chainage, then an end chainage, and returns both through the
    ''' ByRef arguments.
    ''' </summary>
    Private Sub pickStartEndChainage(ByRef startChainage As Double, ByRef endChainage As Double)
        startChainage = LANTERIXApi.onScreenPick.pickChainage(stringName, "Select start chainage:")
        endChainage = LANTERIXApi.onScreenPick.pickChainage(stringName, "Select end chainage:")
    End Sub

    ''' <summary>
    ''' Sets a region from the combo text. Because the arguments are ByRef and the callers pass
    ''' properties, VB copies the results back into those properties. If no option matches and
    ''' nothing was picked, the values passed in are written back unchanged.
    ''' </summary>
    Private Sub setStartEndChainage(ByRef startChainage As Double, ByRef endChainage As Double)
        If cboRegionType.Text = "Alignment extents" Then
            startChainage = LANTERIXApi.Alignments.returnStartChainage(stringName)
            ' The end chainage is rounded up to a whole number, so an alignment ending at 1234.56
            ' gives 1235. The start chainage is not rounded.
            endChainage = Math.Ceiling(LANTERIXApi.Alignments.returnEndChainage(stringName))
        End If
        If cboRegionType.Text = "Current chainage to alignment end" Then
            startChainage = chainage
            endChainage = Math.Ceiling(LANTERIXApi.Alignments.returnEndChainage(stringName))
        End If
        ' Start and end are both the current chainage, which gives a region of zero length at this
        ' section.
        If cboRegionType.Text = "Current chainage only" Then
            startChainage = chainage
            endChainage = chainage
        End If
        ' A picked region overrides the combo choice. The flag is cleared so the pick is used only
        ' once, and later calls go back to the combo.
        If userPickedRegion = True Then
            startChainage = pickedStartChainage
            endChainage = pickedEndChainage
            userPickedRegion = False
        End If

    End Sub
    ''' <summary>
    ''' Shows curSubGradeData in the grid. With setRegion True, it first recomputes the object's
    ''' region from the current region choice. The region controls are shown afterwards and
    ''' currentEditType is set, even when the Try block fails.
    ''' </summary>
    Protected Sub setupAndDisplaySubgradeVariation(Optional setRegion As Boolean = False)
        Try
            If setRegion = True Then
                setStartEndChainage(curSubGradeData.StartChainage, curSubGradeData.EndChainage)
            End If
            PropertyGrid1.SelectedObject = curSubGradeData
            lblHeading.Text = "Subgrade Variation"
        Catch ex As Exception

        End Try

        ' The region label, region combo, option boxes and pick button are shown only while an
        ' object is being edited.
        lblRegion.Visible = True
        cboRegionType.Visible = True
        chkInsertSections.Visible = True
        chkRebuildModels.Visible = True
        chkRebuildModels.Visible = True
        btrnPickChainages.Visible = True

        currentEditType = BELVETECEnums.designDataEditType.subgradeVary
    End Sub
    ''' <summary>
    ''' Shows curData as a slope batter or a fixed width batter, chosen by its type. With setRegion
    ''' True, the region is recomputed first. Any other type leaves the grid as it was, but the
    ''' controls are still shown and the edit type is still set to batter.
    ''' </summary>
    Private Sub setupAndDisplayBatter(Optional setRegion As Boolean = False)
        Try
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.batSlope Then
                Dim varData As ardLibraries.BELVETECSlopeBatter = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Slope Batter"
            End If

            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.batFixedWidth Then
                Dim varData As ardLibraries.BELVETECFixedWidthBatter = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Fixed Width Batter"
            End If
        Catch ex As Exception

        End Try

        lblRegion.Visible = True
        cboRegionType.Visible = True
        chkInsertSections.Visible = True
        chkRebuildModels.Visible = True
        chkRebuildModels.Visible = True
        btrnPickChainages.Visible = True

        currentEditType = BELVETECEnums.designDataEditType.batter
    End Sub
    ''' <summary>
    ''' Starts a copy of the selected subgrade variation. The copy is added to subgradeVariations
    ''' and written by the applyChanges call that the copy button makes next.
    ''' </summary>
    Private Sub copySubradeVariation()
        Try

            createVarSubGrade(False, True, curSubGradeData)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Creates a new batter of the same type as curData, filled from it through the type's copy
    ''' method. curData is left pointing at the new object.
    ''' </summary>
    Private Sub copyBatter()
        Try

            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.batSlope Then
                createbatSlope(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.batFixedWidth Then
                createbatFixedWidth(False, True, curData)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Creates a new variation of curData's type, filled from it through the create routine for
    ''' that type. The caller then applies it straight away.
    ''' </summary>
    Private Sub copyVariation()
        Try

            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varConditionalDelete Then
                createVarConditionalDelete(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varCopyCodes Then
                createVarCopyCodes(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varDeleteOutsideCode Then
                createVarDeleteOutside(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varDeleteSection Then
                createVarDeleteSection(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertCodeMatchSurface Then
                createVarInsertSectionMatchSurface(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertSection Then
                createVarInsertSection(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertWithInterpolatedLevels Then
                createVarInsertWithInterpolateLevels(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varVarySection Then
                createVarVaryCode(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varWidenToAlignment Then
                createVarWidenToAlignment(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToSurface Then
                createVarMatchToSurface(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varMatchCodeToString Then
                createVarSetCodeToString(False, True, curData)
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varAlignmentSlopeandOffset Then
                createVarAlignmentSlopeOffset(False, True, curData)
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Casts curData to its concrete variation class by type and shows it in the grid under a
    ''' readable heading. With setRegion True, the region is recomputed from the region choice
    ''' first. A type with no branch leaves the grid unchanged.
    ''' </summary>
    Private Sub setupAndDisplayVariation(Optional setRegion As Boolean = False)
        Try

            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varConditionalDelete Then
                Dim varData As ardLibraries.AJEBvarConditionalDelete = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Delete Sections Conditionally"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varCopyCodes Then
                Dim varData As ardLibraries.AJEBvarCopyCodes = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Copy Codes"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varDeleteOutsideCode Then
                Dim varData As ardLibraries.AJEBvarDeleteOutsideCode = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Delete Sections behind Code"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varDeleteSection Then
                Dim varData As ardLibraries.AJEBvarDeleteSection = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Delete Section"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertCodeMatchSurface Then
                Dim varData As ardLibraries.AJEBvarInsertCodeMatchSurface = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Insert Section and Match to Surface"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertSection Then
                Dim varData As ardLibraries.AJEBvarInsertSection = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Insert Section"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varInsertWithInterpolatedLevels Then
                Dim varData As ardLibraries.AJEBvarInsertWithInterpolatedLevels = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Insert Section and Interpolate Level"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varVarySection Then
                Dim varData As ardLibraries.AJEBvarVarySection = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Vary Section Slope and Width"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varWidenToAlignment Then
                Dim varData As ardLibraries.AJEBvarWidenToAlignment = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Match Code to Alignment"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varSetCodeToSurface Then
                Dim varData As ardLibraries.AJEBvarSetCodeToSurface = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Match Code to Surface"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varMatchCodeToString Then
                Dim varData As ardLibraries.AJEBvarSetCodeToString = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Match Code to String"
            End If
            If curData.type = ardLibraries.BELVETECDesignDataEnums.BELVETECDesignData.varAlignmentSlopeandOffset Then
                Dim varData As ardLibraries.AJEBvarAlignmentSlopeandOffset = curData
                If setRegion = True Then
                    setStartEndChainage(varData.startChainage, varData.endChainage)
                End If
                PropertyGrid1.SelectedObject = varData
                lblHeading.Text = "Match Section Slope to Surface"
            End If

        Catch ex As Exception

        End Try
        ' The edit type is set after the Try, so it becomes variation even if the cast above
        ' failed.
        currentEditType = BELVETECEnums.designDataEditType.variation

        lblRegion.Visible = True
        cboRegionType.Visible = True
        chkInsertSections.Visible = True
        chkRebuildModels.Visible = True
        btrnPickChainages.Visible = True

    End Sub
    ''' <summary>
    ''' Maps the selected row to its object through variationDataFiltered. If the selection is
    ''' cleared, for example when the list is reloaded, SelectedIndex is -1 and the lookup throws.
    ''' The exception is discarded and curData keeps its earlier value.
    ''' </summary>
    Private Sub lstVariations_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstVariations.SelectedIndexChanged
        Try

            curData = variationDataFiltered(lstVariations.SelectedIndex)

            currentEditType = BELVETECEnums.designDataEditType.variation
            Call setupAndDisplayVariation()
            ' Apply stays disabled until the user changes or clicks the grid, so simply selecting
            ' an item saves nothing.
            btnApply.Enabled = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any edit in the grid enables Apply.
    ''' </summary>
    Private Sub PropertyGrid1_PropertyValueChanged(s As Object, e As PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        btnApply.Enabled = True
    End Sub
    ''' <summary>
    ''' Writes the object being edited back to the string, chosen by currentEditType. Subgrade
    ''' variations are written as the whole list, the template through curTemplate, and variations
    ''' and batters through curData. It then recomputes the string, can rebuild models, reloads the
    ''' data and chainage list, and restores or clears the editor.
    ''' </summary>
    Private Sub applyChanges()
        Try

            If currentEditType = BELVETECEnums.designDataEditType.subgradeVary Then
                LANTERIXApi.Strings.setSubgradeVariationData(stringName, subgradeVariations)
            Else

                If currentEditType = BELVETECEnums.designDataEditType.template Then
                    ' chkInsertSections.Checked is passed with the data. For grading strings it is
                    ' always False, because setGrading locks it off.
                    LANTERIXApi.Strings.addDesignData(curTemplate, stringName, chkInsertSections.Checked)
                Else
                    LANTERIXApi.Strings.addDesignData(curData, stringName, chkInsertSections.Checked)
                End If

            End If

            ' The string is recomputed only after the data is stored, so the sections and models
            ' reflect the change just written.
            LANTERIXApi.Strings.computeString(stringName)
            If chkRebuildModels.Checked = True Then
                LANTERIXApi.Utilities.rebuildModels(True, False)
            End If

            LANTERIXApi.Utilities.upDateXSectWindows()

            ' A reload is needed because prepareDesignData replaces every list. The list boxes
            ' must be rebuilt before their indexes match the filtered lists again.
            Call prepareDesignData()
            Call displayDesignData()

            chainageList.Clear()
            chainageList = LANTERIXApi.Strings.returnChainageList(stringName)

            ' The form held in BELVETECVisDesignData.xSectDesignForm is moved to this string and
            ' chainage. That form may be this instance, and any error from it is discarded so the
            ' rest of the apply still runs.
            Try
                If BELVETECVisDesignData.xSectDesignForm IsNot Nothing Then
                    BELVETECVisDesignData.xSectDesignForm.updateSection(stringName, chainage)
                End If
            Catch ex As Exception
                'hack for now
            End Try

            ' After the reload, an existing subgrade variation is shown again for further editing.
            ' During creation nothing is shown, because the form closes below.
            If currentEditType = BELVETECEnums.designDataEditType.subgradeVary Then
                If creatingNew = False Then
                    If currentEditType = BELVETECEnums.designDataEditType.subgradeVary Then
                        Call setupAndDisplaySubgradeVariation()
                    End If
                End If
            Else
                ' A non-negative curData.index keeps the edited object on screen with its setup
                ' routine. Otherwise the editor controls are hidden and the grid is cleared.
                If curData.index >= 0 And creatingNew = False Then
                    If currentEditType = BELVETECEnums.designDataEditType.batter Then
                        Call setupAndDisplayBatter()
                    End If
                    If currentEditType = BELVETECEnums.designDataEditType.variation Then
                        Call setupAndDisplayVariation()
                    End If
                    If currentEditType = BELVETECEnums.designDataEditType.template Then
                        PropertyGrid1.SelectedObject = curTemplate
                        lblHeading.Text = "String Template"
                        lblRegion.Visible = True
                        cboRegionType.Visible = True
                        chkInsertSections.Visible = True
                        btrnPickChainages.Visible = True
                        chkRebuildModels.Visible = True
                        currentEditType = BELVETECEnums.designDataEditType.template
                    End If

                Else
                    lblRegion.Visible = False
                    cboRegionType.Visible = False
                    chkInsertSections.Visible = False
                    chkRebuildModels.Visible = False
                    btrnPickChainages.Visible = False
                    lblHeading.Text = ""
                    PropertyGrid1.SelectedObject = Nothing
                End If

            End If

            ' Apply is disabled again until the next edit.
            btnApply.Enabled = False

            ' In the picking constructor's flow a single apply finishes the job, so the form
            ' closes.
            If creatingNew = True Then
                Me.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        applyChanges()
    End Sub


    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs)

    End Sub

    ''' <summary>
    ''' Clicking in the grid also enables Apply, even when no value has changed.
    ''' </summary>
    Private Sub PropertyGrid1_MouseClick(sender As Object, e As MouseEventArgs) Handles PropertyGrid1.MouseClick
        btnApply.Enabled = True
    End Sub

    ''' <summary>
    ''' The add buttons open their menu at the mouse position. This one lists the variation types,
    ''' and each menu item calls its create routine without pre-fill.
    ''' </summary>
    Private Sub btnAddVariation_MouseDown(sender As Object, e As MouseEventArgs) Handles btnAddVariation.MouseDown
        Dim screenPoint As Point = CType(sender, Control).PointToScreen(e.Location)

        ContextMenuStrip1.Show(screenPoint)

    End Sub

    Private Sub InsertSectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertSectionToolStripMenuItem.Click
        Call createVarInsertSection(False)
    End Sub
    ''' <summary>
    ''' Each create routine follows the same steps. It builds a new object, sets the region with
    ''' setStartEndChainage, optionally pre-fills from the picked code and offset, optionally
    ''' overwrites it from an original through copy, then makes it curData and shows it. Nothing is
    ''' stored until applyChanges runs.
    ''' </summary>
    Private Sub createVarInsertSection(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarInsertSection = Nothing)
        Dim varData As New ardLibraries.AJEBvarInsertSection
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then
            ' The side comes from the sign of the picked offset. An offset of -3.5 gives left,
            ' while 0 or 2.0 gives right. The new section goes before the picked code.
            If pickedOffset < 0 Then
                varData.leftorRight = BELVETECCodeLeftOrRight.left
            Else
                varData.leftorRight = BELVETECCodeLeftOrRight.right
            End If
            varData.insertBeforeCode = pickedCode
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub

    ''' <summary>
    ''' Finds the code next to the given one in the template's code list. Codes starting with "L"
    ''' step one index forward, all others one index back. For example, with codes A, L1, L2, L3,
    ''' passing "L2" (index 2) returns "L3". The search runs only over indexes 1 to Count-2, so i
    ''' plus or minus one is always in range, and the first and last codes never match. An empty
    ''' code makes First throw.
    ''' </summary>
    Public Shared Function returnPreviousCodeFromTemplate(templateName As String, code As String) As String
        Dim offset As Integer
        If code.First = "L" Then
            offset = 1
        Else
            offset = -1
        End If

        Dim templateCodes As List(Of String) = LANTERIXApi.Strings.returnTemplateCodes(templateName)
        If templateCodes IsNot Nothing Then
            ' With fewer than three template codes the loop does not run.
            For i = 1 To templateCodes.Count - 2
                If templateCodes(i) = code Then
                    Return templateCodes(i + offset)
                End If

            Next
        End If


        Return False
    End Function
    ''' <summary>
    ''' Creates a subgrade variation. When pre-filling, Code2 is the picked code and Code1 is its
    ''' neighbour in the current template, taken from returnPreviousCodeFromTemplate. Code1 is set
    ''' only when a template was found at this chainage.
    ''' </summary>
    Private Sub createVarSubGrade(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.BELVETECSubgradeVariation = Nothing)
        Dim varData As New ardLibraries.BELVETECSubgradeVariation
        setStartEndChainage(varData.StartChainage, varData.EndChainage)
        If preFill = True Then
            Dim templateData As ardLibraries.BELVETECStringTemplate = curTemplate
            varData.Code2 = pickedCode
            If templateData IsNot Nothing Then
                varData.Code1 = returnPreviousCodeFromTemplate(templateData.templateName, pickedCode)
            End If

        End If
        ' When copying, the object built above is replaced by a Clone of the original. That drops
        ' the region and pre-fill set earlier in this routine.
        If copy = True Then
            If original IsNot Nothing Then
                varData = original.Clone
            End If
        End If
        curSubGradeData = varData

        ' Unlike the other create routines, this one adds the new object to subgradeVariations
        ' straight away, because applyChanges writes that whole list. Reloading or moving section
        ' before apply discards it.
        subgradeVariations.Add(varData)
        Call setupAndDisplaySubgradeVariation()
    End Sub


    ''' <summary>
    ''' Pre-fill sets only the code.
    ''' </summary>
    Private Sub createVarAlignmentSlopeOffset(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarAlignmentSlopeandOffset = Nothing)
        Dim varData As New ardLibraries.AJEBvarAlignmentSlopeandOffset
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then
            varData.code = pickedCode
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    ''' <summary>
    ''' Pre-fill sets the code that the conditional delete tests.
    ''' </summary>
    Private Sub createVarConditionalDelete(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarConditionalDelete = Nothing)
        Dim varData As New ardLibraries.AJEBvarConditionalDelete
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then
            varData.deleteIfCode = pickedCode
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    ''' <summary>
    ''' preFill is accepted but not used here, so a new copy-codes variation always starts from its
    ''' defaults.
    ''' </summary>
    Private Sub createVarCopyCodes(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarCopyCodes = Nothing)
        Dim varData As New ardLibraries.AJEBvarCopyCodes
        setStartEndChainage(varData.startChainage, varData.endChainage)

        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    ''' <summary>
    ''' A negative picked offset fills leftCode. Zero or positive fills rightCode. The other side is
    ''' left at its default.
    ''' </summary>
    Private Sub createVarDeleteOutside(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarDeleteOutsideCode = Nothing)
        Dim varData As New ardLibraries.AJEBvarDeleteOutsideCode
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then
            If pickedOffset < 0 Then
                varData.leftCode = pickedCode
            Else
                varData.rightCode = pickedCode
            End If
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    Private Sub createVarDeleteSection(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarDeleteSection = Nothing)
        Dim varData As New ardLibraries.AJEBvarDeleteSection
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then
            varData.code = pickedCode
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    Private Sub createVarInsertSectionMatchSurface(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarInsertCodeMatchSurface = Nothing)
        Dim varData As New ardLibraries.AJEBvarInsertCodeMatchSurface
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then

            varData.insertAfterCode = pickedCode
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    ''' <summary>
    ''' Pre-fill inserts before the picked code, at the picked chainage and offset. The offset keeps
    ''' its sign, so -2.5 stays -2.5.
    ''' </summary>
    Private Sub createVarInsertWithInterpolateLevels(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarInsertWithInterpolatedLevels = Nothing)
        Dim varData As New ardLibraries.AJEBvarInsertWithInterpolatedLevels
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then
            varData.beforeOrAfter = BELVETECCodeBeforeOrAfter.before
            varData.code = pickedCode
            varData.method = BELVETECInsertCodeMethod.atChainageandOffset
            varData.offset = pickedOffset
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    ''' <summary>
    ''' Pre-fill sets the picked code and the matchRL reference method.
    ''' </summary>
    Private Sub createVarSetCodeToString(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarSetCodeToString = Nothing)
        Dim varData As New ardLibraries.AJEBvarSetCodeToString
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then
            varData.code = pickedCode
            varData.method = BELVETECDesignDataEnums.BELVETECStringReferenceMethod.matchRL
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    ''' <summary>
    ''' Pre-fill sets only the code to match to a surface.
    ''' </summary>
    Private Sub createVarMatchToSurface(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarSetCodeToSurface = Nothing)
        Dim varData As New ardLibraries.AJEBvarSetCodeToSurface
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then
            varData.code = pickedCode
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    Private Sub createVarVaryCode(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarVarySection = Nothing)
        Dim varData As New ardLibraries.AJEBvarVarySection
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then
            varData.code = pickedCode
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    ''' <summary>
    ''' Pre-fill sets the code and the straight line widen method.
    ''' </summary>
    Private Sub createVarWidenToAlignment(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.AJEBvarWidenToAlignment = Nothing)
        Dim varData As New ardLibraries.AJEBvarWidenToAlignment
        setStartEndChainage(varData.startChainage, varData.endChainage)
        If preFill = True Then
            varData.code = pickedCode
            varData.widenMethod = BELVETECWidenMethod.straightLine
        End If
        If copy = True Then
            If original IsNot Nothing Then
                varData.copy(original)
            End If
        End If
        curData = varData
        Call setupAndDisplayVariation()
    End Sub
    ''' <summary>
    ''' Pre-fill sets the side from the offset sign, negative for left and otherwise right, and
    ''' turns on constant slopes in both cases.
    ''' </summary>
    Private Sub createbatSlope(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.BELVETECSlopeBatter = Nothing)
        Dim batterData As New ardLibraries.BELVETECSlopeBatter
        setStartEndChainage(batterData.startChainage, batterData.endChainage)
        If preFill = True Then
            If pickedOffset < 0 Then
                batterData.sidetoApply = BELVETECCodeLeftOrRight.left
                batterData.constantSlopes = True
            Else
                batterData.sidetoApply = BELVETECCodeLeftOrRight.right
                batterData.constantSlopes = True
            End If
        End If
        If copy = True Then
            If original IsNot Nothing Then
                batterData.copy(original)
            End If
        End If
        curData = batterData
        Call setupAndDisplayBatter()
    End Sub
    ''' <summary>
    ''' Pre-fill uses the absolute picked offset as both the start and end width on the picked side.
    ''' An offset of -4.25 gives a leftWidth and leftEndWidth of 4.25, with constantWidth on. The
    ''' right side keeps its defaults.
    ''' </summary>
    Private Sub createbatFixedWidth(preFill As Boolean, Optional copy As Boolean = False, Optional original As ardLibraries.BELVETECFixedWidthBatter = Nothing)
        Dim batterData As New ardLibraries.BELVETECFixedWidthBatter
        setStartEndChainage(batterData.startChainage, batterData.endChainage)

        If preFill = True Then
            If pickedOffset < 0 Then
                batterData.leftWidth = Math.Abs(pickedOffset)
                batterData.leftEndWidth = Math.Abs(pickedOffset)
                batterData.constantWidth = True
            Else
                batterData.rightWidth = Math.Abs(pickedOffset)
                batterData.rightEndWidth = Math.Abs(pickedOffset)
                batterData.constantWidth = True
            End If
        End If
        If copy = True Then
            If original IsNot Nothing Then
                batterData.copy(original)
            End If
        End If
        curData = batterData
        Call setupAndDisplayBatter()
    End Sub
    ''' <summary>
    ''' Recomputes the region of the object being edited after the region choice changes, by
    ''' rerunning its setup routine with setRegion True. Apply is then enabled, because the object's
    ''' chainages may have changed.
    ''' </summary>
    Public Sub regenData()
        Try

            If currentEditType = BELVETECEnums.designDataEditType.subgradeVary Then
                setupAndDisplaySubgradeVariation(True)
            End If
            If currentEditType = BELVETECEnums.designDataEditType.variation Then
                Call setupAndDisplayVariation(True)
            End If
            If currentEditType = BELVETECEnums.designDataEditType.batter Then
                Call setupAndDisplayBatter(True)
            End If

            ' The template has no setup routine, so its region is set and it is shown here
            ' directly.
            If currentEditType = BELVETECEnums.designDataEditType.template Then
                Dim templateData As ardLibraries.BELVETECStringTemplate = curTemplate

                setStartEndChainage(templateData.startChainage, templateData.endChainage)

                PropertyGrid1.SelectedObject = curTemplate
                lblHeading.Text = "String Template"
            End If
            btnApply.Enabled = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Changing the region option applies it to the current object at once.
    ''' </summary>
    Private Sub cboRegionType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRegionType.SelectedIndexChanged
        Call regenData()
    End Sub


    Private Sub InsertSectionInterpolateLevelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertSectionInterpolateLevelToolStripMenuItem.Click
        Call createVarInsertWithInterpolateLevels(False)
    End Sub

    Private Sub InsertSectionAndMatchToSurfaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertSectionAndMatchToSurfaceToolStripMenuItem.Click
        Call createVarInsertSectionMatchSurface(False)
    End Sub

    Private Sub DeleteSectionToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DeleteSectionToolStripMenuItem1.Click
        Call createVarDeleteSection(False)
    End Sub


    Private Sub DeleteSectionsBehindCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSectionsBehindCodeToolStripMenuItem.Click
        Call createVarDeleteOutside(False)
    End Sub

    Private Sub DeleteSectionsConditionallyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSectionsConditionallyToolStripMenuItem.Click
        Call createVarConditionalDelete(False)
    End Sub

    Private Sub LinearlyTransitionFromToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LinearlyTransitionFromToolStripMenuItem.Click
        Call createVarWidenToAlignment(False)
    End Sub

    Private Sub MatchCodeToStringToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MatchCodeToStringToolStripMenuItem.Click
        Call createVarSetCodeToString(False)
    End Sub

    Private Sub MatchCodeToSurfaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MatchCodeToSurfaceToolStripMenuItem.Click
        Call createVarMatchToSurface(False)
    End Sub

    Private Sub MatchSectionSlopeToSurfaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MatchSectionSlopeToSurfaceToolStripMenuItem.Click
        Call createVarAlignmentSlopeOffset(False)
    End Sub

    Private Sub VarySectionSlopeAndWidthToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VarySectionSlopeAndWidthToolStripMenuItem.Click
        Call createVarVaryCode(False)
    End Sub

    Private Sub CopyCodesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyCodesToolStripMenuItem.Click
        Call createVarCopyCodes(False)
    End Sub

    ''' <summary>
    ''' Deletes the selected variation after a Yes/No prompt. If nothing is selected,
    ''' SelectedItem.ToString throws and the outer Catch ends the handler without deleting anything.
    ''' The delete uses curData.index, so curData must be the selected item.
    ''' </summary>
    Private Sub btnDeleteVariation_Click(sender As Object, e As EventArgs) Handles btnDeleteVariation.Click
        Try

            Dim result As Integer = MessageBox.Show("Are you sure you want to delete " & lstVariations.SelectedItem.ToString & "?", "Delete Variation", MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then
                Try
                    ' The delete has its own Try, so the recompute and reload below still run if
                    ' it fails.
                    Try
                        LANTERIXApi.Strings.deleteVariation(curData.index, stringName)
                    Catch ex As Exception

                    End Try

                    ' After a delete, the string is recomputed and reloaded the same way as in
                    ' applyChanges, and the editor is then cleared, because the deleted object is
                    ' no longer valid.
                    LANTERIXApi.Strings.computeString(stringName)
                    If chkRebuildModels.Checked = True Then
                        LANTERIXApi.Utilities.rebuildModels(True, False)
                    End If

                    LANTERIXApi.Utilities.upDateXSectWindows()

                    Call prepareDesignData()
                    Call displayDesignData()
                    PropertyGrid1.SelectedObject = Nothing
                    lblRegion.Visible = False
                    cboRegionType.Visible = False
                    chkInsertSections.Visible = False
                    chkRebuildModels.Visible = False
                    btrnPickChainages.Visible = False
                    lblHeading.Text = ""
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected batter by curData.index, with the same prompt, recompute, reload and
    ''' clear steps as the variation delete.
    ''' </summary>
    Private Sub btnDeleteBatter_Click(sender As Object, e As EventArgs) Handles btnDeleteBatter.Click
        Try

            Dim result As Integer = MessageBox.Show("Are you sure you want to delete " & lstBatters.SelectedItem.ToString & "?", "Delete Batter", MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then
                Try
                    Try
                        LANTERIXApi.Strings.deleteBatter(curData.index, stringName)
                    Catch ex As Exception

                    End Try

                    LANTERIXApi.Strings.computeString(stringName)
                    If chkRebuildModels.Checked = True Then
                        LANTERIXApi.Utilities.rebuildModels(True, False)
                    End If

                    LANTERIXApi.Utilities.upDateXSectWindows()

                    Call prepareDesignData()
                    Call displayDesignData()
                    PropertyGrid1.SelectedObject = Nothing
                    lblRegion.Visible = False
                    cboRegionType.Visible = False
                    chkInsertSections.Visible = False
                    chkRebuildModels.Visible = False
                    btrnPickChainages.Visible = False
                    lblHeading.Text = ""
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Maps the selected row to its batter through batterDataFilters and shows it with Apply
    ''' disabled. If the selection is cleared, index -1 throws and the exception is discarded.
    ''' </summary>
    Private Sub lstBatters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstBatters.SelectedIndexChanged
        Try

            curData = batterDataFilters(lstBatters.SelectedIndex)
            currentEditType = BELVETECEnums.designDataEditType.batter
            Call setupAndDisplayBatter()
            btnApply.Enabled = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub InsertSlopeBatterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertSlopeBatterToolStripMenuItem.Click
        Call createbatSlope(False)
    End Sub

    Private Sub InsertFixedWidthBatterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertFixedWidthBatterToolStripMenuItem.Click
        Call createbatFixedWidth(False)
    End Sub

    ''' <summary>
    ''' Opens the batter type menu at the mouse position.
    ''' </summary>
    Private Sub btnAddBatter_MouseDown(sender As Object, e As MouseEventArgs) Handles btnAddBatter.MouseDown
        Dim screenPoint As Point = CType(sender, Control).PointToScreen(e.Location)
        ContextMenuStrip2.Show(screenPoint)
    End Sub

    ''' <summary>
    ''' Shows curTemplate for editing and sets the region text to alignment extents. If no template
    ''' matched this chainage, curTemplate keeps whatever value it had before.
    ''' </summary>
    Private Sub btnTemplateEdit_Click(sender As Object, e As EventArgs) Handles btnTemplateEdit.Click
        Try


            PropertyGrid1.SelectedObject = curTemplate
            lblHeading.Text = "String Template"
            lblRegion.Visible = True
            cboRegionType.Visible = True
            cboRegionType.Text = "Alignment extents"
            chkInsertSections.Visible = True
            chkRebuildModels.Visible = True
            btrnPickChainages.Visible = True
            currentEditType = BELVETECEnums.designDataEditType.template
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates a new template object whose region comes from the current region choice. It becomes
    ''' curTemplate and is stored only by applyChanges.
    ''' </summary>
    Private Sub btnAddTemplate_Click(sender As Object, e As EventArgs) Handles btnAddTemplate.Click
        Try

            Dim templateData As New ardLibraries.BELVETECStringTemplate

            setStartEndChainage(templateData.startChainage, templateData.endChainage)

            curTemplate = templateData
            PropertyGrid1.SelectedObject = curTemplate
            lblHeading.Text = "String Template"
            lblRegion.Visible = True
            cboRegionType.Visible = True
            ' The region text is set after the region is taken, so this new template gets the
            ' earlier choice. Changing the combo afterwards reruns regenData.
            cboRegionType.Text = "Alignment extents"
            chkInsertSections.Visible = True
            chkRebuildModels.Visible = True
            btrnPickChainages.Visible = True
            currentEditType = BELVETECEnums.designDataEditType.template
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clicking the template name works the same as the edit button.
    ''' </summary>
    Private Sub lblTemplateName_Click(sender As Object, e As EventArgs) Handles lblTemplateName.Click
        Call btnTemplateEdit_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Opens the cross-section viewer for this string and chainage.
    ''' </summary>
    Private Sub lblChainage_Click(sender As Object, e As EventArgs) Handles lblChainage.Click
        LANTERIXApi.OpenLANTERIXCommand.openCrossSectionViewer(stringName, chainage)
    End Sub

    ''' <summary>
    ''' Moves to the next section. With chainageList 0, 20, 40 and chainage 20, the match at i = 1
    ''' moves to 40. The loop stops at Count-2, so the last section cannot advance, and a chainage
    ''' not in the list does nothing.
    ''' </summary>
    Private Sub btnNextSection_Click(sender As Object, e As EventArgs) Handles btnNextSection.Click
        Try
            For i = 0 To chainageList.Count - 2
                If chainage = chainageList(i) Then
                    chainage = chainageList(i + 1)
                    updateSection(stringName, chainage)
                    Exit Sub
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Moves to the previous section. The loop starts at 1 so i - 1 stays in range. With 0, 20, 40
    ''' and chainage 20, it moves to 0.
    ''' </summary>
    Private Sub btnPreviousSection_Click(sender As Object, e As EventArgs) Handles btnPreviousSection.Click
        Try
            For i = 1 To chainageList.Count - 1
                If chainage = chainageList(i) Then
                    chainage = chainageList(i - 1)
                    updateSection(stringName, chainage)
                    Exit Sub
                End If

            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The flag is set before picking so the regenData call below uses the picked chainages, and
    ''' setStartEndChainage clears it afterwards.
    ''' </summary>
    Private Sub btrnPickChainages_Click(sender As Object, e As EventArgs) Handles btrnPickChainages.Click
        userPickedRegion = True
        pickedStartChainage = LANTERIXApi.onScreenPick.pickChainage(stringName, "Select start chainage:")
        pickedEndChainage = LANTERIXApi.onScreenPick.pickChainage(stringName, "Select end chainage:")
        Call regenData
        ' The text is set after regenData. If this raises SelectedIndexChanged, the second
        ' regenData matches no option and no pick, so it writes the picked region back unchanged.
        cboRegionType.Text = "Selected region"
    End Sub

    ''' <summary>
    ''' Copies the selected variation with the current region choice and applies it at once, so the
    ''' copy is saved without a further edit.
    ''' </summary>
    Private Sub btnCopyVariation_Click(sender As Object, e As EventArgs) Handles btnCopyVariation.Click
        If curData IsNot Nothing Then
            Call copyVariation()
            Call applyChanges()
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected batter and saves it at once, the same way as the variation copy.
    ''' </summary>
    Private Sub btnCopyBatter_Click(sender As Object, e As EventArgs) Handles btnCopyBatter.Click
        If curData IsNot Nothing Then
            Call copyBatter()
            Call applyChanges()
        End If
    End Sub

    ''' <summary>
    ''' These three buttons open the help video for their section of the form.
    ''' </summary>
    Private Sub btnVideoLink_Click(sender As Object, e As EventArgs) Handles btnVideoLink.Click
        BELVETECUtilities.runFormVideoLink("Section Data Form - Design Variations")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BELVETECUtilities.runFormVideoLink("Section Data Form - Batter Overrides")
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BELVETECUtilities.runFormVideoLink("Section Data Form - Templates")
    End Sub

    ''' <summary>
    ''' Opens the subgrade variation menu at the mouse position.
    ''' </summary>
    Private Sub btnAddSubgradeVary_MouseDown(sender As Object, e As MouseEventArgs) Handles btnAddSubgradeVary.MouseDown
        Dim screenPoint As Point = CType(sender, Control).PointToScreen(e.Location)
        ContextMenuStrip3.Show(screenPoint)
    End Sub

    ''' <summary>
    ''' Maps the selected row to its subgrade variation through subgradeVariationFilters. The object
    ''' is shared with subgradeVariations, so grid edits change the list that applyChanges writes.
    ''' </summary>
    Private Sub lstSubgrades_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSubgrades.SelectedIndexChanged
        Try

            curSubGradeData = subgradeVariationFilters(lstSubgrades.SelectedIndex)
            currentEditType = BELVETECEnums.designDataEditType.subgradeVary
            Call setupAndDisplaySubgradeVariation()
            btnApply.Enabled = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates a subgrade variation without pre-fill. The object is added to the list straight away
    ''' and is saved only by Apply.
    ''' </summary>
    Private Sub InsertSubgradeVariationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertSubgradeVariationToolStripMenuItem.Click
        Call createVarSubGrade(False)
    End Sub

    ''' <summary>
    ''' Deletes the selected subgrade variation after a prompt. It removes the object from the list,
    ''' recomputes the string, reloads, clears the editor and finally writes the subgrade list back.
    ''' </summary>
    Private Sub btnDeleteSubgradeVary_Click(sender As Object, e As EventArgs) Handles btnDeleteSubgradeVary.Click
        Try
            If curSubGradeData IsNot Nothing Then

                Dim result As Integer = MessageBox.Show("Are you sure you want to delete " & lstSubgrades.SelectedItem.ToString & "?", "Delete Subgrade Variation", MessageBoxButtons.YesNo)
                If result = DialogResult.Yes Then

                    Try
                        Try
                            subgradeVariations.Remove(curSubGradeData)
                        Catch ex As Exception

                        End Try

                        LANTERIXApi.Strings.computeString(stringName)
                        If chkRebuildModels.Checked = True Then
                            LANTERIXApi.Utilities.rebuildModels(True, False)
                        End If

                        LANTERIXApi.Utilities.upDateXSectWindows()

                        Call prepareDesignData()
                        Call displayDesignData()
                        PropertyGrid1.SelectedObject = Nothing
                        lblRegion.Visible = False
                        cboRegionType.Visible = False
                        chkInsertSections.Visible = False
                        chkRebuildModels.Visible = False
                        btrnPickChainages.Visible = False
                        lblHeading.Text = ""
                        LANTERIXApi.Strings.setSubgradeVariationData(stringName, subgradeVariations)
                    Catch ex As Exception

                    End Try

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected subgrade variation and writes the list, including the clone, through
    ''' applyChanges at once.
    ''' </summary>
    Private Sub btnCopySubgradeVary_Click(sender As Object, e As EventArgs) Handles btnCopySubgradeVary.Click
        If curSubGradeData IsNot Nothing Then
            Call copySubradeVariation()
            Call applyChanges()
        End If
    End Sub



    Private Sub btnAddSubgradeVary_Click(sender As Object, e As EventArgs) Handles btnAddSubgradeVary.Click

    End Sub
End Class
