' Stand-in of the maker's library ardLibraries: the design-settings editor. A design setting of a road
' (IDataStore, e.g. clsDesignSetting) is a keyed record over a chainage range; an editor (clsEd2TabN, one class a
' kind of setting, IEditor2) builds its input controls in the form's panel and raises events as they are used.
Imports System.Windows.Forms

Namespace ardLibraries

    Public Interface IDataStore
        ReadOnly Property fID As String
        ReadOnly Property startChainage As Double
        Function makeFormString() As String
        Function make3dString() As List(Of String)
        Sub writePanel(panel As Control, fromChainage As Double, toChainage As Double)
    End Interface

    ''' <summary>One design setting: its key (fID), chainage range and values.</summary>
    <Serializable> Public Class clsDesignSetting
        Implements IDataStore
        Public Property fID As String = "" Implements IDataStore.fID
        Public Property startChainage As Double Implements IDataStore.startChainage
        Public Property endChainage As Double
        Public values As New List(Of String)
        Public Function makeFormString() As String Implements IDataStore.makeFormString
            Return fID & " " & startChainage & " - " & endChainage & If(values.Count > 0, ": " & String.Join(", ", values), "")
        End Function
        ''' <summary>The setting as the lines of its label in the 3D view: key, chainage range, then each value.</summary>
        Public Function make3dString() As List(Of String) Implements IDataStore.make3dString
            Return {fID, startChainage & " - " & endChainage}.Concat(values).ToList()
        End Function
        ''' <summary>Adds a line for this setting to the panel when its range meets fromChainage..toChainage.</summary>
        Public Sub writePanel(panel As Control, fromChainage As Double, toChainage As Double) Implements IDataStore.writePanel
            If endChainage < fromChainage OrElse startChainage > toChainage Then Return
            panel.Controls.Add(New Label With {.Text = makeFormString(), .AutoSize = True, .Top = panel.Controls.Count * 20})
        End Sub
    End Class

    Public Module modSC
        ''' <summary>Adds rows to the grid until row index exists.</summary>
        Public Sub addrowtoflexIfNeeded(index As Integer, grid As DataGridView)
            Do While grid.Rows.Count - If(grid.AllowUserToAddRows, 1, 0) <= index
                grid.Rows.Add()
            Loop
        End Sub
    End Module

    Public Interface IEditor2
        ReadOnly Property fid As String
    End Interface

    ''' <summary>The editor of one kind of setting: start and end chainage (with a pick button), a value, and
    ''' for some kinds a colour button and a choice list. Building it replaces what the panel held.</summary>
    Public Class clsEd2TabBase
        Implements IEditor2
        Public Event dataEditE()
        Public Event buttonclick()
        Public Event buttonColour()
        Public Event comboEditE()
        Private ReadOnly _fid As String
        Public ReadOnly txtStartChainage As New TextBox, txtEndChainage As New TextBox, txtValue As New TextBox
        Public ReadOnly cboChoice As ComboBox
        Public ReadOnly Property fid As String Implements IEditor2.fid
            Get
                Return _fid
            End Get
        End Property
        Protected Sub New(panel As Control, fid As String, Optional withColour As Boolean = False, Optional withChoice As Boolean = False)
            _fid = fid
            panel.Controls.Clear()
            Dim y = 5
            For Each pair In {Tuple.Create("Start chainage", txtStartChainage), Tuple.Create("End chainage", txtEndChainage), Tuple.Create(fid, txtValue)}
                panel.Controls.Add(New Label With {.Text = pair.Item1, .Left = 5, .Top = y + 3, .Width = 100})
                pair.Item2.SetBounds(110, y, 120, 20)
                AddHandler pair.Item2.TextChanged, Sub() RaiseEvent dataEditE()
                panel.Controls.Add(pair.Item2)
                y += 26
            Next
            addButton(panel, "Pick", 240, 5, Sub() RaiseEvent buttonclick())
            If withColour Then addButton(panel, "Colour", 240, 57, Sub() RaiseEvent buttonColour())
            If withChoice Then
                cboChoice = New ComboBox With {.Left = 110, .Top = y, .Width = 120}
                AddHandler cboChoice.SelectedIndexChanged, Sub() RaiseEvent comboEditE()
                panel.Controls.Add(cboChoice)
            End If
        End Sub
        Protected Shared Sub addButton(panel As Control, text As String, x As Integer, y As Integer, onClick As Action)
            Dim b As New Button With {.Text = text, .Left = x, .Top = y, .Width = 90}
            AddHandler b.Click, Sub() onClick()
            panel.Controls.Add(b)
        End Sub
    End Class


    Public Class clsEd2Tab1 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab3 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab4 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab5 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab6 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab7 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab8 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab9 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab10 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab11 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab12 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab13 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab14 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab15 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid, False, True)
    End Sub : End Class

    Public Class clsEd2Tab16 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab17 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab18 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab19 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab20 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab21 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab22 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab23 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab24 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab25 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab26 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab27 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab28 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid, True)
    End Sub : End Class

    Public Class clsEd2Tab29 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid, True, True)
    End Sub : End Class

    Public Class clsEd2Tab30 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid, True)
    End Sub : End Class

    Public Class clsEd2Tab31 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid, True)
    End Sub : End Class

    Public Class clsEd2Tab32 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid, True)
    End Sub : End Class

    Public Class clsEd2Tab33 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab34 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid, True)
    End Sub : End Class

    Public Class clsEd2Tab35 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid, True, True)
    End Sub : End Class

    Public Class clsEd2Tab36 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab37 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab38 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab39 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab40 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab41 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab42 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab43 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab44 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab45 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab46 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab47 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab48 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab49 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab50 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab51 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab52 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab53 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab54 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab55 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab56 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab57 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    Public Class clsEd2Tab68 : Inherits clsEd2TabBase
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
    End Sub : End Class

    ''' <summary>Offsets set to drawing objects: also asks the form for drawing data and an alignment, and to
    ''' highlight or zoom to the object.</summary>
    Public Class clsEd2Tab58
        Inherits clsEd2TabBase
        Public Event getDWGData()
        Public Event getalignment()
        Public Event HighLightEntity()
        Public Event ZoomEntity()
        Public Sub New(panel As Control, fid As String)
            MyBase.New(panel, fid)
            addButton(panel, "Objects", 240, 31, Sub() RaiseEvent getDWGData())
            addButton(panel, "Alignment", 240, 57, Sub() RaiseEvent getalignment())
            addButton(panel, "Highlight", 240, 83, Sub() RaiseEvent HighLightEntity())
            addButton(panel, "Zoom", 240, 109, Sub() RaiseEvent ZoomEntity())
        End Sub
    End Class

End Namespace
