Imports System.IO, System.IO.StringReader
Imports ardLibraries

Public Class BELVETECCogoPointStyle
    Public GUID As String

    ''' <summary>
    ''' The name of the point style.
    ''' </summary>
    Public styleName As String

    ''' <summary>
    ''' The name of the point property list.
    ''' </summary>
    Public propertyListName As String = "Default"

    ''' <summary>
    ''' The name of the block to be used for the point.
    ''' </summary>
    Public blockName As String

    ''' <summary>
    ''' The file where the block is defined.
    ''' </summary>
    Public blockFileName As String

    ''' <summary>
    ''' Fixed size point.
    ''' </summary>
    Public fixedSize As Boolean = False

    ''' <summary>
    ''' The name of the layer for the point to be inserted.
    ''' </summary>
    Public layerName As String

    ''' <summary>
    ''' If the Point Style is to actually use a block as a point.
    '''  The block must be inserted onto the drawing so that the blockName is defined.
    ''' </summary>
    Public createBlock As Boolean = True

    ''' <summary>
    ''' If the Point Style will create a CAD point (rather than a Block)
    ''' </summary>
    Public createCADPoint As Boolean = False

    Public viewportScale As Boolean = True
    Public viewportRotate As Boolean = True


    ''' <summary>
    ''' The Property List in the Text Box
    ''' </summary>
    Public propertyList As New List(Of BELVETECCogoPointTypes.pointProperty)

    ''' <summary>
    ''' The Block to Property List matching list.
    ''' </summary>
    ''' <remarks>If the block attributes do not match with the code displays, sometimes it causes a problem.
    ''' The user will be able to customise the default values of the Point Style (for the CadPoint) and also
    '''   for the block.</remarks>
    Public blockAttributesMatch As New List(Of BELVETECCogoPointTypes.blockAttributeProperty)

    Public Sub New()
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub
    ''' <summary>
    ''' This appends rather than replaces. A second call with the same name adds a duplicate, and
    ''' the lookups return the first match.
    ''' </summary>
    Public Sub replaceCodeDisplayWithCustomProp(ByVal propertyName As String, ByVal value As String)

        Dim newProp As New BELVETECCogoPointTypes.pointProperty(propertyName, value, ".001", False, 1, "None", "None", "None", "", "", "", "", propertyName)
        newProp.value = value

        propertyList.Add(newProp)
    End Sub
    Public Function clone() As BELVETECCogoPointStyle
        Dim clonedStyle As New BELVETECCogoPointStyle
        ' A new GUID keeps the clone distinct from its source in setUniqueName, which ignores a
        ' name clash only when the GUID is the same. The style name itself is copied unchanged.
        clonedStyle.GUID = BELVETECUtilities.GenerateGUID()
        clonedStyle.styleName = Me.styleName
        clonedStyle.propertyListName = Me.propertyListName
        clonedStyle.blockName = Me.blockName
        clonedStyle.blockFileName = Me.blockFileName
        clonedStyle.layerName = Me.layerName
        clonedStyle.createBlock = Me.createBlock
        clonedStyle.createCADPoint = Me.createCADPoint
        clonedStyle.fixedSize = Me.fixedSize
        clonedStyle.viewportRotate = Me.viewportRotate
        clonedStyle.viewportScale = Me.viewportScale

        ' New property and mapping objects are built, so editing the clone's lists leaves the
        ' source's entries untouched.
        clonedStyle.propertyList.Clear()
        For Each prop In Me.propertyList
            Dim newProp As New BELVETECCogoPointTypes.pointProperty(prop.propertyName, prop.defaultValue, prop.precision, prop.applyUpperCase,
                                             prop.scaleFactor, prop.propertyAddition, prop.propertySubtraction,
                                             prop.propertyMultiplification, prop.propertyPrefix, prop.propertySuffix,
                                                        prop.posSign, prop.negSign, prop.propertyName)
            clonedStyle.propertyList.Add(newProp)
        Next

        clonedStyle.blockAttributesMatch.Clear()
        For Each blck In Me.blockAttributesMatch
            Dim newBlck As New BELVETECCogoPointTypes.blockAttributeProperty(blck.attributeName, blck.propertyName)
            clonedStyle.blockAttributesMatch.Add(newBlck)
        Next

        Return clonedStyle
    End Function
    ''' <summary>
    ''' Returns the first property with this exact, case-sensitive name, or Nothing when none
    ''' matches.
    ''' </summary>
    Public Function returnProperty(ByVal propertyName As String) As BELVETECCogoPointTypes.pointProperty

        For Each prop In Me.propertyList
            If prop.propertyName = propertyName Then
                Return prop
            End If
        Next
    End Function
    Public Function doesPropertyExists(ByVal propertyName As String) As Boolean

        For Each prop In Me.propertyList
            If prop.propertyName = propertyName Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns Nothing when no property has this name.
    ''' </summary>
    Public Function returnPropertyValue(ByVal propertyName As String) As String

        For Each prop In Me.propertyList
            If prop.propertyName = propertyName Then
                Return prop.value
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns the property mapped to the first matching attribute, or Nothing when none matches.
    ''' </summary>
    Public Function returnPropertyName(ByVal attributeName As String) As String
        For Each blck In Me.blockAttributesMatch
            If blck.attributeName = attributeName Then
                Return blck.propertyName
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns Nothing when the attribute has no mapping or the mapped property is not in
    ''' propertyList.
    ''' </summary>
    Public Function returnFormattedString(ByVal attributeName As String, Optional ByVal usePropertyName As Boolean = False) As String


        Dim labelexist As Boolean = False
        For Each prop In Me.propertyList
            If prop.propertyName = "SegmentLabel" Then labelexist = True
        Next

        Dim workingPropertyName As String
        Dim bolIsCode As Boolean = False
        If Not usePropertyName Then
            ' There is no Exit For here. If several mappings share this attribute name, the last
            ' one sets the property name, and any one of them mapping to Code sets bolIsCode.
            For Each blck In Me.blockAttributesMatch
                If blck.attributeName = attributeName Then
                    workingPropertyName = blck.propertyName
                    If workingPropertyName = "Code" Then bolIsCode = True

                End If
            Next
        Else
            workingPropertyName = attributeName
        End If

        ' When the style has a SegmentLabel property and the attribute maps to Code,
        ' SegmentLabel's formatting is used instead. This swap happens only for lookups by
        ' attribute name, never when usePropertyName is True.
        If labelexist And bolIsCode Then If Not usePropertyName Then workingPropertyName = "SegmentLabel"

        For Each prop In Me.propertyList
            If prop.propertyName = workingPropertyName Then
                ' use the formatted value implemented by the pointProperty.
                prop.curPointStyle = Me
                returnFormattedString = prop.returnFormatted
                Exit For

            End If
        Next
    End Function
    Public Sub setToForm(ByRef curForm As AJEBfrmPointStyle)

        Try
            curForm.txtName.Text = styleName

            curForm.cboLayers.Text = layerName

            curForm.chkCADPoint.Checked = createCADPoint
            curForm.chkCreateBlock.Checked = createBlock
            curForm.lblBlockFilename.Text = blockFileName
            curForm.chkUseWorkingFolder.Checked = BELVETECCogoPointStyleManager.useWorkingFolder
            curForm.lblWorkingFolder.Text = BELVETECCogoPointStyleManager.workingFolderPath

            curForm.chkFixedSize.Checked = fixedSize

            curForm.chkViewportRotate.Checked = viewportRotate
            curForm.chkViewportScale.Checked = viewportScale

            ' This uses the same colon rule as setFromForm: a path containing a colon selects the
            ' external block option.
            If blockFileName.Contains(":") Then
                curForm.rdoBlockFromDWG.Checked = False
                curForm.rdoExternalBlock.Checked = True
            Else
                curForm.rdoBlockFromDWG.Checked = True
                curForm.rdoExternalBlock.Checked = False
            End If

        Catch ex As Exception
            debugPrintException(ex)
        End Try
        curForm.chkCreateBlock.Checked = True


    End Sub
    Public Sub setFromForm(ByVal curForm As AJEBfrmPointStyle)

        Try

            ' These are shared manager settings, so saving any one style changes them for every
            ' style.
            BELVETECCogoPointStyleManager.useWorkingFolder = curForm.chkUseWorkingFolder.Checked
            BELVETECCogoPointStyleManager.workingFolderPath = curForm.lblWorkingFolder.Text

            styleName = curForm.txtName.Text
            layerName = curForm.cboLayers.Text

            createCADPoint = curForm.chkCADPoint.Checked
            createBlock = curForm.chkCreateBlock.Checked

            blockFileName = curForm.lblBlockFilename.Text

            ' A colon in blockFileName marks an external block file. For example,
            ' "C:\Blocks\Tree.dwg" with name "Tree" gives block "Tree_cogoPoint", the name the
            ' manager's readers insert. Otherwise the label holds the block picked in the drawing.
            If Not blockFileName.Contains(":") Then
                blockName = blockFileName
            Else
                blockName = curForm.txtName.Text & "_cogoPoint"
            End If

            fixedSize = curForm.chkFixedSize.Checked


            viewportRotate = curForm.chkViewportRotate.Checked
            viewportScale = curForm.chkViewportScale.Checked

        Catch ex As Exception

        End Try

    End Sub
End Class
