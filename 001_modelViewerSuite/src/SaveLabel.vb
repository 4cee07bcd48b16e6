Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Serialization
Imports System.ComponentModel

<Serializable>
Public Class SaveLabel

    ''' <summary>
    ''' The viewer window whose labelMgr.labels ad writes (late bound: it is the stand-alone viewer's Form1),
    ''' with its scene in the control named MainDesign.
    ''' </summary>
    Private ReadOnly host As Object

    Public Sub New(host As Object)
        Me.host = host
    End Sub

    ''' <summary>
    ''' Adds one hidden marker point per label to the host's scene and to markList, so the labels are
    ''' written with the model: Description "elevation|label" (as createLabel packs it), UserData the
    ''' rest of the label (X, Y, font and style; colours as HTML names or #RRGGBB), both read back by ReadLabelData.
    ''' </summary>
    Public Sub ad(markList As List(Of Entity))
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Dim scene = CType(CType(host, System.Windows.Forms.Control).Controls.Find("MainDesign", True)(0), devDept.Eyeshot.Control.Workspace)
        For Each item As LabelItem In host.labelMgr.labels
            Dim f As Font = item.LabelFont
            Dim userData = String.Join("|", {item.WorldPos.X.ToString("R", inv), item.WorldPos.Y.ToString("R", inv), f.Name, f.Size.ToString("R", inv), CInt(f.Style).ToString(),
                ColorTranslator.ToHtml(item.LabelColour), ColorTranslator.ToHtml(item.unselectedColour), ColorTranslator.ToHtml(item.selectedColour), ColorTranslator.ToHtml(item.lineColour),
                item.lineWidth.ToString("R", inv), item.lineHeight.ToString("R", inv), ColorTranslator.ToHtml(item.backgroundColour), item.backgroundTransparency.ToString()})
            Dim p1 As New devDept.Eyeshot.Entities.Point(item.WorldPos)
            p1.Visible = False
            p1.EntityData = New MVSBase("Label", item.WorldPos.Z.ToString("R", inv) & "|" & item.Text, MVSType.LABEL, "", Guid.NewGuid().ToString(), userData)
            scene.Entities.Add(p1)
            markList.Add(p1)
        Next
    End Sub

    Private Sub createLabel()

        Dim angle As Double
        Dim textHeight As Double
        Dim elevation As String = ""
        Dim label As String = ""
        Dim point As devDept.Geometry.Point3D

        Dim insertionPoint As String

        ' Packs the label as "elevation|label", e.g. "12.5|A1", which ReadLabelData splits back.
        Dim description = elevation & "|" & label

        Dim textJustification As String = "A"
        'A,BL,CL,BC,BR,ML,MC,MR,TL,TC,TR

        Dim data = angle & "|" & textHeight & "|"

        '//create the insertion point point...
        Dim p1 As New devDept.Eyeshot.Entities.Point(point)
        p1.Visible = False
        ' The insertion point string becomes the ID; an empty one gets a generated GUID instead.
        p1.EntityData = New MVSBase("", description, MVSType.MVSLabel, "", insertionPoint)


    End Sub

    Private Function ReadLabel(ByVal pointData As devDept.Eyeshot.Entities.Point) As Object


        ' Anything other than an MVSBase of type MVSLabel returns Nothing.
        If TypeOf pointData.EntityData Is MVSBase Then

            Dim EntityData As MVSBase = pointData.EntityData

            If EntityData.Type = MVSType.MVSLabel Then

                Dim labelInfo = ReadLabelData(EntityData.Description)

            End If

        End If

    End Function

    ''' <summary>
    ''' The label a marker holds. Data needs at least one "|", or elements(1) throws; the label is
    ''' everything after the first "|". Without userData the label stands at X = Y = 0 in the
    ''' viewer's default style.
    ''' </summary>
    Public Shared Function ReadLabelData(ByVal data As String, Optional userData As String = "") As LabelItem

        Dim inv = Globalization.CultureInfo.InvariantCulture
        Dim elements = data.Split({"|"c}, 2)

        Dim elevation = elements(0)
        Dim label = elements(1)

        If String.IsNullOrEmpty(userData) Then userData = "0|0|Microsoft Sans Serif|8.25|0|Black|Red|LimeGreen|Black|1|5|White|50"
        Dim u = userData.Split("|"c)
        Return New LabelItem() With {
            .WorldPos = New devDept.Geometry.Point3D(Double.Parse(u(0), inv), Double.Parse(u(1), inv), Double.Parse(elevation, inv)),
            .Text = label,
            .LabelFont = New Font(u(2), Single.Parse(u(3), inv), CType(CInt(u(4)), FontStyle)),
            .LabelColour = ColorTranslator.FromHtml(u(5)), .unselectedColour = ColorTranslator.FromHtml(u(6)), .selectedColour = ColorTranslator.FromHtml(u(7)),
            .lineColour = ColorTranslator.FromHtml(u(8)), .lineWidth = Single.Parse(u(9), inv), .lineHeight = Single.Parse(u(10), inv),
            .backgroundColour = ColorTranslator.FromHtml(u(11)), .backgroundTransparency = CInt(u(12))}

    End Function

End Class


''' <summary>
''' A 3D label of the stand-alone viewer: its anchor point (true heights), text and style.
''' </summary>
Public Class LabelItem
    Public Property WorldPos As devDept.Geometry.Point3D
    Public Property Text As String
    Public Property LabelFont As Font
    Public Property LabelColour As Color
    Public Property unselectedColour As Color
    Public Property selectedColour As Color
    Public Property lineColour As Color
    Public Property lineWidth As Single
    Public Property lineHeight As Single
    Public Property backgroundColour As Color
    ''' <summary>A percentage: 0 opaque, 100 fully transparent.</summary>
    Public Property backgroundTransparency As Integer
    Public Property isSelected As Boolean
    Public Property Visible As Boolean = True

    Public Function Clone() As LabelItem
        Return CType(MemberwiseClone(), LabelItem)
    End Function

    ''' <summary>
    ''' Two labels are equal when they have the same style (font, colours, leader line and
    ''' background), whatever their text, place or selection.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Dim other = TryCast(obj, LabelItem)
        Return other IsNot Nothing AndAlso other.StyleKey() = StyleKey()
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return StyleKey().GetHashCode()
    End Function

    Private Function StyleKey() As String
        Return String.Join("|", {LabelFont?.Name, LabelFont?.Size, LabelFont?.Style, LabelColour.ToArgb, unselectedColour.ToArgb, selectedColour.ToArgb,
                                 lineColour.ToArgb, lineWidth, lineHeight, backgroundColour.ToArgb, backgroundTransparency})
    End Function
End Class
