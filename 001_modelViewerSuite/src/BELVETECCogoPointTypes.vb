' Holds the settings model for COGO point types: a coordinate reprojection helper built on
' DotSpatial, small name-pairing records, and pointProperty, which turns a stored value into
' display text. pointProperty.returnFormatted takes the raw or default value and may combine it
' with other properties read through curPointStyle. It then scales, rounds, signs and wraps the
' value in prefix and suffix. The two StringConverter classes supply the fixed drop-down choices a
' PropertyGrid shows for precision and for the property-arithmetic fields. The shared
' tempPropertyList must be filled before those drop-downs open, since BELVETECPropertyList reads
' it on each request.
Imports System.IO

Imports System.ComponentModel
Imports DotSpatial.Projections
Imports System.CodeDom
Imports ardLibraries.modPublics
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.modCurves
Imports System.Math
Imports System.Collections.Generic
Imports System.Reflection.Emit
Imports Eyeshot.Blocks
Imports LANTERIX.AcadAPI
Imports ardLibraries


Public Class BELVETECCogoPointTypes
    ''' <summary>
    ''' Shared by every instance; BELVETECPropertyList copies whatever it holds at the moment the
    ''' drop-down is built, after its leading "None" entry.
    ''' </summary>
    Public Shared tempPropertyList As New List(Of String)


    ''' <summary>
    ''' Converts point coordinates from a source projection to a target projection, each picked by
    ''' category name and system name from DotSpatial's projected systems.
    ''' </summary>
    Class transformationSettings
        Dim dataProjection As DotSpatial.Projections.ProjectionInfo
        Dim projectProjection As DotSpatial.Projections.ProjectionInfo

        Public Sub New(cat1 As String, system1 As String, cat2 As String, system2 As String)
            ' Grid shift files are looked for in a "GridShift" folder under the common folder;
            ' when it is absent the projections are still built, just without external grids.
            Dim Fn As String = zdat.filePaths.commonFolder & "GridShift"
            Dim allSystems As New DotSpatial.Projections.ProjectedSystems
            If Directory.Exists(Fn) Then
                DotSpatial.Projections.GridShift.InitializeExternalGrids(Fn, False)
                ' Turning this off stops DotSpatial throwing when a datum shift needs a grid file
                ' that was not loaded.
                DotSpatial.Projections.GridShift.ThrowGridShiftMissingExceptions = False
            End If
            dataProjection = allSystems.GetCategory(cat1).GetProjection(system1)
            projectProjection = allSystems.GetCategory(cat2).GetProjection(system2)
        End Sub
        ''' <summary>
        ''' Works on one point at a time: X and Y go into a two-slot array, which DotSpatial
        ''' rewrites in place, and the results are copied back into the ByRef point.
        ''' </summary>
        Sub reProjectPoints(ByRef curPoint As ardLibraries.BELVETECGeom.point)
            Dim temp(1) As Double
            ' Single-slot height array left at zero, so the transform treats the point as having
            ' zero elevation.
            Dim temp2(0) As Double
            temp(0) = curPoint.X
            temp(1) = curPoint.Y
            ' Start index 0 and count 1 make DotSpatial convert exactly the one X,Y pair in temp.
            Reproject.ReprojectPoints(temp, temp2, dataProjection, projectProjection, 0, 1)
            curPoint.X = temp(0)
            curPoint.Y = temp(1)

        End Sub

    End Class
    Class propertyValue
        Public propertyName As String
        Public value As String
        Public Sub New(ByVal propertyName As String, ByVal value As String)
            Me.propertyName = propertyName
            Me.value = value
        End Sub
    End Class
    Class fileColumnProperty
        Public columnName As String
        Public propertyName As String
        Public Sub New(ByVal columnName As String, ByVal propertyName As String)
            Me.columnName = columnName
            Me.propertyName = propertyName
        End Sub
    End Class
    Class blockAttributeProperty
        Public attributeName As String
        Public propertyName As String
        Public Sub New(ByVal attributeName As String, ByVal propertyName As String)
            Me.attributeName = attributeName
            Me.propertyName = propertyName
        End Sub
    End Class

    ''' <summary>
    ''' A single named attribute of a point together with its formatting rules. Only the attributed
    ''' Public Property members appear in a PropertyGrid; the plain public fields are set in code.
    ''' </summary>
    Class pointProperty
        <Browsable(True), System.ComponentModel.DisplayName("DisplayName"), Category("Parameters"), Description("Display name. Note: Blank to hide from all outputs.")>
        Public Property displayName As String
        ''' <summary>
        ''' Must be assigned before returnFormatted can fetch the values named by propertyAddition,
        ''' propertySubtraction and propertyMultiplification; while it is Nothing those steps are
        ''' skipped.
        ''' </summary>
        Public curPointStyle As BELVETECCogoPointStyle
        <Browsable(True), System.ComponentModel.DisplayName("Value"), Category("Parameters"), Description("The current value applied (on object). This is a calculated value, which is controlled by the software.")>
        Public Property value As String
        <Browsable(True), System.ComponentModel.DisplayName("Default Value"), Category("Parameters"), Description("The default value for the property, which is applied when the COGO Point is created.")>
        Public Property defaultValue As String
        <TypeConverter(GetType(BELVETECPrecisionList)), Browsable(True), System.ComponentModel.DisplayName("Precision"), Category("Parameters"), Description("Specify how numeric value is formatted.")>
        Public Property precision As String = ".0001"
        <Browsable(True), System.ComponentModel.DisplayName("Apply Upper Case"), Category("Parameters"), Description("Is string value displayed in upper case always.")>
        Public Property applyUpperCase As Boolean = False
        <Browsable(True), System.ComponentModel.DisplayName("Scale Factor"), Category("Parameters"), Description("Set multiplication factor to the numeric value.")>
        Public Property scaleFactor As Double
        Public formattedValue As String
        Public originalValue As String

        Public propertyName As String
        <Browsable(True), System.ComponentModel.DisplayName("Prefix"), Category("Parameters"), Description("Prefix applied to property when displayed.")>
        Public Property propertyPrefix As String
        <Browsable(True), System.ComponentModel.DisplayName("Suffix"), Category("Parameters"), Description("Suffix applied to property when displayed.")>
        Public Property propertySuffix As String
        <Browsable(True), System.ComponentModel.DisplayName("Positive Sign"), Category("Parameters"), Description("Sign displayed if numeric value is positive.")>
        Public Property posSign As String
        <Browsable(True), System.ComponentModel.DisplayName("Negative Sign"), Category("Parameters"), Description("Sign displayed if numeric value is negative.")>
        Public Property negSign As String
        <TypeConverter(GetType(BELVETECPropertyList)), Browsable(True), System.ComponentModel.DisplayName("Property Addition"), Category("Parameters"), Description("Specify another property to add to this property.")>
        Public Property propertyAddition As String
        <TypeConverter(GetType(BELVETECPropertyList)), Browsable(True), System.ComponentModel.DisplayName("Property Subtraction"), Category("Parameters"), Description("Specify another property to subtract to this property.")>
        Public Property propertySubtraction As String
        <TypeConverter(GetType(BELVETECPropertyList)), Browsable(True), System.ComponentModel.DisplayName("Property Multiply"), Category("Parameters"), Description("Specify another property to multiply this property by.")>
        Public Property propertyMultiplification As String

        ''' <summary>
        ''' Leaves precision at ".0001", applyUpperCase False, scaleFactor 0 and all strings
        ''' Nothing.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Sub New(ByVal propertyName As String, defaultValue As String, precision As String, applyUpperCase As Boolean, scaleFactor As Double, propertyAddition As String, propertySubtraction As String, propertyMultiplification As String, propertyPrefix As String, propertySuffix As String, posSign As String, negSign As String, value As String, originalValue As String, formattedValue As String, displayName As String)
            Me.propertyName = propertyName
            Me.defaultValue = defaultValue
            Me.precision = precision
            Me.applyUpperCase = applyUpperCase
            Me.scaleFactor = scaleFactor
            Me.propertyAddition = propertyAddition
            Me.propertySubtraction = propertySubtraction
            Me.propertyMultiplification = propertyMultiplification
            Me.propertyPrefix = propertyPrefix
            Me.propertySuffix = propertySuffix
            Me.posSign = posSign
            Me.negSign = negSign
            Me.value = value
            Me.originalValue = originalValue
            Me.formattedValue = formattedValue
            Me.displayName = displayName
        End Sub
        ''' <summary>
        ''' Same as the full constructor but leaves value, originalValue and formattedValue as
        ''' Nothing, so returnFormatted falls back to defaultValue.
        ''' </summary>
        Public Sub New(ByVal propertyName As String, defaultValue As String, precision As String, applyUpperCase As Boolean, scaleFactor As Double, propertyAddition As String, propertySubtraction As String, propertyMultiplification As String, propertyPrefix As String, propertySuffix As String, posSign As String, negSign As String, displayName As String)
            Me.propertyName = propertyName
            Me.defaultValue = defaultValue
            Me.precision = precision
            Me.applyUpperCase = applyUpperCase
            Me.scaleFactor = scaleFactor
            Me.propertyAddition = propertyAddition
            Me.propertySubtraction = propertySubtraction
            Me.propertyMultiplification = propertyMultiplification
            Me.propertyPrefix = propertyPrefix
            Me.propertySuffix = propertySuffix
            Me.posSign = posSign
            Me.negSign = negSign
            Me.displayName = displayName
        End Sub
        ''' <summary>
        ''' Copies every field except curPointStyle, so the copy skips cross-property arithmetic
        ''' until a style is attached.
        ''' </summary>
        Public Function clone() As BELVETECCogoPointTypes.pointProperty
            Dim outProperty As New BELVETECCogoPointTypes.pointProperty
            outProperty.propertyName = Me.propertyName
            outProperty.defaultValue = Me.defaultValue
            outProperty.precision = Me.precision
            outProperty.applyUpperCase = Me.applyUpperCase
            outProperty.scaleFactor = Me.scaleFactor
            outProperty.propertyAddition = Me.propertyAddition
            outProperty.propertySubtraction = Me.propertySubtraction
            outProperty.propertyMultiplification = Me.propertyMultiplification
            outProperty.propertyPrefix = Me.propertyPrefix
            outProperty.propertySuffix = Me.propertySuffix
            outProperty.posSign = Me.posSign
            outProperty.negSign = Me.negSign
            outProperty.value = Me.value
            outProperty.formattedValue = Me.formattedValue
            outProperty.originalValue = Me.originalValue
            outProperty.displayName = Me.displayName
            Return outProperty
        End Function
        ''' <summary>
        ''' Any precision string other than the seven listed makes this return Nothing, so precision
        ''' must be one of the BELVETECPrecisionList values. Example: 3.14159 at ".01" gives "3.14".
        ''' </summary>
        Function formatNumberBELVETEC(ByVal curValue As Double, ByVal precision As String) As String
            If precision = "1" Then Return curValue.ToString("0")
            If precision = ".1" Then Return curValue.ToString("0.0")
            If precision = ".01" Then Return curValue.ToString("0.00")
            If precision = ".001" Then Return curValue.ToString("0.000")
            If precision = ".0001" Then Return curValue.ToString("0.0000")
            If precision = ".00001" Then Return curValue.ToString("0.00000")
            If precision = ".000001" Then Return curValue.ToString("0.000000")
        End Function

        ''' <summary>
        ''' Builds the display text and also stores it in formattedValue. Order matters: the other
        ''' properties are combined first, then the result is scaled and rounded, then sign, upper
        ''' case and chainage handling are applied, and prefix and suffix come last.
        ''' </summary>
        Function returnFormatted() As String
            Dim isNegative As Boolean = False
            Dim isZero As Boolean = False
            Dim outValue As String = value
            ' An empty value falls back to defaultValue; if both are empty the later numeric steps
            ' see an empty string.
            If defaultValue <> "" And outValue = "" Then outValue = defaultValue

            ' "Code" is never combined with other properties, scaled or rounded, so code text
            ' passes through as typed.
            If Not Me.curPointStyle Is Nothing And propertyName <> "Code" Then
                If Me.propertyAddition <> "" And Me.propertyAddition <> "None" Then
                    Dim addVal As String = Me.curPointStyle.returnPropertyValue(Me.propertyAddition)
                    ' The other property is rounded to this property's precision before adding: at
                    ' ".01", an addVal of 1.005 becomes "1.00" or "1.01" depending on how .NET
                    ' rounds the double, and that text is what gets summed.
                    If IsNumeric(addVal) Then addVal = Me.formatNumberBELVETEC(addVal, Me.precision)
                    If IsNumeric(addVal) And IsNumeric(outValue) Then
                        outValue = CDbl(outValue) + CDbl(addVal)
                    Else
                        ' If either side is not numeric, the two are joined as text; "MH" with an
                        ' addVal of "12" gives "MH12".
                        outValue = outValue & addVal
                    End If
                End If
                If propertySubtraction <> "" And propertySubtraction <> "None" Then
                    Dim subVal As String = Me.curPointStyle.returnPropertyValue(Me.propertySubtraction)
                    ' Unlike addition, subtraction and multiplication do nothing unless both sides
                    ' are numeric.
                    If IsNumeric(subVal) And IsNumeric(outValue) Then
                        outValue = outValue - subVal
                    End If
                End If
                If propertyMultiplification <> "" And propertyMultiplification <> "None" Then
                    Dim propVal As String = Me.curPointStyle.returnPropertyValue(Me.propertyMultiplification)
                    If IsNumeric(propVal) And IsNumeric(outValue) Then
                        outValue = outValue * propVal
                    End If
                End If

            End If

            ' The check is on Me.value, not outValue, so a property whose value is empty but whose
            ' defaultValue is numeric skips scaling, rounding and signs. Example: value "12.5",
            ' scaleFactor 2 gives 25.
            If IsNumeric(Me.value) And propertyName <> "Code" Then
                Dim curValue As Double = outValue * scaleFactor
                outValue = curValue
            End If
            ' Sign and zero are read after scaling, so they describe the value that will be shown.
            If IsNumeric(Me.value) And propertyName <> "Code" Then
                If outValue < 0 Then
                    isNegative = True
                End If
                If outValue = 0 Then
                    isZero = True
                End If
            End If
            If IsNumeric(Me.value) And propertyName <> "Code" Then
                ' When a sign string is set, only the magnitude is rounded here; the chosen sign
                ' is added below. Example: -3.14159 at ".01" gives "3.14".
                If Me.negSign <> "" Or Me.posSign <> "" Then
                    outValue = formatNumberBELVETEC(Math.Abs(CDbl(outValue)), Me.precision)
                Else
                    outValue = formatNumberBELVETEC(outValue, Me.precision)
                End If
            End If
            ' And binds tighter than Or, so this reads negSign <> "" Or (posSign <> "" And
            ' propertyName <> "Code"); the inner IsNumeric check still decides whether a signed
            ' result is returned.
            If Me.negSign <> "" Or Me.posSign <> "" And propertyName <> "Code" Then
                If IsNumeric(Me.value) Then
                    If isNegative Then
                        ' With prefix "EL=", negSign "-" and the "3.14" above, this returns
                        ' "EL=-3.14"; the chainage step below is not reached on these paths.
                        formattedValue = Me.propertyPrefix & Me.negSign & outValue & Me.propertySuffix
                        Return formattedValue
                    ElseIf isZero Then
                        ' A zero value gets neither sign, giving text such as "EL=0.00".
                        formattedValue = Me.propertyPrefix & outValue & Me.propertySuffix
                        Return formattedValue
                    Else
                        formattedValue = Me.propertyPrefix & Me.posSign & outValue & Me.propertySuffix
                        Return formattedValue
                    End If
                End If
            End If
            ' Upper case is applied only to text that does not parse as a number.
            If Not IsNumeric(outValue) And applyUpperCase Then
                outValue = outValue.ToUpper
            End If
            If Me.propertyName = "Chainage" Or Me.propertyName = "Station" Then
                ' The decimal count comes from the precision string's length minus one: ".01" has
                ' 3 characters, giving 2 decimals, while "1" gives 0.
                outValue = makeChString(outValue, zdat.myDefaults.txtSCHFAnnoP, zdat.myDefaults.txtSCHFAnnoS, zdat.myDefaults.txtSCHFAnnoSym, precision.Count - 1, "0", "0")
            End If
            ' Reached for non-numeric values and for numeric ones with no sign strings set.
            formattedValue = Me.propertyPrefix & outValue & Me.propertySuffix
            Return formattedValue
        End Function
    End Class
    ''' <summary>
    ''' Makes the Precision field a drop-down limited to the listed strings, so a PropertyGrid
    ''' cannot store a value that formatNumberBELVETEC does not handle.
    ''' </summary>
    Public Class BELVETECPrecisionList
        Inherits StringConverter

        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return New StandardValuesCollection(setupList)
        End Function

        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' These strings must match the cases in formatNumberBELVETEC exactly; the list is
        ''' exclusive, so the editor offers no other value.
        ''' </summary>
        Public Function setupList() As IList
            Dim temp As New Collection
            temp.Add("1")
            temp.Add(".1")
            temp.Add(".01")
            temp.Add(".001")
            temp.Add(".0001")
            temp.Add(".00001")
            temp.Add(".000001")
            Return temp
        End Function

    End Class
    ''' <summary>
    ''' Gives the addition, subtraction and multiplication fields an exclusive drop-down of property
    ''' names.
    ''' </summary>
    Public Class BELVETECPropertyList
        Inherits StringConverter

        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return New StandardValuesCollection(setupList)
        End Function

        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' "None" always comes first; returnFormatted treats "None" like an empty string and skips
        ''' that operation.
        ''' </summary>
        Public Function setupList() As IList
            Dim temp As New Collection
            temp.Add("None")
            For Each curString In tempPropertyList
                temp.Add(curString)
            Next
            Return temp
        End Function
    End Class


    Public Shared coreProperties As New List(Of String)
End Class
