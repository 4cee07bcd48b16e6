' Stand-in of the maker's library ardLibraries: chainage lists of a road (.chmanage files in the road's folder),
' the drawing's store of profiles and lists (ytestRoutineMod1.drawingData) and the form that manages the lists.
' A .chmanage file holds one rule a line: "interval=step" (every step along the alignment), "range=from,to,step",
' "chainage=value", and "vc=1" (add the vertical curves' start, IP and end chainages of the profile).
Imports System.IO
Imports System.Globalization
Imports System.Windows.Forms

Namespace ardLibraries

    ''' <summary>The key of a road's vertical profile in the drawing's store.</summary>
    Public Class clsProfileKeyVCIPLen
        Public alignmentName As String
        Public Sub New(alignmentName As String)
            Me.alignmentName = alignmentName
        End Sub
    End Class

    ''' <summary>A vertical profile: intersection points (chainage, level) with their vertical-curve lengths.</summary>
    <Serializable> Public Class clsVCCopy
        Public ipChainages As New List(Of Double)
        Public ipLevels As New List(Of Double)
        Public vcLengths As New List(Of Double)
    End Class

    Public Class clsChainageKeyList1
        Public name, fileName, alignmentName As String
        Public vc As clsVCCopy
        Public rules As New List(Of String)
        Public chainages As New List(Of Double)
        Private ReadOnly baseChainages As List(Of Double)

        Public Sub New(name As String, fileName As String, vc As clsVCCopy, alignmentName As String, allChainages As List(Of Double), addVC As Boolean)
            Me.name = name : Me.fileName = fileName : Me.vc = vc : Me.alignmentName = alignmentName
            baseChainages = If(allChainages, New List(Of Double))
            If addVC Then rules.Add("vc=1")
        End Sub

        ''' <summary>Reads the rules from the file (none when it is missing).</summary>
        Public Sub read()
            rules.Clear()
            If File.Exists(fileName) Then rules.AddRange(File.ReadAllLines(fileName).Where(Function(l) l.Contains("=")))
        End Sub

        ''' <summary>Writes the rules to fileName, or to another file when one is given.</summary>
        Public Sub save(Optional otherFile As String = "")
            Dim f = If(String.IsNullOrEmpty(otherFile), fileName, otherFile)
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(f)))
            File.WriteAllLines(f, rules)
        End Sub

        ''' <summary>Works out the chainages of the rules over the alignment (sorted, each once).</summary>
        Public Sub createChainageList()
            Dim result As New SortedSet(Of Double)(baseChainages.Select(Function(c) Math.Round(c, 6)))
            Dim n = modPublics.myalign.findAlignment(alignmentName)
            Dim first = If(n > 0, modPublics.myalign.startIngStation(n), 0.0), last = If(n > 0, modPublics.myalign.endingStation(n), 0.0)
            For Each r In rules
                Dim kv = r.Split("="c), v = kv(1).Split(","c).Select(Function(s) Double.Parse(s, CultureInfo.InvariantCulture)).ToArray()
                Select Case kv(0).Trim.ToLowerInvariant
                    Case "interval" : addSteps(result, first, last, v(0))
                    Case "range" : addSteps(result, v(0), v(1), v(2))
                    Case "chainage" : result.Add(Math.Round(v(0), 6))
                    Case "vc"
                        If vc IsNot Nothing Then
                            For i = 0 To vc.ipChainages.Count - 1
                                Dim half = If(i < vc.vcLengths.Count, vc.vcLengths(i) / 2, 0)
                                For Each c In {vc.ipChainages(i) - half, vc.ipChainages(i), vc.ipChainages(i) + half}
                                    result.Add(Math.Round(c, 6))
                                Next
                            Next
                        End If
                End Select
            Next
            chainages = result.ToList()
        End Sub

        Private Shared Sub addSteps(result As SortedSet(Of Double), first As Double, last As Double, stepLength As Double)
            If stepLength <= 0 Then Return
            Dim c = Math.Ceiling(first / stepLength - 0.000000001) * stepLength
            Do While c <= last + 0.000001
                result.Add(Math.Round(c, 6)) : c += stepLength
            Loop
            result.Add(Math.Round(first, 6)) : result.Add(Math.Round(last, 6))
        End Sub

        Public Function returnChainages() As List(Of Double)
            If chainages.Count = 0 Then createChainageList()
            Return chainages
        End Function
    End Class

    ''' <summary>What the drawing holds for the plug-in: profiles and chainage lists by road.</summary>
    Public Class clsALLData
        Public surfaceData As New clsSurfaceData
    End Class

    Public Class clsSurfaceData
        Public ReadOnly profiles As New Dictionary(Of String, clsVCCopy)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly lists As New Dictionary(Of String, clsChainageKeyList1)(StringComparer.OrdinalIgnoreCase)
        Public Function returnProfile(key As clsProfileKeyVCIPLen) As clsVCCopy
            Dim p As clsVCCopy = Nothing
            profiles.TryGetValue(key.alignmentName, p)
            Return p
        End Function
        Public Function returnchainagelist(alignmentName As String, listName As String) As clsChainageKeyList1
            Dim l As clsChainageKeyList1 = Nothing
            lists.TryGetValue(alignmentName & "|" & listName, l)
            Return l
        End Function
        Public Sub addchainagelist(alignmentName As String, listName As String, list As clsChainageKeyList1)
            lists(alignmentName & "|" & listName) = list
        End Sub
    End Class

    Public Module ytestRoutineMod1
        Public drawingData As clsALLData
        ''' <summary>Makes sure the drawing's store exists.</summary>
        Public Sub fixupdrawingdata()
            If drawingData Is Nothing Then drawingData = New clsALLData
        End Sub
        Public Function returnCurrentDrawing() As clsALLData
            fixupdrawingdata()
            Return drawingData
        End Function
    End Module

    ''' <summary>Manages the chainage lists of one road: pick a list, edit its rules (one a line), save it.</summary>
    Public Class frmChainageManagement
        Inherits Form
        Public roadName As String = "", alignmentDisplayName As String = ""
        Public super As Object, otherChLists As Object
        Public vc As clsVCCopy
        Public isAlignment As Boolean
        Public startCh, endCh As Double
        Private ReadOnly lstLists As New ListBox With {.Dock = DockStyle.Left, .Width = 160}
        Private ReadOnly txtRules As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical}
        Private ReadOnly txtName As New TextBox With {.Dock = DockStyle.Top}
        Private ReadOnly lblRange As New Label With {.Dock = DockStyle.Top}

        Public Sub New()
            Dim btnSave As New Button With {.Text = "Save", .Dock = DockStyle.Bottom}
            Controls.AddRange({txtRules, txtName, lblRange, lstLists, btnSave})
            AddHandler btnSave.Click, Sub() saveList()
            AddHandler lstLists.SelectedIndexChanged, Sub() showList(CStr(lstLists.SelectedItem))
            AddHandler Load, Sub() fillLists()
        End Sub

        Private ReadOnly Property folder As String
            Get
                Return modStandardRoutines.pbFixed(modStandardRoutines.pbFixed(modPublics.zdat.filePaths.datafolder) & "roads" & Path.DirectorySeparatorChar & roadName)
            End Get
        End Property

        Private Sub fillLists()
            Text = "Chainage lists: " & alignmentDisplayName
            lblRange.Text = "Chainages " & startCh & " to " & endCh
            Directory.CreateDirectory(folder)
            lstLists.Items.Clear()
            For Each f In Directory.GetFiles(folder, "*.chmanage")
                lstLists.Items.Add(Path.GetFileNameWithoutExtension(f))
            Next
        End Sub

        Private Sub showList(listName As String)
            If listName Is Nothing Then Return
            Dim l As New clsChainageKeyList1(listName, folder & listName & ".chmanage", vc, roadName, Nothing, False)
            l.read()
            txtName.Text = listName
            txtRules.Text = String.Join(Environment.NewLine, l.rules)
        End Sub

        Private Sub saveList()
            If txtName.Text.Trim = "" Then Return
            Dim l As New clsChainageKeyList1(txtName.Text.Trim, folder & txtName.Text.Trim & ".chmanage", vc, roadName, Nothing, False)
            l.rules.AddRange(txtRules.Lines.Where(Function(r) r.Contains("=")))
            l.save()
            fillLists()
        End Sub
    End Class

End Namespace

Namespace ardLibraries
    ''' <summary>The variable terms of one stringer (a chainage-list file of the road); the plug-in only lists them.</summary>
    <Serializable> Public Class clsVariableTerms0
    End Class
End Namespace
