Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Serialization
Imports System.ComponentModel

<Serializable>
Public Class SaveLabel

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

    Private Function ReadLabelData(ByVal data As String)


        ' Data needs at least one "|", or elements(1) throws; fields after the second are ignored.
        Dim elements = data.Split("|")

        Dim elevation = elements(0)
        Dim label = elements(1)

    End Function

End Class
