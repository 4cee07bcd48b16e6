' Holds one sight distance style: design speed, check mode, eye and target geometry, display
' colours and line weights, and a GradeCorrection table. Each style is stored as one XML file
' named after the style, in a folder chosen by BELVETECVisLocalMVSettings.RunLocally.
' SaveSightStyle writes the fields through XMLHelper, while returnAllSightStyles and
' returnSightStyle read them back with their own line-by-line tag split. LoadSightStyle copies a
' file straight into the controls of an AJEBfrmVisSightStyle form instead of into this object.
' computeRadius picks crestRadius or sagRadius, which size a vertical curve from
' MinimumSightDistance with EyeHeight and TargetHeight for crests, or with headLightHeight and
' tanBeamElevation for sags. The load and save methods swallow their exceptions, so callers get
' partial or default data rather than an error.
Imports ardLibraries

Public Class SightStyle
    ''' <summary>
    ''' StyleName also serves as the file name: every path built below is the style folder, then the
    ''' style name, then .xml.
    ''' </summary>
    Public StyleName As String
    Public DesignSpeed As Double
    Public CheckType As String
    Public SingleSightCheck As Boolean
    Public RadialSightCheck As Boolean
    Public MinimumSightDistance As Double
    Public RadialInterval As Double
    Public EyeHeight As Double
    Public EyeOffset As Double
    Public TargetHeight As Double
    Public TargetOffset As Double

    ''' <summary>
    ''' Used only by the sag check. New sets it by the unit system, and it changes only when a
    ''' parsed file has a HeadLightHeight element, which SaveSightStyle does not write.
    ''' </summary>
    Public headLightHeight As Double
    ''' <summary>
    ''' Visible-line colour components, stored in the file as three separate integer elements;
    ''' LoadSightStyle rebuilds them into the visible colour button.
    ''' </summary>
    Public VisColR As Integer
    Public VisColG As Integer
    Public VisColB As Integer
    Public VisLineweight As Single
    ''' <summary>
    ''' Obstructed-line colour components, stored and rebuilt the same way as the visible ones.
    ''' </summary>
    Public ObsColR As Integer
    Public ObsColG As Integer
    Public ObsColB As Integer
    Public ObsLineweight As Single

    ''' <summary>
    ''' Grade correction values. Clone gives its copy a separate instance, so editing one style's
    ''' table never reaches the other.
    ''' </summary>
    Public GradeCorrectList As New GradeCorrection
    ''' <summary>
    ''' Beam elevation tangent for sagRadius. It is computed once per instance by this initialiser
    ''' and is never written to or read from a file.
    ''' </summary>
    Private tanBeamElevation As Double = Math.Tan(fDegToRadians(1))

    Public Sub New()

        ' Sets the default headlight height from the unit system in zdat.myDefaults; the parsers
        ' replace it only when a file carries HeadLightHeight.
        headLightHeight = If(zdat.myDefaults.isMetric(), 0.75, 2)

    End Sub
    ''' <summary>
    ''' Removes the named style's file from the folder chosen by RunLocally. A name with no file is
    ''' a silent no-op, and with no Try here an IO error during deletion reaches the caller.
    ''' </summary>
    Public Shared Sub DeleteSightStyle(ByVal Name As String)

        Dim fiMain As String

        ' This RunLocally choice between datafolder and commonFolder is repeated in every method,
        ' so a style saved in one mode is not found in the other.
        If BELVETECVisLocalMVSettings.RunLocally Then
            fiMain = zdat.filePaths.datafolder & "Visualisation\Sight Distance Styles\" & Name & ".xml"
        Else
            fiMain = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\" & Name & ".xml"
        End If

        If System.IO.File.Exists(fiMain) Then
            System.IO.File.Delete(fiMain)
        End If

    End Sub
    ''' <summary>
    ''' Fills the style editor form from the file named by this instance's StyleName and leaves this
    ''' object's fields untouched, so StyleName must be set first. When the file is missing, the
    ''' form keeps its current values.
    ''' </summary>
    Public Sub LoadSightStyle(ByRef myData As AJEBfrmVisSightStyle)
        Dim fiMain As String

        If BELVETECVisLocalMVSettings.RunLocally Then
            fiMain = zdat.filePaths.datafolder & "Visualisation\Sight Distance Styles\" & Me.StyleName & ".xml"
        Else
            fiMain = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\" & Me.StyleName & ".xml"
        End If

        If System.IO.File.Exists(fiMain) Then
            ' Controls are filled in the order below. An exception from any read or conversion is
            ' swallowed, leaving that control and all later ones at their previous values.
            Try

                myData.txtDesignSpeed.Text = XMLHelper.Read_XML_Value(fiMain, "/Style", "DesignSpeed")
                myData.cboType.Text = XMLHelper.Read_XML_Value(fiMain, "/Style", "CheckType")
                ' Assigning the read text to Checked uses implicit String to Boolean conversion,
                ' so text other than True, False or a number throws and ends the load here.
                myData.rdoSingleCheck.Checked = XMLHelper.Read_XML_Value(fiMain, "/Style", "SingleSightCheck")
                myData.rdoRadialCheck.Checked = XMLHelper.Read_XML_Value(fiMain, "/Style", "RadialSightCheck")
                myData.txtRadialInterval.Text = XMLHelper.Read_XML_Value(fiMain, "/Style", "RadialInterval")
                myData.txtMinimumDistance.Text = XMLHelper.Read_XML_Value(fiMain, "/Style", "MinimumSightDistance")
                myData.txtEyeHeight.Text = XMLHelper.Read_XML_Value(fiMain, "/Style", "EyeHeight")
                myData.txtEyeOffset.Text = XMLHelper.Read_XML_Value(fiMain, "/Style", "EyeOffset")
                myData.txtTargetHeight.Text = XMLHelper.Read_XML_Value(fiMain, "/Style", "TargetHeight")
                myData.txtTargetOffset.Text = XMLHelper.Read_XML_Value(fiMain, "/Style", "TargetOffset")

                ' Color.FromArgb throws for any component outside 0 to 255, and CType throws on
                ' non-numeric text; either one stops the load at this line.
                myData.btnVisibleColour.BackColor = System.Drawing.Color.FromArgb(CType(XMLHelper.Read_XML_Value(fiMain, "/Style", "VisColR"), Integer), CType(XMLHelper.Read_XML_Value(fiMain, "/Style", "VisColG"), Integer), CType(XMLHelper.Read_XML_Value(fiMain, "/Style", "VisColB"), Integer))
                myData.txtVisibleLineweight.Text = XMLHelper.Read_XML_Value(fiMain, "/Style", "VisLineweight")
                myData.btnObstructedColour.BackColor = System.Drawing.Color.FromArgb(CType(XMLHelper.Read_XML_Value(fiMain, "/Style", "ObsColR"), Integer), CType(XMLHelper.Read_XML_Value(fiMain, "/Style", "ObsColG"), Integer), CType(XMLHelper.Read_XML_Value(fiMain, "/Style", "ObsColB"), Integer))
                myData.txtObstructedLineweight.Text = XMLHelper.Read_XML_Value(fiMain, "/Style", "ObsLineweight")

                ' The grade correction values go into the form's own GradeCorrection object, not
                ' into this instance's GradeCorrectList.
                myData.myGradeCorrection.ApplyGradeCorrection = XMLHelper.Read_XML_Value(fiMain, "/Style", "ApplyGradeCorrection")
                myData.myGradeCorrection.UGrade1 = XMLHelper.Read_XML_Value(fiMain, "/Style", "UGrade1")
                myData.myGradeCorrection.UGrade2 = XMLHelper.Read_XML_Value(fiMain, "/Style", "UGrade2")
                myData.myGradeCorrection.UGrade3 = XMLHelper.Read_XML_Value(fiMain, "/Style", "UGrade3")
                myData.myGradeCorrection.UGrade4 = XMLHelper.Read_XML_Value(fiMain, "/Style", "UGrade4")
                myData.myGradeCorrection.UCorrection1 = XMLHelper.Read_XML_Value(fiMain, "/Style", "UCorrect1")
                myData.myGradeCorrection.UCorrection2 = XMLHelper.Read_XML_Value(fiMain, "/Style", "UCorrect2")
                myData.myGradeCorrection.UCorrection3 = XMLHelper.Read_XML_Value(fiMain, "/Style", "UCorrect3")
                myData.myGradeCorrection.UCorrection4 = XMLHelper.Read_XML_Value(fiMain, "/Style", "UCorrect4")
                myData.myGradeCorrection.DGrade1 = XMLHelper.Read_XML_Value(fiMain, "/Style", "DGrade1")
                myData.myGradeCorrection.DGrade2 = XMLHelper.Read_XML_Value(fiMain, "/Style", "DGrade2")
                myData.myGradeCorrection.DGrade3 = XMLHelper.Read_XML_Value(fiMain, "/Style", "DGrade3")
                myData.myGradeCorrection.DGrade4 = XMLHelper.Read_XML_Value(fiMain, "/Style", "DGrade4")
                myData.myGradeCorrection.DCorrection1 = XMLHelper.Read_XML_Value(fiMain, "/Style", "DCorrect1")
                myData.myGradeCorrection.DCorrection2 = XMLHelper.Read_XML_Value(fiMain, "/Style", "DCorrect2")
                myData.myGradeCorrection.DCorrection3 = XMLHelper.Read_XML_Value(fiMain, "/Style", "DCorrect3")
                myData.myGradeCorrection.DCorrection4 = XMLHelper.Read_XML_Value(fiMain, "/Style", "DCorrect4")

            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Writes every field except headLightHeight as one element under /Style through
    ''' XMLHelper.Write_XML_Value. StyleName must be set beforehand, because it forms the file name.
    ''' </summary>
    Public Sub SaveSightStyle()
        Dim fiMain As String

        If BELVETECVisLocalMVSettings.RunLocally Then
            fiMain = zdat.filePaths.datafolder & "Visualisation\Sight Distance Styles\" & Me.StyleName & ".xml"
        Else
            fiMain = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\" & Me.StyleName & ".xml"
        End If

        ' An exception at any write silently ends the sequence, so the elements after the failing
        ' one are not written.
        Try

            XMLHelper.Write_XML_Value(fiMain, "/Style", "StyleName", StyleName)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "DesignSpeed", DesignSpeed)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "CheckType", CheckType)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "SingleSightCheck", SingleSightCheck)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "RadialSightCheck", RadialSightCheck)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "MinimumSightDistance", MinimumSightDistance)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "RadialInterval", RadialInterval)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "EyeHeight", EyeHeight)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "EyeOffset", EyeOffset)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "TargetHeight", TargetHeight)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "TargetOffset", TargetOffset)

            XMLHelper.Write_XML_Value(fiMain, "/Style", "VisColR", VisColR)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "VisColG", VisColG)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "VisColB", VisColB)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "VisLineweight", VisLineweight)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "ObsColR", ObsColR)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "ObsColG", ObsColG)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "ObsColB", ObsColB)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "ObsLineweight", ObsLineweight)

            XMLHelper.Write_XML_Value(fiMain, "/Style", "ApplyGradeCorrection", GradeCorrectList.ApplyGradeCorrection)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "UGrade1", GradeCorrectList.UGrade1)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "UGrade2", GradeCorrectList.UGrade2)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "UGrade3", GradeCorrectList.UGrade3)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "UGrade4", GradeCorrectList.UGrade4)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "UCorrect1", GradeCorrectList.UCorrection1)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "UCorrect2", GradeCorrectList.UCorrection2)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "UCorrect3", GradeCorrectList.UCorrection3)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "UCorrect4", GradeCorrectList.UCorrection4)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "DGrade1", GradeCorrectList.DGrade1)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "DGrade2", GradeCorrectList.DGrade2)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "DGrade3", GradeCorrectList.DGrade3)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "DGrade4", GradeCorrectList.DGrade4)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "DCorrect1", GradeCorrectList.DCorrection1)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "DCorrect2", GradeCorrectList.DCorrection2)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "DCorrect3", GradeCorrectList.DCorrection3)
            XMLHelper.Write_XML_Value(fiMain, "/Style", "DCorrect4", GradeCorrectList.DCorrection4)

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Builds one SightStyle per .xml file in the style folder, parsing each file line by line
    ''' rather than through XMLHelper. The list follows the order Directory.GetFiles returns, and it
    ''' is empty when the folder is missing or holds no such files.
    ''' </summary>
    Public Shared Function returnAllSightStyles() As List(Of SightStyle)
        Dim fiStr As String
        Dim Res As New List(Of SightStyle)

        If BELVETECVisLocalMVSettings.RunLocally Then
            fiStr = zdat.filePaths.datafolder & "Visualisation\Sight Distance Styles\"
        Else : fiStr = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\"
        End If

        ' Any exception ends the whole scan: the styles already added are returned, and the one
        ' being parsed is dropped.
        Try
            Dim fiList As String() = System.IO.Directory.GetFiles(fiStr, "*.xml")
            For Each foundFile As String In fiList

                ' Each file gets a fresh instance, so elements the file lacks keep the constructor
                ' defaults.
                Dim myStyle As New SightStyle

                ' The style name comes from the file name, not from the text inside the StyleName
                ' element.
                Dim Name As String = System.IO.Path.GetFileNameWithoutExtension(foundFile)
                Dim fLines As String() = System.IO.File.ReadAllLines(foundFile)
                For Each line As String In fLines

                    Dim tLine As String = line
                    ' Turning both angle brackets into bars lets Split separate tag from value.
                    ' For example, '  <EyeHeight>1.05</EyeHeight>' becomes '
                    ' |EyeHeight|1.05|/EyeHeight|', so element 1 is EyeHeight and element 2 is
                    ' 1.05. A line with no bracket, such as a blank line, splits into a single
                    ' element, and reading element 1 then raises.
                    tLine = Replace(tLine, "<", "|")
                    tLine = Replace(tLine, ">", "|")
                    Dim splitLine() As String = Split(tLine, "|")

                    With myStyle
                        ' Lines for the Style wrapper or the XML declaration match no case and are
                        ' skipped. The StyleName case only marks that the element is present.
                        Select Case Trim(splitLine(1))
                            Case "StyleName"
                                .StyleName = Name
                            Case "DesignSpeed"
                                .DesignSpeed = myUVal(splitLine(2))
                            Case "CheckType"
                                ' CheckType keeps the raw text between the tags, untrimmed.
                                .CheckType = splitLine(2)
                            Case "SingleSightCheck"
                                .SingleSightCheck = trueFalse(splitLine(2))
                            Case "RadialSightCheck"
                                .RadialSightCheck = trueFalse(splitLine(2))
                            Case "MinimumSightDistance"
                                .MinimumSightDistance = myUVal(splitLine(2))
                            Case "RadialInterval"
                                .RadialInterval = myUVal(splitLine(2))
                            Case "EyeHeight"
                                .EyeHeight = myUVal(splitLine(2))
                            Case "EyeOffset"
                                .EyeOffset = myUVal(splitLine(2))
                            Case "TargetHeight"
                                .TargetHeight = myUVal(splitLine(2))
                            Case "TargetOffset"
                                .TargetOffset = myUVal(splitLine(2))
                            Case "VisColR"
                                ' Val reads the leading number and gives 0 for text that doesn't
                                ' start with one; the Double result is then rounded into the
                                ' Integer field.
                                .VisColR = Val(splitLine(2))
                            Case "VisColG"
                                .VisColG = Val(splitLine(2))
                            Case "VisColB"
                                .VisColB = Val(splitLine(2))
                            Case "VisLineweight"
                                .VisLineweight = myUVal(splitLine(2))
                            Case "ObsColR"
                                .ObsColR = Val(splitLine(2))
                            Case "ObsColG"
                                .ObsColG = Val(splitLine(2))
                            Case "ObsColB"
                                .ObsColB = Val(splitLine(2))
                            Case "ObsLineweight"
                                .ObsLineweight = myUVal(splitLine(2))
                            Case "ApplyGradeCorrection"
                                .GradeCorrectList.ApplyGradeCorrection = trueFalse(splitLine(2))
                            Case "UGrade1"
                                .GradeCorrectList.UGrade1 = myUVal(splitLine(2))
                            Case "UGrade2"
                                .GradeCorrectList.UGrade2 = myUVal(splitLine(2))
                            Case "UGrade3"
                                .GradeCorrectList.UGrade3 = myUVal(splitLine(2))
                            Case "UGrade4"
                                .GradeCorrectList.UGrade4 = myUVal(splitLine(2))
                            Case "UCorrect1"
                                .GradeCorrectList.UCorrection1 = myUVal(splitLine(2))
                            Case "UCorrect2"
                                .GradeCorrectList.UCorrection2 = myUVal(splitLine(2))
                            Case "UCorrect3"
                                .GradeCorrectList.UCorrection3 = myUVal(splitLine(2))
                            Case "UCorrect4"
                                .GradeCorrectList.UCorrection4 = myUVal(splitLine(2))
                            Case "DGrade1"
                                .GradeCorrectList.DGrade1 = myUVal(splitLine(2))
                            Case "DGrade2"
                                .GradeCorrectList.DGrade2 = myUVal(splitLine(2))
                            Case "DGrade3"
                                .GradeCorrectList.DGrade3 = myUVal(splitLine(2))
                            Case "DGrade4"
                                .GradeCorrectList.DGrade4 = myUVal(splitLine(2))
                            Case "DCorrect1"
                                .GradeCorrectList.DCorrection1 = myUVal(splitLine(2))
                            Case "DCorrect2"
                                .GradeCorrectList.DCorrection2 = myUVal(splitLine(2))
                            Case "DCorrect3"
                                .GradeCorrectList.DCorrection3 = myUVal(splitLine(2))
                            Case "DCorrect4"
                                .GradeCorrectList.DCorrection4 = myUVal(splitLine(2))
                            ' HeadLightHeight is only ever read, here and in returnSightStyle;
                            ' without it the unit-based default from New stays.
                            Case "HeadLightHeight"
                                .headLightHeight = myUVal(splitLine(2))
                        End Select
                    End With

                Next line

                ' A style is added only after all of its file's lines have been read.
                Res.Add(myStyle)

            Next foundFile

        Catch ex As Exception

        End Try

        Return Res

    End Function
    ''' <summary>
    ''' Parses one named style file the same way returnAllSightStyles does. A missing file makes
    ''' ReadAllLines throw, and the swallowed exception leaves the default instance from New, whose
    ''' StyleName is still Nothing.
    ''' </summary>
    Public Shared Function returnSightStyle(ByVal Name As String) As SightStyle

        Dim fiMain As String
        Dim myStyle As New SightStyle
        If BELVETECVisLocalMVSettings.RunLocally Then
            fiMain = zdat.filePaths.datafolder & "Visualisation\Sight Distance Styles\" & Name & ".xml"
        Else
            fiMain = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\" & Name & ".xml"
        End If

        ' Fixed positions of the tag and value after the bracket split, as explained in
        ' returnAllSightStyles.
        Dim idx1 As Integer = 1
        Dim idx2 As Integer = 2

        ' An exception partway through the file stops parsing, but the fields read up to that line
        ' are still returned.
        Try

            Dim fLines As String() = System.IO.File.ReadAllLines(fiMain)
            For Each line As String In fLines

                Dim tLine As String = line
                tLine = Replace(tLine, "<", "|")
                tLine = Replace(tLine, ">", "|")
                Dim splitLine() As String = Split(tLine, "|")

                With myStyle
                    Select Case Trim(splitLine(idx1))
                        Case "StyleName"
                            ' The Name argument is used as StyleName, whatever text the element
                            ' holds.
                            .StyleName = Name
                        Case "DesignSpeed"
                            .DesignSpeed = myUVal(splitLine(idx2))
                        Case "CheckType"
                            .CheckType = splitLine(idx2)
                        Case "SingleSightCheck"
                            .SingleSightCheck = trueFalse(splitLine(idx2))
                        Case "RadialSightCheck"
                            .RadialSightCheck = trueFalse(splitLine(idx2))
                        Case "MinimumSightDistance"
                            .MinimumSightDistance = myUVal(splitLine(idx2))
                        Case "RadialInterval"
                            .RadialInterval = myUVal(splitLine(idx2))
                        Case "EyeHeight"
                            .EyeHeight = myUVal(splitLine(idx2))
                        Case "EyeOffset"
                            .EyeOffset = myUVal(splitLine(idx2))
                        Case "TargetHeight"
                            .TargetHeight = myUVal(splitLine(idx2))
                        Case "TargetOffset"
                            .TargetOffset = myUVal(splitLine(idx2))
                        Case "VisColR"
                            .VisColR = Val(splitLine(idx2))
                        Case "VisColG"
                            .VisColG = Val(splitLine(idx2))
                        Case "VisColB"
                            .VisColB = Val(splitLine(idx2))
                        Case "VisLineweight"
                            .VisLineweight = myUVal(splitLine(idx2))
                        Case "ObsColR"
                            .ObsColR = Val(splitLine(idx2))
                        Case "ObsColG"
                            .ObsColG = Val(splitLine(idx2))
                        Case "ObsColB"
                            .ObsColB = Val(splitLine(idx2))
                        Case "ObsLineweight"
                            .ObsLineweight = myUVal(splitLine(idx2))
                        Case "ApplyGradeCorrection"
                            .GradeCorrectList.ApplyGradeCorrection = trueFalse(splitLine(idx2))
                        Case "UGrade1"
                            .GradeCorrectList.UGrade1 = myUVal(splitLine(idx2))
                        Case "UGrade2"
                            .GradeCorrectList.UGrade2 = myUVal(splitLine(idx2))
                        Case "UGrade3"
                            .GradeCorrectList.UGrade3 = myUVal(splitLine(idx2))
                        Case "UGrade4"
                            .GradeCorrectList.UGrade4 = myUVal(splitLine(idx2))
                        Case "UCorrect1"
                            .GradeCorrectList.UCorrection1 = myUVal(splitLine(idx2))
                        Case "UCorrect2"
                            .GradeCorrectList.UCorrection2 = myUVal(splitLine(idx2))
                        Case "UCorrect3"
                            .GradeCorrectList.UCorrection3 = myUVal(splitLine(idx2))
                        Case "UCorrect4"
                            .GradeCorrectList.UCorrection4 = myUVal(splitLine(idx2))
                        Case "DGrade1"
                            .GradeCorrectList.DGrade1 = myUVal(splitLine(idx2))
                        Case "DGrade2"
                            .GradeCorrectList.DGrade2 = myUVal(splitLine(idx2))
                        Case "DGrade3"
                            .GradeCorrectList.DGrade3 = myUVal(splitLine(idx2))
                        Case "DGrade4"
                            .GradeCorrectList.DGrade4 = myUVal(splitLine(idx2))
                        Case "DCorrect1"
                            .GradeCorrectList.DCorrection1 = myUVal(splitLine(idx2))
                        Case "DCorrect2"
                            .GradeCorrectList.DCorrection2 = myUVal(splitLine(idx2))
                        Case "DCorrect3"
                            .GradeCorrectList.DCorrection3 = myUVal(splitLine(idx2))
                        Case "DCorrect4"
                            .GradeCorrectList.DCorrection4 = myUVal(splitLine(idx2))
                        Case "HeadLightHeight"
                            .headLightHeight = myUVal(splitLine(idx2))
                        Case Else


                    End Select
                End With

            Next line

        Catch ex As Exception

        End Try

        Return myStyle


    End Function
    ''' <summary>
    ''' Returns True only for text equal to True after trimming; anything else, including empty text
    ''' or a number, gives False without throwing.
    ''' </summary>
    Public Shared Function trueFalse(ByVal tstr As String) As Boolean
        If Trim(tstr) = "True" Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Picks the curve type from where the vertical curve passes the intersection point: a curve
    ''' level at or below the IP level is a crest, above it a sag. minlength receives the chosen
    ''' method's minimum length, and the return value is the matching radius. Both methods scale the
    ''' gradient difference by 100, so g1 and g2 are handled as fractions, such as 0.02 for a 2%
    ''' grade.
    ''' </summary>
    Public Function computeRadius(ByVal ipChainage As Double, ByVal g1 As Double, ByVal g2 As Double, ByVal IPLevel As Double, ByVal vcLevAtIPChainage As Double, ByRef minlength As Double) As Double
        If vcLevAtIPChainage <= IPLevel Then
            Return crestRadius(g1, g2, minlength)
        Else
            Return sagRadius(g1, g2, minlength)
        End If
    End Function
    ''' <summary>
    ''' Minimum crest curve length for sight distance S between heights h1 and h2, with a as the
    ''' fractional gradient change. L1 is used when it exceeds S; otherwise the second formula
    ''' applies. Example: S 100, g1 0.02, g2 -0.03, h1 1, h2 0.25 gives a 0.05, C 1.5, L1 = 10000 ×
    ''' 0.05 / (2 × 2.25) ≈ 111.1, and since 100 &lt; 111.1 the result is 111.1. With a zero a the
    ''' second formula divides by zero, which is why crestRadius screens that case out first.
    ''' </summary>
    Public Function minVCLen(ByVal sightDist As Double, ByVal g1 As Double, ByVal g2 As Double, ByVal h1 As Double, ByVal h2 As Double) As Double
        Dim a As Double = Math.Abs(g2 - g1) '       max gradient change
        Dim C As Double = (Math.Sqrt(h1) + Math.Sqrt(h2))   '   vertical curve height
        '       .sight outside the curve
        Dim L1 As Double = (sightDist * sightDist) * a / (2 * C * C)

        '       .sight inside the curve
        If sightDist < L1 Then Return L1 Else Return 2 * sightDist - (2 * (C * C) / a)

    End Function
    ''' <summary>
    ''' The crest radius is the minimum length divided by the gradient change. Here a is that change
    ''' in percent, so 100 × L / a equals L over the fractional change; the minVCLen example gives a
    ''' 5 and a radius of 100 × 111.1 / 5 ≈ 2222.
    ''' </summary>
    Public Function crestRadius(ByVal g1 As Double, ByVal g2 As Double, ByRef minLength As Double) As Double
        Dim a As Double = Math.Abs(g2 - g1) * 100

        ' Equal gradients need no curve: both radius and length come back as 0, and minVCLen is
        ' never called.
        If a = 0 Then
            crestRadius = 0
            minLength = 0
            Exit Function
        End If

        ' Uses this style's MinimumSightDistance, EyeHeight and TargetHeight, and hands the length
        ' back to the caller through the ByRef argument.
        minLength = minVCLen(MinimumSightDistance, g1, g2, EyeHeight, TargetHeight)

        crestRadius = 100 * minLength / a

    End Function
    ''' <summary>
    ''' Sag radius under the headlight criterion. minLen receives the length minVClenSag returns,
    ''' and the two intermediate lengths it reports are discarded.
    ''' </summary>
    Public Function sagRadius(ByVal g1 As Double, ByVal g2 As Double, ByRef minLen As Double) As Double
        Dim R As Double
        Dim c1 As Double
        Dim c2 As Double

        minLen = minVClenSag(MinimumSightDistance, tanBeamElevation, headLightHeight, g1, g2, R, c1, c2)

        Return R
    End Function
    ''' <summary>
    ''' Sag curve length for headlight sight distance S, where elev is twice the beam height reached
    ''' at S (headlight height plus S × tanq). calc1 is the length that assumes a curve longer than
    ''' S, and calc2 the one that assumes a shorter curve. The first one whose assumption holds is
    ''' returned, with radius set to that length × 100 / a.
    ''' </summary>
    Public Function minVClenSag(ByVal sightDist As Double, ByVal tanq As Double, ByVal headlighHt As Double, ByVal g1 As Double, ByVal g2 As Double, ByRef radius As Double, ByRef calc1 As Double, ByRef calc2 As Double) As Double
        Dim elev As Double = 2 * (headlighHt + tanq * sightDist)

        ' Starting radius S² / elev. It comes out unchanged in the calc1 branch, because calc1 ×
        ' 100 / a works back to this same value.
        radius = (sightDist * sightDist) / elev

        Dim a As Double = Math.Abs(g2 - g1) * 100
        ' Equal gradients give 0 for both radius and length, and calc1 and calc2 keep whatever
        ' values the caller passed in.
        If a = 0 Then

            radius = 0 : Return 0

        Else

            calc1 = a * radius / 100

            calc2 = 2 * sightDist - 100 * elev / a

            ' Example with tanq 0.0175, headlight 0.75 and S 100: elev = 2 × (0.75 + 1.75) = 5,
            ' giving a start radius of 2000. For a = 6, calc1 = 120 > 100, so 120 is returned with
            ' radius 2000. For a = 4, calc1 = 80 fails, calc2 = 200 − 125 = 75 < 100, so 75 is
            ' returned with radius 1875.
            If calc1 > sightDist Then

                radius = calc1 * 100 / a

                Return calc1

            ElseIf calc2 < sightDist Then

                radius = calc2 * 100 / a

                Return calc2

            Else

                ' For positive S and elev, calc1 ≤ S means S ≤ 100 × elev / a, which makes calc2 ≤
                ' S. This branch is therefore reached only when S equals 100 × elev / a exactly,
                ' and it returns 0 for both length and radius.
                radius = 0

                Return 0

            End If


        End If
    End Function
    ''' <summary>
    ''' Finds a style by StyleName in a list already built by returnAllSightStyles, with no file
    ''' read. The first match is returned as the very instance held in the list, so changes to it
    ''' show in the list; Clone gives an independent copy. Nothing is returned when no style
    ''' matches.
    ''' </summary>
    Public Shared Function returnSightStyle_preloaded(ByVal Name As String, ByRef AllStyles As List(Of SightStyle)) As SightStyle

        For Each ss As SightStyle In AllStyles
            If ss.StyleName = Name Then
                Return ss
            End If
        Next ss

        Return Nothing

    End Function
    ''' <summary>
    ''' Field-by-field copy that includes headLightHeight. tanBeamElevation is not copied, but the
    ''' copy's own initialiser sets it again.
    ''' </summary>
    Public Function Clone() As SightStyle

        Dim copy As New SightStyle

        copy.StyleName = StyleName
        copy.DesignSpeed = DesignSpeed
        copy.CheckType = CheckType
        copy.SingleSightCheck = SingleSightCheck
        copy.RadialSightCheck = RadialSightCheck
        copy.MinimumSightDistance = MinimumSightDistance
        copy.RadialInterval = RadialInterval
        copy.EyeHeight = EyeHeight
        copy.EyeOffset = EyeOffset
        copy.TargetHeight = TargetHeight
        copy.TargetOffset = TargetOffset
        copy.headLightHeight = headLightHeight
        copy.VisColR = VisColR
        copy.VisColG = VisColG
        copy.VisColB = VisColB
        copy.VisLineweight = VisLineweight
        copy.ObsColR = ObsColR
        copy.ObsColG = ObsColG
        copy.ObsColB = ObsColB
        copy.ObsLineweight = ObsLineweight

        ' A new GradeCorrection filled value by value, so the two styles share no grade table.
        copy.GradeCorrectList = New GradeCorrection
        With copy.GradeCorrectList
            .ApplyGradeCorrection = GradeCorrectList.ApplyGradeCorrection
            .UGrade1 = GradeCorrectList.UGrade1
            .UGrade2 = GradeCorrectList.UGrade2
            .UGrade3 = GradeCorrectList.UGrade3
            .UGrade4 = GradeCorrectList.UGrade4
            .UCorrection1 = GradeCorrectList.UCorrection1
            .UCorrection2 = GradeCorrectList.UCorrection2
            .UCorrection3 = GradeCorrectList.UCorrection3
            .UCorrection4 = GradeCorrectList.UCorrection4
            .DGrade1 = GradeCorrectList.DGrade1
            .DGrade2 = GradeCorrectList.DGrade2
            .DGrade3 = GradeCorrectList.DGrade3
            .DGrade4 = GradeCorrectList.DGrade4
            .DCorrection1 = GradeCorrectList.DCorrection1
            .DCorrection2 = GradeCorrectList.DCorrection2
            .DCorrection3 = GradeCorrectList.DCorrection3
            .DCorrection4 = GradeCorrectList.DCorrection4
        End With

        Return copy

    End Function


End Class
