' Computes sectional volumes for each string in a model and shows them in a 3D viewport. One
' volume calculator is kept per string name in a dictionary. On load the form fills the surface
' and model combos, builds the sub-model and syncs the dictionary with the current string list. It
' then builds a check-box tree of category headings with a leaf per string and restores the saved
' check states before recalculating. A string counts toward the model totals only while its leaf
' is checked, and selecting a leaf makes it the current calculation; on closing, check states, the
' model selection and every calculator are saved.
Imports System.IO
Imports ardLibraries.modPublics

Partial Public Class AJEBfrmSectionalStringVolumes
    Inherits System.Windows.Forms.Form

    Private chainageList As New List(Of Double)
    ''' <summary>
    ''' Keyed by string name, and a tree leaf's Text is used as the key. Entries are created by
    ''' SetupNewStringCalculator and kept in step with the model's string list by
    ''' ReloadStringDictionary.
    ''' </summary>
    Private stringCalculator As New Dictionary(Of String, BELVETECStringSectionalVolumes)
    ''' <summary>
    ''' Starts True so that tree events raised while the form is built or restored only copy check
    ''' states and run no recalculation. Load clears it once the saved states have been applied.
    ''' </summary>
    Private loading As Boolean = True

    ''' <summary>
    ''' Sets up the Design1 viewport: 16-sample anti-aliasing, panning on the middle mouse button,
    ''' shaded display with no silhouettes or internal wires, and no toolbar, origin symbol or
    ''' coordinate icon.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Design1.AskForAntiAliasing = True
        Design1.AskForHardwareAcceleration = True
        Design1.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x16
        Design1.AntiAliasing = True
        Design1.ActiveViewport.OriginSymbol.Visible = False
        Design1.ActiveViewport.Pan.MouseButton = New devDept.Eyeshot.Control.MouseButton(Windows.Forms.MouseButtons.Middle)
        Design1.ActiveViewport.DisplayMode = devDept.Eyeshot.displayType.Shaded
        Design1.Shaded.ShowInternalWires = False
        Design1.Wireframe.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.Off
        Design1.Shaded.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.Off
        Design1.Rendered.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.Off
        Design1.ToolBar.Visible = False
        Design1.ActiveViewport.CoordinateSystemIcon.Visible = False
    End Sub

    ''' <summary>
    ''' Order matters here. The sub-model must exist before ReloadStringDictionary, because each new
    ''' calculator is built against curSubModel. The heading nodes must exist before UpdateTreeView
    ''' adds leaves and before saved check states are applied by tag.
    ''' </summary>
    Private Sub AJEBfrmSectionalStringVolumes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cboVE.Text = "2"
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboBaseSurface, False)
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboBaseSurfaceFillSituations, False)
        cboBaseSurface.Text = zdat.myDefaults.mexistingSUrface
        cboBaseSurfaceFillSituations.Text = zdat.myDefaults.mexistingSUrface

        'default model'
        Dim modelArray As New List(Of String)
        LANTERIXApi.Lists.returnModelList(modelArray, False)
        cboModels.Items.Clear()
        ' "TotalModel" is listed ahead of the real models and chosen by default; the same name is
        ' passed to the sub-model in initialiseSubgradeData.
        cboModels.Items.Add("TotalModel")
        For Each item In modelArray
            cboModels.Items.Add(item)
        Next
        cboModels.Text = "TotalModel"
        LoadModelSelection()
        InitialiseSurfaceExtendDataGridView()
        InitialiseExtentRangesDataGridView()

        LANTERIXApi.Utilities.computeDesignModels()
        initialiseSubgradeData()
        ReloadStringDictionary()
        InitialiseTreeView()
        UpdateTreeView()

        ' The same path is written by SaveCheckedStateToFile when the form closes.
        LoadCheckedStateFromFile(zdat.filePaths.datafolder & "SectionalVolumes\StringStates.dat")

        belvetecTrans.evaluateForm(Me, True)
        loading = False

        ' The first calculator in dictionary order becomes current so that RecalculateAll has a
        ' target. With no strings, curStringCalculation keeps whatever value it already had.
        If stringCalculator.Count > 0 Then curStringCalculation = stringCalculator.Values.First

        RecalculateAll()
    End Sub


    ''' <summary>
    ''' Sorts each string under a heading. Names starting with "GR-" (any case) go to Gradings
    ''' whatever their type. Types 2 and 6 both go to Strings, and a type outside 1 to 7 gets no
    ''' node. An exception on one string is swallowed so the remaining strings are still added.
    ''' </summary>
    Private Sub UpdateTreeView()
        Dim stringList As New List(Of String)
        LANTERIXApi.Lists.returnStringList(stringList, False)
        For Each item In stringList
            Try
                Dim stringType = LANTERIXApi.Strings.returnStringType(item)
                If item.ToUpper.StartsWith("GR-") Then
                    AddItemToTreeView(SectionType.Gradings, item)
                    Continue For
                End If
                'Roads
                If stringType = 1 Then AddItemToTreeView(SectionType.Roads, item) : Continue For
                If stringType = 2 Then AddItemToTreeView(SectionType.Strings, item) : Continue For
                If stringType = 3 Then AddItemToTreeView(SectionType.Gradings, item) : Continue For
                If stringType = 4 Then AddItemToTreeView(SectionType.Kerbs, item) : Continue For
                If stringType = 5 Then AddItemToTreeView(SectionType.CulDeSacs, item) : Continue For
                If stringType = 6 Then AddItemToTreeView(SectionType.Strings, item) : Continue For
                If stringType = 7 Then AddItemToTreeView(SectionType.Knuckles, item) : Continue For
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' The viewer session is loaded before the style list is read. The first subgrade section style
    ''' names the sub-model's style, and First throws if there are no styles.
    ''' </summary>
    Private Sub initialiseSubgradeData()
        BELVETECViewerSession.Load()
        Dim mainStyle = BELVETECSubgradeSectionStylesManager.SectionStyles.First
        AJEBclsModelStyle.LoadMaterialGroups(Design1)
        curSubModel = New BELVETECSubModel("SectionalVolumes", "TotalModel", "", mainStyle.StyleName)
        curSubModel.IsAutomaticModel = True
        curSubModel.IsBuildsSurface = False
        curSubModel.SectionFilterRate = 0
        curSubModel.IsModelBuilderModel = False
    End Sub

    ''' <summary>
    ''' Calculators for strings already in the dictionary are kept as they are, so their state
    ''' survives a reload. Only new names get a calculator, and names no longer in the model are
    ''' dropped.
    ''' </summary>
    Private Sub ReloadStringDictionary()
        Dim ls As New List(Of String)
        LANTERIXApi.Lists.returnStringList(ls, False)

        'Insert new strings
        For Each item In ls
            If Not stringCalculator.ContainsKey(item) Then
                stringCalculator.Add(item, SetupNewStringCalculator(item))
            End If
        Next

        ' Remove non-existing keys
        Dim keysToRemove As New List(Of String)
        For Each key In stringCalculator.Keys
            If Not ls.Contains(key) Then
                keysToRemove.Add(key)
            End If
        Next

        For Each key In keysToRemove
            stringCalculator.Remove(key)
        Next
    End Sub

    ''' <summary>
    ''' Prefers the string's saved JSON, e.g. string "R1" reads datafolder &amp;
    ''' "SectionalVolumes\R1.json". If the file is missing or fails to load, a fresh calculator is
    ''' built on the same substring instead.
    ''' </summary>
    Private Function SetupNewStringCalculator(stringName As String) As BELVETECStringSectionalVolumes
        Dim actSubString As New BELVETECSubString(stringName, curSubModel)
        Dim sectionFilePath = zdat.filePaths.datafolder & "SectionalVolumes\" & stringName & ".json"
        Dim stringCal As BELVETECStringSectionalVolumes
        If IO.File.Exists(sectionFilePath) Then
            Try
                stringCal = BELVETECStringSectionalVolumes.LoadFromFile(sectionFilePath, actSubString)
            Catch ex As Exception
                stringCal = New BELVETECStringSectionalVolumes(stringName, actSubString, False)
            End Try
        Else
            stringCal = New BELVETECStringSectionalVolumes(stringName, actSubString, False)
        End If
        Return stringCal
    End Function
    ''' <summary>
    ''' Refills the resolve and extension grid from the current calculation and does nothing when
    ''' there is none. Rows.Add takes values by position, so the order of the fields must match the
    ''' grid's column order.
    ''' </summary>
    Private Sub LoadSurfaceResolveRanges()
        If curStringCalculation IsNot Nothing Then
            dgvExtensionAndResolveOptions.Rows.Clear()
            With dgvExtensionAndResolveOptions
                For Each item In curStringCalculation.SurfaceResolveRanges
                    .Rows.Add(item.StartChainage, item.EndChainage, item.EditType, item.Condition, item.Side, item.ResolveSlope, item.UseCurrent, item.ExtensionDistance, item.ExtensionSlope)
                Next
            End With
        End If
    End Sub
    ''' <summary>
    ''' Same as LoadSurfaceResolveRanges but for the extent ranges. The values are again positional
    ''' against dgvExtents' columns.
    ''' </summary>
    Private Sub LoadExtentsRanges()
        If curStringCalculation IsNot Nothing Then
            dgvExtents.Rows.Clear()
            With dgvExtents
                For Each item In curStringCalculation.ExtentRanges
                    .Rows.Add(item.StartChainage, item.EndChainage, item.Side, item.Condition, item.Type, item.Code, item.Alignment, item.Width)
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Builds the root and six headings, all checked. The Tag values ("ID_All", "ID_Roads", and so
    ''' on) are the keys used when check states are saved and restored. The heading texts must match
    ''' the list in isNodeTextHeading.
    ''' </summary>
    Private Sub InitialiseTreeView()
        TreeView1.Nodes.Clear()
        TreeView1.CheckBoxes = True

        ' Create nodes
        Dim rootNode As New TreeNode("All") With {
        .Checked = True,
        .Tag = "ID_All"
        }

        Dim emboldenedFont As New Drawing.Font("Segoe UI Semibold", 9)

        Dim childNode1 As New TreeNode("Roads") With {
        .NodeFont = emboldenedFont,
        .Checked = True,
        .Tag = "ID_Roads"
        }

        Dim childNode2 As New TreeNode("Strings") With {
        .NodeFont = emboldenedFont,
        .Checked = True,
        .Tag = "ID_Strings"
        }

        Dim childNode3 As New TreeNode("Kerbs") With {
        .NodeFont = emboldenedFont,
        .Checked = True,
        .Tag = "ID_Kerbs"
        }

        Dim childNode5 As New TreeNode("Knuckles") With {
        .NodeFont = emboldenedFont,
        .Checked = True,
        .Tag = "ID_Knuckles"
        }

        Dim childNode6 As New TreeNode("Cul-de-sacs") With {
        .NodeFont = emboldenedFont,
        .Checked = True,
        .Tag = "ID_CulDeSacs"
        }

        Dim childNode7 As New TreeNode("Gradings") With {
        .NodeFont = emboldenedFont,
        .Checked = True,
        .Tag = "ID_Gradings"
        }


        ' Add child nodes to root
        rootNode.Nodes.AddRange(New TreeNode() {childNode1, childNode2, childNode3, childNode5, childNode6, childNode7})

        ' Add root to TreeView
        TreeView1.Nodes.Add(rootNode)

        ' Expand the root node
        rootNode.Expand()
        ' Owner-drawn text only shows once TreeView1_DrawNode is attached below.
        TreeView1.DrawMode = TreeViewDrawMode.OwnerDrawText

        ' Set event handlers
        AddHandler TreeView1.DrawNode, AddressOf TreeView1_DrawNode
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        AddHandler TreeView1.AfterSelect, AddressOf TreeView1_AfterSelect

    End Sub

    ''' <summary>
    ''' Overwrites the file with one "tag,checked" line per node, depth-first from the root, e.g.
    ''' "ID_Roads,True". It creates the folder first if it is missing.
    ''' </summary>
    Private Sub SaveCheckedStateToFile(filePath As String)
        Dim directoryPath As String = Path.GetDirectoryName(filePath)
        If Not Directory.Exists(directoryPath) Then
            Directory.CreateDirectory(directoryPath)
        End If
        Using writer As New StreamWriter(filePath, False, System.Text.Encoding.UTF8)
            For Each node As TreeNode In TreeView1.Nodes
                SaveNodeCheckedState(node, writer)
            Next
        End Using
    End Sub

    Private Sub SaveNodeCheckedState(node As TreeNode, writer As StreamWriter)
        writer.WriteLine($"{node.Tag},{node.Checked}")
        For Each child As TreeNode In node.Nodes
            SaveNodeCheckedState(child, writer)
        Next
    End Sub
    ''' <summary>
    ''' A line is used only if it splits into exactly two parts on commas, and a later line for the
    ''' same tag replaces an earlier one. Boolean.Parse throws on text other than True or False.
    ''' When the file is missing it returns with loading still True, and Load clears the flag
    ''' afterwards.
    ''' </summary>
    Private Sub LoadCheckedStateFromFile(filePath As String)
        loading = True
        If Not File.Exists(filePath) Then Exit Sub
        Dim checkedStates As New Dictionary(Of String, Boolean)()

        Using reader As New StreamReader(filePath, System.Text.Encoding.UTF8)
            Dim line As String
            While Not reader.EndOfStream
                line = reader.ReadLine()
                Dim parts() As String = line.Split(","c)
                If parts.Length = 2 Then
                    Dim name As String = parts(0).Trim()
                    Dim checked As Boolean = Boolean.Parse(parts(1).Trim())
                    checkedStates(name) = checked
                End If
            End While
        End Using

        For Each node As TreeNode In TreeView1.Nodes
            ApplyNodeCheckedState(node, checkedStates)
        Next
        loading = False
    End Sub

    ''' <summary>
    ''' Nodes are matched by Tag, but a non-heading node's Text is used as the dictionary key. This
    ''' copies the restored check straight into that string's IsIncludedInTotal.
    ''' </summary>
    Private Sub ApplyNodeCheckedState(node As TreeNode, checkedStates As Dictionary(Of String, Boolean))
        If node.Tag IsNot Nothing AndAlso checkedStates.ContainsKey(node.Tag.ToString()) Then
            node.Checked = checkedStates(node.Tag.ToString())
            If Not isNodeTextHeading(node.Text) Then
                stringCalculator.Item(node.Text).IsIncludedInTotal = checkedStates(node.Tag.ToString())
            End If
        End If

        For Each child As TreeNode In node.Nodes
            ApplyNodeCheckedState(child, checkedStates)
        Next
    End Sub

    Private Sub UpdateParentChecksRecursively(node As TreeNode)
        For Each child As TreeNode In node.Nodes
            UpdateParentChecksRecursively(child)
        Next
    End Sub

    ''' <summary>
    ''' The tree has to be built first, because saved states are only applied to nodes that already
    ''' exist.
    ''' </summary>
    Private Sub InitialiseTreeViewWithCheckedStates(filePath As String)
        ' First, initialize the TreeView structure
        InitialiseTreeView()

        ' Then, load and apply the checked states
        LoadCheckedStateFromFile(filePath)
    End Sub

    ''' <summary>
    ''' Persists the tree check states, the model selection and each string's calculator so they
    ''' reload next time.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        SaveCheckedStateToFile(zdat.filePaths.datafolder & "SectionalVolumes\StringStates.dat")
        SaveModelSelection()
        For Each pair In stringCalculator
            pair.Value.SaveToFile()
        Next
    End Sub

    ''' <summary>
    ''' Acts only on nodes whose parent is a heading, i.e. string leaves; the root and the headings
    ''' are ignored. The chosen string becomes current and is recalculated, then the view moves to
    ''' its first section's chainage. Display errors are swallowed.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs)
        If loading Then Exit Sub
        If e.Node.Parent IsNot Nothing AndAlso e.Node.Parent.Text <> "All" Then
            Dim stringName = e.Node.Text
            If stringCalculator.ContainsKey(stringName) Then
                curStringCalculation = stringCalculator(stringName)
                RecalculateString(True)
                Try
                    If curStringCalculation.GetSections.Count > 0 Then
                        curChainage = curStringCalculation.GetSections.First.Chainage
                        UpdateDisplay(True, True, True)
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
    Private Sub SelectFirstRowOnly()
        dgvSectionResults.ClearSelection()

        ' Select the first row if it exists
        If dgvSectionResults.Rows.Count > 0 Then
            dgvSectionResults.Rows(0).Selected = True
            ' Reads the first cell as the chainage; CDbl throws if that cell is not numeric.
            curChainage = CDbl(dgvSectionResults.Rows(0).Cells(0).Value)
        End If
    End Sub

    ''' <summary>
    ''' A string whose name equals a heading text would also be treated as a heading here.
    ''' </summary>
    Private Function isNodeTextHeading(nodeText As String) As Boolean
        If (nodeText = "All") Then Return True
        If nodeText = "Roads" Or nodeText = "Strings" Or nodeText = "Kerbs" Or nodeText = "Knuckles" Or nodeText = "Cul-de-sacs" Or nodeText = "Gradings" Then Return True
        Return False
    End Function
    ''' <summary>
    ''' While loading, it only mirrors the check onto the string's calculator. Otherwise a user
    ''' click (Action not Unknown) cascades to the children. Each child set by ToggleChildNodes
    ''' raises this event again with Action Unknown, so it recalculates without cascading a second
    ''' time. Totals are refreshed after every event.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(sender As Object, e As TreeViewEventArgs)
        If loading Then
            If Not isNodeTextHeading(e.Node.Text) Then
                stringCalculator.Item(e.Node.Text).IsIncludedInTotal = e.Node.Checked
            End If
            Exit Sub
        End If

        If e.Action <> TreeViewAction.Unknown Then
            ToggleChildNodes(e.Node, e.Node.Checked)
        End If

        If e.Node.Parent IsNot Nothing Then
            If stringCalculator.ContainsKey(e.Node.Text) Then
                stringCalculator(e.Node.Text).IsIncludedInTotal = e.Node.Checked

                ' Only newly included strings are rebuilt: the substring is updated from the
                ' section list, then the sections are processed, then calculated. Unchecking only
                ' drops the string from the totals.
                If stringCalculator(e.Node.Text).IsIncludedInTotal Then
                    stringCalculator(e.Node.Text).curSubString.Update(False, stringCalculator(e.Node.Text).SectionsList)
                    stringCalculator(e.Node.Text).ProcessSections()
                    stringCalculator(e.Node.Text).Calculate(False)
                End If
            End If
        End If
        UpdateModelTotals()
    End Sub
    ''' <summary>
    ''' Sets the check and the total inclusion on every descendant. It does nothing while loading,
    ''' so restored states are not overwritten by their heading's state.
    ''' </summary>
    Private Sub ToggleChildNodes(ByVal node As TreeNode, ByVal isChecked As Boolean)
        If loading Then Exit Sub
        For Each childNode As TreeNode In node.Nodes
            childNode.Checked = isChecked
            If stringCalculator.ContainsKey(childNode.Text) Then stringCalculator(childNode.Text).IsIncludedInTotal = isChecked
            ToggleChildNodes(childNode, isChecked)
        Next
    End Sub

End Class
