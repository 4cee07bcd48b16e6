' Working replacement of the WinForms Ribbon control (System.Windows.Forms.Ribbon), not served by any registry.
' Plain look: the Ribbon paints its tab strip; the active tab's panels are Panel controls holding ordinary
' Button, CheckBox, Label, TextBox and ComboBox controls, one per item, laid out in large and small columns.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing

Namespace System.Windows.Forms

    ''' <summary>
    ''' Imitates the object model of the WinForms ribbon library (tabs holding panels holding items)
    ''' with ordinary controls, where the library paints every item itself through its renderer.
    ''' Setting Text, Visible or an image, or changing any RibbonCollection, walks up the Owner
    ''' links to the Ribbon and queues a single LayoutRibbon through BeginInvoke. LayoutNow then
    ''' measures the tab captions and asks each visible panel of the active tab to Arrange its
    ''' items. Each item makes its host control (Button, CheckBox, Label, or a Panel with a TextBox)
    ''' on first use and refreshes it in SyncHost. Clicks on a host go to PerformClick, and
    ''' drop-down items are shown as entries of a ContextMenuStrip.
    ''' </summary>
    Public Enum RibbonOrbStyle
        Office_2010
        Office_2010_Extended
        Office_2013
    End Enum

    ''' <summary>
    ''' ThemeColor stores a value of this enum, but nothing in this stub reads it, so the ribbon
    ''' always uses system colors; the library's ribbon takes its colors from the chosen theme.
    ''' </summary>
    Public Enum RibbonTheme
        Blue
        Office2010Black
    End Enum

    Public Enum RibbonElementSizeMode
        None
        DropDown
        Compact
        Large
    End Enum

    Public Enum RibbonArrowDirection
        Down
        Left
    End Enum

    Public Enum RibbonButtonStyle
        Normal
        DropDown
    End Enum

    Public Class RibbonItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As RibbonItem
        Public Sub New(item As RibbonItem)
            Me.Item = item
        End Sub
    End Class

    ''' <summary>Tabs, panels and items; each change tells the owning ribbon to lay itself out again.</summary>
    Public Class RibbonCollection(Of T As RibbonElement)
        Inherits Collection(Of T)
        Private ReadOnly owner As Object
        Friend Sub New(owner As Object)
            Me.owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            item.Owner = owner
            RibbonTree.Changed(owner)
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            item.Owner = owner
            RibbonTree.Changed(owner)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RibbonTree.Changed(owner)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RibbonTree.Changed(owner)
        End Sub
    End Class

    Friend Module RibbonTree
        Function FindRibbon(o As Object) As Ribbon
            While TypeOf o Is RibbonElement
                o = DirectCast(o, RibbonElement).Owner
            End While
            Return TryCast(o, Ribbon)
        End Function
        ''' <summary>Makes shown the children of parent, in order, without taking off those that stay.</summary>
        Sub ShowOnly(parent As Control, shown As List(Of Control))
            For Each c In parent.Controls.Cast(Of Control)().Where(Function(k) Not shown.Contains(k)).ToList()
                parent.Controls.Remove(c)
            Next
            For Each c In shown
                If c.Parent IsNot parent Then parent.Controls.Add(c)
            Next
        End Sub
        Private ReadOnly scaledImages As New Runtime.CompilerServices.ConditionalWeakTable(Of Image, Image)

        ''' <summary>The image at most size pixels high, as a ribbon draws it.</summary>
        Function Scaled(img As Image, size As Integer) As Image
            If img Is Nothing OrElse img.Height <= size Then Return img
            Return scaledImages.GetValue(img, Function(i) New Bitmap(i, Math.Max(1, i.Width * size \ i.Height), size))
        End Function

        ''' <summary>The drop-down shown last.</summary>
        Friend DropDown As ContextMenuStrip

        ''' <summary>Shows items under a control as a menu; a click on an entry hands its item to pick.</summary>
        Sub ShowDropDown(under As Control, items As IEnumerable(Of RibbonItem), pick As Action(Of RibbonItem))
            If under Is Nothing OrElse Not under.IsHandleCreated Then Return
            DropDown = New ContextMenuStrip With {.Font = Ribbon.ItemFont}
            For Each it In items
                If it.Visible Then DropDown.Items.Add(it.CreateMenuItem(pick))
            Next
            DropDown.Show(under, New Point(0, under.Height))
        End Sub

        Sub Changed(o As Object)
            Dim r = FindRibbon(o)
            If r IsNot Nothing Then r.LayoutRibbon()
        End Sub
    End Module

    ''' <summary>What tabs, panels and items share: a name, a caption, a visibility, and the owner they tell of changes.</summary>
    Public MustInherit Class RibbonElement
        Inherits Component
        Private _text As String = ""
        Private _visible As Boolean = True
        Friend Owner As Object
        Public Property Name As String
        Public Property Value As String

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                If If(value, "") = _text Then Return
                _text = If(value, "")
                OnChanged(True)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If value = _visible Then Return
                _visible = value
                OnChanged(True)
            End Set
        End Property

        ''' <summary>Shows a change; resized when the ribbon must lay itself out again.</summary>
        Protected Overridable Sub OnChanged(resized As Boolean)
            If resized Then RibbonTree.Changed(Me)
        End Sub
    End Class

    ''' <summary>An item of a panel or of a drop-down: it keeps its values and makes the control that shows it.</summary>
    Public MustInherit Class RibbonItem
        Inherits RibbonElement

        Public Enum RibbonItemTextAlignment
            Left
            Center
            Right
            Manual
        End Enum

        Private _enabled As Boolean = True
        Private _checked As Boolean
        Private _image As Image
        Private _toolTip As String
        Friend Host As Control

        Public Property ToolTipTitle As String
        Public Property TextAlignment As RibbonItemTextAlignment
        Public Property MinimumSize As Size
        Public Property MaximumSize As Size
        ''' <summary>
        ''' The library uses these modes to pick each item's size as the ribbon gets narrower; in
        ''' this stub only MaxSizeMode is read, and only when it is Compact, which keeps a
        ''' RibbonButton small.
        ''' </summary>
        Public Property MinSizeMode As RibbonElementSizeMode
        Public Property MaxSizeMode As RibbonElementSizeMode
        Public Event Click As EventHandler

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                OnChanged(True)
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = value
                OnChanged(False)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                OnChanged(False)
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If value = _checked Then Return
                _checked = value
                OnChanged(False)
                OnCheckedChanged()
            End Set
        End Property

        ''' <summary>What a click of the user does: the item's own action, then its Click event.</summary>
        Public Overridable Sub PerformClick()
            If Not _enabled Then Return
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnCheckedChanged()
        End Sub

        ''' <summary>The control that shows the item, made on first use.</summary>
        Friend Function GetHost() As Control
            If Host Is Nothing Then
                Host = CreateHost()
                SyncHost()
            End If
            Return Host
        End Function

        Protected MustOverride Function CreateHost() As Control

        ''' <summary>Puts the item's values on its control.</summary>
        Protected Overridable Sub SyncHost()
            Host.Enabled = _enabled
            Dim r = RibbonTree.FindRibbon(Me)
            If r Is Nothing Then Return
            r.Tips.SetToolTip(Host, If(ToolTip, ""))
            For Each c As Control In Host.Controls
                r.Tips.SetToolTip(c, If(ToolTip, ""))
            Next
        End Sub

        ''' <summary>The size the item asks for in a row of the given height.</summary>
        Friend Overridable Function Measure(rowHeight As Integer) As Size
            Return New Size(Math.Max(MinimumSize.Width, TextRenderer.MeasureText(Text, Ribbon.ItemFont).Width + 8), rowHeight)
        End Function

        ''' <summary>True for an item that fills the whole height of its panel.</summary>
        Friend Overridable ReadOnly Property IsLarge As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Sub OnChanged(resized As Boolean)
            If Host IsNot Nothing Then SyncHost()
            MyBase.OnChanged(resized)
        End Sub

        ''' <summary>A menu entry for the item inside a drop-down; a click on it hands the item to pick.</summary>
        Friend Overridable Function CreateMenuItem(pick As Action(Of RibbonItem)) As ToolStripItem
            Dim m As New ToolStripMenuItem(Text, RibbonTree.Scaled(_image, 16)) With {.Enabled = _enabled, .Checked = _checked, .ToolTipText = ToolTip}
            AddHandler m.Click, Sub() pick(Me)
            Return m
        End Function
    End Class

    Public Class RibbonButton
        Inherits RibbonItem
        Private _small As Image, _large As Image
        Public ReadOnly Property DropDownItems As RibbonCollection(Of RibbonItem)
        Public Property Style As RibbonButtonStyle
        Public Property DropDownArrowDirection As RibbonArrowDirection = RibbonArrowDirection.Down
        ''' <summary>
        ''' Stored but never read in this stub: the drop-down is a ContextMenuStrip, which shows its
        ''' image margin whatever this holds, while the library draws or leaves out the icons bar by
        ''' it.
        ''' </summary>
        Public Property DrawDropDownIconsBar As Boolean = True
        Public Property CheckOnClick As Boolean

        Public Sub New()
            DropDownItems = New RibbonCollection(Of RibbonItem)(Me)
        End Sub

        Public Sub New(text As String)
            Me.New()
            Me.Text = text
        End Sub

        Public Property SmallImage As Image
            Get
                Return _small
            End Get
            Set(value As Image)
                _small = value
                OnChanged(True)
            End Set
        End Property

        Public Property LargeImage As Image
            Get
                Return _large
            End Get
            Set(value As Image)
                _large = value
                OnChanged(True)
            End Set
        End Property

        Public Overrides Sub PerformClick()
            If Not Enabled Then Return
            If CheckOnClick Then Checked = Not Checked
            MyBase.PerformClick()
            If HasDropDown Then RibbonTree.ShowDropDown(Host, DropDownItems, Sub(i) i.PerformClick())
        End Sub

        ''' <summary>Only a drop-down style button opens its items; a normal one is a plain button.</summary>
        Private ReadOnly Property HasDropDown As Boolean
            Get
                Return DropDownItems.Count > 0 AndAlso Style = RibbonButtonStyle.DropDown
            End Get
        End Property

        Friend Overrides ReadOnly Property IsLarge As Boolean
            Get
                Return (If(_large, Image) IsNot Nothing OrElse _small Is Nothing) AndAlso MaxSizeMode <> RibbonElementSizeMode.Compact
            End Get
        End Property

        Private Function ShownImage() As Image
            Return If(IsLarge, RibbonTree.Scaled(If(_large, Image), 32), RibbonTree.Scaled(If(_small, Image), 16))
        End Function

        Protected Overrides Function CreateHost() As Control
            Dim b As New Button With {.FlatStyle = FlatStyle.Flat, .UseVisualStyleBackColor = False, .Font = Ribbon.ItemFont}
            b.FlatAppearance.BorderSize = 0
            AddHandler b.Click, Sub() PerformClick()
            Return b
        End Function

        Protected Overrides Sub SyncHost()
            MyBase.SyncHost()
            Dim b = DirectCast(Host, Button)
            b.Text = Text & If(HasDropDown, " ▾", "")
            b.Image = ShownImage()
            b.TextImageRelation = If(IsLarge, TextImageRelation.ImageAboveText, TextImageRelation.ImageBeforeText)
            b.TextAlign = If(IsLarge, ContentAlignment.BottomCenter, ContentAlignment.MiddleLeft)
            b.ImageAlign = If(IsLarge, ContentAlignment.TopCenter, ContentAlignment.MiddleLeft)
            b.BackColor = If(Checked, SystemColors.GradientActiveCaption, SystemColors.Control)
        End Sub

        Friend Overrides Function Measure(rowHeight As Integer) As Size
            Dim w = TextRenderer.MeasureText(Text & If(HasDropDown, " ▾", ""), Ribbon.ItemFont).Width + 10
            Dim img = ShownImage()
            If IsLarge Then
                w = Math.Max(w, If(img Is Nothing, 0, img.Width) + 10)
            ElseIf img IsNot Nothing Then
                w += img.Width + 4
            End If
            w = Math.Max(w, MinimumSize.Width)
            If MaximumSize.Width > 0 Then w = Math.Min(w, MaximumSize.Width)
            Return New Size(w, rowHeight)
        End Function

        Friend Overrides Function CreateMenuItem(pick As Action(Of RibbonItem)) As ToolStripItem
            Dim m = DirectCast(MyBase.CreateMenuItem(pick), ToolStripMenuItem)
            m.Image = RibbonTree.Scaled(If(_small, Image), 16)
            For Each it In DropDownItems
                If it.Visible Then m.DropDownItems.Add(it.CreateMenuItem(Sub(i) i.PerformClick()))
            Next
            Return m
        End Function
    End Class

    Public Class RibbonCheckBox
        Inherits RibbonItem
        Public Property LabelWidth As Integer
        Public Event CheckBoxCheckChanged As EventHandler

        Public Overrides Sub PerformClick()
            If Not Enabled Then Return
            Checked = Not Checked
            MyBase.PerformClick()
        End Sub

        Protected Overrides Sub OnCheckedChanged()
            RaiseEvent CheckBoxCheckChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Function CreateHost() As Control
            Dim c As New CheckBox With {.Font = Ribbon.ItemFont, .AutoEllipsis = True}
            AddHandler c.CheckedChanged, Sub() Checked = c.Checked
            Return c
        End Function

        Protected Overrides Sub SyncHost()
            MyBase.SyncHost()
            Dim c = DirectCast(Host, CheckBox)
            c.Text = Text
            c.Checked = Checked
        End Sub

        Friend Overrides Function Measure(rowHeight As Integer) As Size
            ' The label's width, and the box beside it.
            Return New Size(If(LabelWidth > 0, LabelWidth, TextRenderer.MeasureText(Text, Ribbon.ItemFont).Width) + 24, rowHeight)
        End Function
    End Class

    Public Class RibbonLabel
        Inherits RibbonItem
        Public Property LabelWidth As Integer

        Protected Overrides Function CreateHost() As Control
            Return New Label With {.Font = Ribbon.ItemFont, .TextAlign = ContentAlignment.MiddleLeft}
        End Function

        Protected Overrides Sub SyncHost()
            MyBase.SyncHost()
            Host.Text = Text
        End Sub

        Friend Overrides Function Measure(rowHeight As Integer) As Size
            Return If(LabelWidth > 0, New Size(LabelWidth, rowHeight), MyBase.Measure(rowHeight))
        End Function
    End Class

    Public Class RibbonSeparator
        Inherits RibbonItem

        Protected Overrides Function CreateHost() As Control
            Return New Label With {.BorderStyle = BorderStyle.Fixed3D}
        End Function

        Friend Overrides Function Measure(rowHeight As Integer) As Size
            Return New Size(2, rowHeight)
        End Function

        Friend Overrides Function CreateMenuItem(pick As Action(Of RibbonItem)) As ToolStripItem
            Return New ToolStripSeparator
        End Function
    End Class

    ''' <summary>Items shown side by side in one row.</summary>
    Public Class RibbonItemGroup
        Inherits RibbonItem
        Public ReadOnly Property Items As New RibbonCollection(Of RibbonItem)(Me)

        Protected Overrides Function CreateHost() As Control
            Return New FlowLayoutPanel With {.WrapContents = False, .Margin = Padding.Empty}
        End Function

        Protected Overrides Sub SyncHost()
            Host.Controls.Clear()
            For Each it In Items
                If it.Visible Then
                    Dim c = it.GetHost()
                    c.Size = it.Measure(Host.Height)
                    c.Margin = Padding.Empty
                    Host.Controls.Add(c)
                End If
            Next
        End Sub

        Friend Overrides Function Measure(rowHeight As Integer) As Size
            Return New Size(Items.Where(Function(i) i.Visible).Sum(Function(i) i.Measure(rowHeight).Width), rowHeight)
        End Function
    End Class

    ''' <summary>A caption and a text box; the text is kept in TextBoxText.</summary>
    Public Class RibbonTextBox
        Inherits RibbonItem
        Private _textBoxText As String = ""
        Public Property LabelWidth As Integer
        Public Property TextBoxWidth As Integer = 100
        Public Property AllowTextEdit As Boolean = True
        Public Event TextBoxTextChanged As EventHandler
        Public Event TextBoxKeyDown As KeyEventHandler

        Public Property TextBoxText As String
            Get
                Return _textBoxText
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If value = _textBoxText Then Return
                _textBoxText = value
                If Host IsNot Nothing Then SyncHost()
                RaiseEvent TextBoxTextChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Function CreateHost() As Control
            Dim p As New Panel
            Dim box As New TextBox With {.Font = Ribbon.ItemFont, .AutoSize = False}
            p.Controls.Add(New Label With {.Font = Ribbon.ItemFont, .TextAlign = ContentAlignment.MiddleLeft, .AutoEllipsis = True})
            p.Controls.Add(box)
            AddHandler box.TextChanged, Sub() TextBoxText = box.Text
            AddHandler box.KeyDown, Sub(s, e) RaiseEvent TextBoxKeyDown(Me, e)
            AddHandler p.Resize, Sub() ArrangeHost()
            Return p
        End Function

        Private Function CaptionWidth() As Integer
            If Text = "" Then Return 0
            Return If(LabelWidth > 0, LabelWidth, TextRenderer.MeasureText(Text, Ribbon.ItemFont).Width + 6)
        End Function

        ''' <summary>Caption, then the text box, then (for a combo box) its drop-down arrow.</summary>
        Private Sub ArrangeHost()
            If Host Is Nothing OrElse Host.Controls.Count < 2 Then Return
            Dim lbl = Host.Controls(0), box = DirectCast(Host.Controls(1), TextBox)
            box.Height = Math.Min(box.PreferredHeight, Host.Height)
            Dim arrowW = If(Host.Controls.Count > 2, Host.Controls(2).Width, 0)
            lbl.SetBounds(0, 0, CaptionWidth(), Host.Height)
            box.SetBounds(lbl.Width, Math.Max(0, (Host.Height - box.Height) \ 2), Math.Max(20, Host.Width - lbl.Width - arrowW - 2), box.Height)
            If arrowW > 0 Then Host.Controls(2).SetBounds(box.Right, box.Top, arrowW, box.Height)
        End Sub

        Protected Overrides Sub SyncHost()
            MyBase.SyncHost()
            Host.Controls(0).Text = Text
            Dim box = DirectCast(Host.Controls(1), TextBox)
            If box.Text <> _textBoxText Then box.Text = _textBoxText
            box.ReadOnly = Not AllowTextEdit
            ArrangeHost()
        End Sub

        Friend Overrides Function Measure(rowHeight As Integer) As Size
            Return New Size(CaptionWidth() + TextBoxWidth + 2, rowHeight)
        End Function
    End Class

    ''' <summary>A text box with a list of drop-down items; picking one puts its text in the box.</summary>
    Public Class RibbonComboBox
        Inherits RibbonTextBox
        Private _selected As RibbonItem
        Public ReadOnly Property DropDownItems As RibbonCollection(Of RibbonItem)
        ''' <summary>
        ''' Like DrawDropDownIconsBar on RibbonButton, this is kept but never read, so the list's
        ''' icon margin does not change with it, unlike the library.
        ''' </summary>
        Public Property DrawIconsBar As Boolean = True
        Public Event DropDownItemClicked As EventHandler(Of RibbonItemEventArgs)

        Public Sub New()
            DropDownItems = New RibbonCollection(Of RibbonItem)(Me)
        End Sub

        Public Property SelectedItem As RibbonItem
            Get
                Return _selected
            End Get
            Set(value As RibbonItem)
                _selected = value
                If value IsNot Nothing Then TextBoxText = value.Text
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return If(_selected Is Nothing, -1, DropDownItems.IndexOf(_selected))
            End Get
            Set(value As Integer)
                SelectedItem = If(value >= 0 AndAlso value < DropDownItems.Count, DropDownItems(value), Nothing)
            End Set
        End Property

        ''' <summary>What a pick from the list does: the box takes the item's text, the item and the box report the click.</summary>
        Friend Sub Pick(item As RibbonItem)
            SelectedItem = item
            item.PerformClick()
            RaiseEvent DropDownItemClicked(Me, New RibbonItemEventArgs(item))
        End Sub

        ''' <summary>What a click does: the box's Click event, then its list drops down under the text.</summary>
        Public Overrides Sub PerformClick()
            If Not Enabled Then Return
            MyBase.PerformClick()
            If Host IsNot Nothing Then RibbonTree.ShowDropDown(Host.Controls(1), DropDownItems, AddressOf Pick)
        End Sub

        Protected Overrides Function CreateHost() As Control
            Dim p = MyBase.CreateHost()
            Dim arrow As New Button With {.FlatStyle = FlatStyle.Flat, .Width = 16}
            arrow.FlatAppearance.BorderSize = 0
            AddHandler arrow.Paint, Sub(s, e)
                                        Dim c As New Point(arrow.Width \ 2, arrow.Height \ 2)
                                        e.Graphics.FillPolygon(Brushes.Black, {New Point(c.X - 4, c.Y - 2), New Point(c.X + 4, c.Y - 2), New Point(c.X, c.Y + 3)})
                                    End Sub
            AddHandler arrow.Click, Sub() PerformClick()
            AddHandler p.Controls(1).Click, Sub() If Not AllowTextEdit Then PerformClick()
            p.Controls.Add(arrow)
            Return p
        End Function
    End Class

    Public Class RibbonPanel
        Inherits RibbonElement
        Friend Host As Panel
        ''' <summary>
        ''' Both flags are stored only, and no "more" button is ever drawn in the panel's caption;
        ''' in the library they show and enable that small launcher button beside the panel's text.
        ''' </summary>
        Public Property ButtonMoreVisible As Boolean = True
        Public Property ButtonMoreEnabled As Boolean = True
        Public ReadOnly Property Items As RibbonCollection(Of RibbonItem)

        Public Sub New()
            Items = New RibbonCollection(Of RibbonItem)(Me)
        End Sub

        Public Sub New(text As String)
            Me.New()
            Me.Text = text
        End Sub

        ''' <summary>Places the visible items in columns: a large item fills one, small ones stack three high.</summary>
        Friend Sub Arrange(height As Integer)
            If Host Is Nothing Then
                Host = New Panel
                AddHandler Host.Paint, AddressOf PaintFrame
            End If
            Host.Height = height
            Dim shown As New List(Of Control)
            Dim top = 3, full = height - Ribbon.ItemFont.Height - 9, rowH = full \ 3
            Dim x = 4, col = 0, row = 0
            For Each it In Items
                If Not it.Visible Then Continue For
                Dim c = it.GetHost()
                ' Items always get their full size here, and a panel only grows wider; the
                ' library's panels collapse into a single drop-down button when the ribbon is too
                ' narrow, which never happens in this stub.
                If it.IsLarge OrElse TypeOf it Is RibbonSeparator Then
                    If row > 0 Then x += col + 2 : col = 0 : row = 0
                    Dim s = it.Measure(full)
                    c.SetBounds(x, top, s.Width, If(it.MaximumSize.Height > 0, Math.Min(full, it.MaximumSize.Height), full))
                    x += s.Width + 3
                Else
                    Dim s = it.Measure(rowH)
                    c.SetBounds(x, top + row * rowH, s.Width, rowH)
                    col = Math.Max(col, s.Width)
                    row += 1
                    If row = 3 Then x += col + 2 : col = 0 : row = 0
                End If
                shown.Add(c)
            Next
            RibbonTree.ShowOnly(Host, shown)
            If row > 0 Then x += col + 2
            Host.Width = Math.Max(x + 4, TextRenderer.MeasureText(Text, Ribbon.ItemFont).Width + 12)
            Host.Invalidate()
        End Sub

        Private Sub PaintFrame(sender As Object, e As PaintEventArgs)
            Dim r = Host.ClientRectangle
            e.Graphics.DrawLine(SystemPens.ControlDark, r.Right - 1, 2, r.Right - 1, r.Bottom - 3)
            TextRenderer.DrawText(e.Graphics, Text, Ribbon.ItemFont,
                New Rectangle(0, r.Bottom - Ribbon.ItemFont.Height - 4, r.Width, Ribbon.ItemFont.Height + 2),
                SystemColors.GrayText, TextFormatFlags.HorizontalCenter)
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonElement
        Public ReadOnly Property Panels As RibbonCollection(Of RibbonPanel)

        Public Sub New()
            Panels = New RibbonCollection(Of RibbonPanel)(Me)
        End Sub

        Public Sub New(text As String)
            Me.New()
            Me.Text = text
        End Sub
    End Class

    ''' <summary>
    ''' An empty control with one stored property; the library's orb drop-down holds the orb menu's
    ''' items and opens from the orb, but this stub's ribbon neither draws an orb nor opens this
    ''' control.
    ''' </summary>
    Public Class RibbonOrbDropDown
        Inherits Control
        Public Property BorderRoundness As Integer
    End Class

    ''' <summary>
    ''' Holds only a Visible flag and is never drawn; the library's quick access toolbar carries its
    ''' own items and shows them beside the orb.
    ''' </summary>
    Public Class RibbonQuickAccessToolbar
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>The ribbon: a strip of tab captions over the active tab's panels.</summary>
    Public Class Ribbon
        Inherits Control
        Friend Shared ReadOnly ItemFont As New Font(SystemFonts.MessageBoxFont.FontFamily, 8.25!)
        Friend ReadOnly Tips As New ToolTip
        Private _active As RibbonTab
        Private pending As Boolean
        Private _minimized As Boolean
        Private tabRects As New List(Of KeyValuePair(Of RibbonTab, Rectangle))
        Public ReadOnly Property Tabs As RibbonCollection(Of RibbonTab)
        Public ReadOnly Property OrbDropDown As New RibbonOrbDropDown
        Public ReadOnly Property QuickAccessToolbar As New RibbonQuickAccessToolbar
        ''' <summary>
        ''' OrbStyle, OrbVisible and CaptionBarVisible are stored only, and this ribbon draws no orb
        ''' and no caption bar, only the tab strip and panels; the library draws the orb in the
        ''' chosen style and, when CaptionBarVisible is set, a caption bar above the tabs.
        ''' </summary>
        Public Property OrbStyle As RibbonOrbStyle
        Public Property OrbVisible As Boolean = True
        Public Property CaptionBarVisible As Boolean = True
        Public Property ThemeColor As RibbonTheme
        Public Property TabSpacing As Integer = 6
        Public Property RibbonTabFont As Font = ItemFont

        Public Sub New()
            Tabs = New RibbonCollection(Of RibbonTab)(Me)
            Dock = DockStyle.Top
            Height = 130
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property ActiveTab As RibbonTab
            Get
                If _active IsNot Nothing AndAlso (Not Tabs.Contains(_active) OrElse Not _active.Visible) Then _active = Nothing
                If _active Is Nothing Then _active = Tabs.FirstOrDefault(Function(t) t.Visible)
                Return _active
            End Get
            Set(value As RibbonTab)
                _active = value
                LayoutRibbon()
            End Set
        End Property

        Public Property Minimized As Boolean
            Get
                Return _minimized
            End Get
            Set(value As Boolean)
                _minimized = value
                LayoutRibbon()
            End Set
        End Property

        Private Function TabStripHeight() As Integer
            Return RibbonTabFont.Height + 8
        End Function

        ''' <summary>The height of the tab strip over a panel of three rows of items and its caption.</summary>
        Private Function ContentHeight() As Integer
            Return TabStripHeight() + 3 * (ItemFont.Height + 7) + ItemFont.Height + 11
        End Function

        ''' <summary>Takes the height that its content needs: from the splitter above which it lies, else as its own.</summary>
        Private Sub TakeContentHeight()
            Dim more = ContentHeight() - Height
            If Not Visible OrElse _minimized OrElse more <= 0 Then Return
            Dim split = TryCast(Parent?.Parent, SplitContainer)
            If split IsNot Nothing AndAlso Parent Is split.Panel1 AndAlso split.Orientation = Orientation.Horizontal Then
                split.SplitterDistance += more
            ElseIf Dock <> DockStyle.Fill Then
                Height += more
            End If
        End Sub

        ''' <summary>Lays the ribbon out once the current changes are over (at once when its window is made).</summary>
        Friend Sub LayoutRibbon()
            If Not IsHandleCreated OrElse pending Then Return
            pending = True
            BeginInvoke(New MethodInvoker(AddressOf LayoutNow))
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            LayoutNow()
        End Sub

        ''' <summary>Measures the tab captions and puts the active tab's panels in a row below them.</summary>
        Private Sub LayoutNow()
            pending = False
            TakeContentHeight()
            Dim active = ActiveTab
            tabRects.Clear()
            Dim x = 4, h = TabStripHeight()
            For Each t In Tabs
                If Not t.Visible Then Continue For
                Dim w = TextRenderer.MeasureText(t.Text, RibbonTabFont).Width + 12
                tabRects.Add(New KeyValuePair(Of RibbonTab, Rectangle)(t, New Rectangle(x, 2, w, h - 2)))
                x += w + TabSpacing
            Next
            Dim shown As New List(Of Control)
            If active IsNot Nothing AndAlso Not _minimized Then
                x = 2
                For Each p In active.Panels
                    If Not p.Visible Then Continue For
                    p.Arrange(Math.Max(40, Height - h - 2))
                    p.Host.Location = New Point(x, h + 1)
                    shown.Add(p.Host)
                    x += p.Host.Width + 2
                Next
            End If
            RibbonTree.ShowOnly(Me, shown)
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            LayoutRibbon()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim h = TabStripHeight()
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, h, Width, h)
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, Height - 1, Width, Height - 1)
            For Each kv In tabRects
                Dim r = kv.Value
                If kv.Key Is ActiveTab Then
                    e.Graphics.FillRectangle(SystemBrushes.Window, r)
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width, r.Height)
                End If
                TextRenderer.DrawText(e.Graphics, kv.Key.Text, RibbonTabFont, r, ForeColor,
                    TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            For Each kv In tabRects
                If kv.Value.Contains(e.Location) Then ActiveTab = kv.Key : Exit For
            Next
        End Sub
    End Class
End Namespace
