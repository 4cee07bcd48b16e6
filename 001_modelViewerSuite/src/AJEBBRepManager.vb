' Keeps one shared set of B-rep layer display styles, keyed by a five-part pipe-delimited layer
' string, and saves it with BinaryFormatter to visBRepDisplayData.dat in the data folder. Read
' loads the shared BRepDisplay from that file or resets it. SetupAndWriteBRepLayers adds entries
' for new viewer layers, UpdateFromDGV replaces them all from a grid, and both end by calling
' Write. GetBRepLayerStyle looks styles up by the same full key, so every writer must build keys
' with the parts in the same order.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

<Serializable()> Public Class AJEBBRepManager
    ''' <summary>
    ''' Read replaces this reference, so a reference taken earlier keeps pointing at the old data.
    ''' </summary>
    Public Shared BRepDisplay As New AJEBBRepDisplayData()

    Public Shared Sub SetupAndWriteBRepLayers()

        For Each l As String In BELVETECSolidsModelViewer.brepLayers
            Dim layer As AJEBBRepLayer = Nothing
            ' Entries that already exist are kept as they are, so their visibility survives; only
            ' unseen keys get a new layer, which starts displayed.
            If Not BRepDisplay.BRepLayers.TryGetValue(l, layer) Then

                ' Needs at least five parts, and the second and third are rejoined as the section.
                ' For example "S1|A|B|3|Steel" gives name S1, section "A|B", index 3 and material
                ' Steel. A non-numeric fourth part makes CInt throw.
                Dim arrStr() As String = l.Split("|")
                layer = New AJEBBRepLayer(True, arrStr(0), arrStr(1) & "|" & arrStr(2), CInt(arrStr(3)), arrStr(4))
                BRepDisplay.BRepLayers.Add(l, layer)
            End If
        Next
        Write()
    End Sub

    Public Shared Sub UpdateFromDGV(curDGV As DataGridView)
        ' Clearing first makes the grid the complete set, so layers missing from the grid are
        ' dropped.
        BRepDisplay.BRepLayers.Clear()
        For Each dr As DataGridViewRow In curDGV.Rows
            ' Cell 2 holds the section with its own pipe, so joining cells 1 to 4 rebuilds the
            ' same five-part key that SetupAndWriteBRepLayers uses. Two rows with the same key
            ' make Add throw, leaving the dictionary partly filled and not written.
            Dim key As String = dr.Cells(1).Value & "|" & dr.Cells(2).Value & "|" & dr.Cells(3).Value & "|" & dr.Cells(4).Value
            Dim visible As Boolean = CBool(dr.Cells(0).Value)
            Dim layer As AJEBBRepLayer = New AJEBBRepLayer(CBool(dr.Cells(0).Value), CStr(dr.Cells(1).Value), CStr(dr.Cells(2).Value), CInt(dr.Cells(3).Value), CStr(dr.Cells(4).Value))
            BRepDisplay.BRepLayers.Add(key, layer)

        Next
        Write()

    End Sub

    Public Shared Function GetBRepLayerStyle(ByVal brepLayerName As String) As AJEBBRepLayer

        Dim v As AJEBBRepLayer = Nothing
        ' An unknown key, or one with its parts in a different order, returns Nothing, so callers
        ' must handle a missing style.
        If BRepDisplay.BRepLayers.TryGetValue(brepLayerName, v) Then

            Return v
        Else
            Return Nothing
        End If

    End Function



    Public Shared Sub Write()
        Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "visBRepDisplayData.dat"

        ' Serialize a simple object tree.
        Try
            Dim bf As BinaryFormatter = New BinaryFormatter()
            ' FileMode.Create overwrites any earlier file. Any exception in this block is
            ' swallowed, so a failed save gives no sign.
            Dim s As Stream = New FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None)
            bf.Serialize(s, BRepDisplay)
            s.Close()
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub
    Public Shared Sub Read()
        Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "visBRepDisplayData.dat"

        Try

            ' A missing file resets to defaults (ShowBRep True, no layers). When an exception
            ' occurs, the catch leaves BRepDisplay as it was before.
            If File.Exists(filePath) Then
                Dim bf As BinaryFormatter = New BinaryFormatter
                ' Type lookups during deserialisation go through a SearchAssembliesBinder built
                ' from the executing assembly.
                bf.Binder = New SearchAssembliesBinder(System.Reflection.Assembly.GetExecutingAssembly, True)
                Dim s As Stream = New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None)
                BRepDisplay = CType(bf.Deserialize(s), AJEBBRepDisplayData)
                s.Close()
            Else
                BRepDisplay = New AJEBBRepDisplayData()
            End If

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub


End Class

<Serializable()> Public Class AJEBBRepDisplayData
    Private _curModelName As String
    ''' <summary>
    ''' Created with the instance, so a fresh or default object always has an empty dictionary ready
    ''' for Add.
    ''' </summary>
    Private _BRepLayers As New Dictionary(Of String, AJEBBRepLayer)
    Private _ShowBRep As Boolean = True

    Property BRepLayers As Dictionary(Of String, AJEBBRepLayer)
        Get
            Return _BRepLayers
        End Get
        Set(value As Dictionary(Of String, AJEBBRepLayer))
            _BRepLayers = value
        End Set
    End Property

    Property ShowBRep As Boolean
        Get
            Return _ShowBRep
        End Get
        Set(value As Boolean)
            _ShowBRep = value
        End Set
    End Property


    Public Property CurModelName As String
        Get
            Return _curModelName
        End Get
        Set(value As String)
            _curModelName = value
        End Set
    End Property
End Class

''' <summary>
''' Has no parameterless constructor, so instances come from the five-value constructor or from
''' deserialisation.
''' </summary>
<Serializable()> Public Class AJEBBRepLayer
    Private _displayed As Boolean = True
    Private _stringName As String
    Private _section As String
    Private _layerIndex As Integer
    Private _materialName As String

    Sub New(ByVal displayed As Boolean, ByVal stringName As String, ByVal section As String, ByVal layerIndex As Integer, ByVal materialName As String)
        _displayed = displayed
        _stringName = stringName
        _section = section
        _layerIndex = layerIndex
        _materialName = materialName
    End Sub

    Property Displayed As Boolean
        Get
            Return _displayed
        End Get
        Set(value As Boolean)
            _displayed = value

        End Set
    End Property

    Property StringName As String
        Get
            Return _stringName
        End Get
        Set(value As String)
            _stringName = value
        End Set
    End Property

    Property Section As String
        Get
            Return _section
        End Get
        Set(value As String)
            _section = value
        End Set
    End Property

    Public Property LayerIndex As Integer
        Get
            Return _layerIndex
        End Get
        Set(value As Integer)
            _layerIndex = value
        End Set
    End Property

    Public Property MaterialName As String
        Get
            Return _materialName
        End Get
        Set(value As String)
            _materialName = value
        End Set
    End Property
End Class
