' Stand-in of the maker's library ardLibraries: modStandardRoutines (error log, file-name helpers, GUID test)
' and moduleGetTxt (the program's numbered texts).
Imports System.IO

Namespace ardLibraries

    Public Module modStandardRoutines
        ''' <summary>The DPI scale the forms were laid out for (set from AJEBDPIScaling.DPIScale).</summary>
        Public DPIScalingValue As Double = 1

        ''' <summary>Writes the exception to the debug output and appends it to errors.log in the data folder.</summary>
        Public Sub debugPrintException(ex As Exception)
            If ex Is Nothing Then Return
            Diagnostics.Debug.WriteLine(ex.ToString())
            Try
                File.AppendAllText(modPublics.zdat.filePaths.datafolder & "errors.log", DateTime.Now.ToString("s") & " " & ex.ToString() & Environment.NewLine)
            Catch ioEx As IOException
            End Try
        End Sub

        ''' <summary>The folder name with a separator at its end.</summary>
        Public Function pbFixed(folder As String) As String
            If folder Is Nothing Then Return ""
            If folder.EndsWith("\") OrElse folder.EndsWith("/") Then Return folder
            Return folder & Path.DirectorySeparatorChar
        End Function

        Public Function PBFileExists(fileName As String) As Boolean
            Return File.Exists(fileName)
        End Function

        Public Function isGUID(text As String) As Boolean
            Dim g As Guid
            Return text IsNot Nothing AndAlso Guid.TryParse(text.Trim, g)
        End Function

        ''' <summary>Splits a file's path: parentFolder (its folder, with a separator), fileName (its name without
        ''' the extension) and childFolder (the name of the folder that holds it).</summary>
        Public Sub breakFileName(fullName As String, ByRef parentFolder As String, ByRef fileName As String, ByRef childFolder As String)
            Dim p = fullName.Replace("\"c, "/"c)
            Dim i = p.LastIndexOf("/"c)
            parentFolder = If(i < 0, "", fullName.Substring(0, i + 1))
            fileName = Path.GetFileNameWithoutExtension(p.Substring(i + 1))
            Dim folder = p.Substring(0, Math.Max(i, 0))
            childFolder = folder.Substring(folder.LastIndexOf("/"c) + 1)
        End Sub
    End Module

    Public Module moduleGetTxt
        Private texts As Dictionary(Of Integer, String)
        ''' <summary>Text number id of Text\&lt;language&gt;.txt in the common folder (lines id=text); else fallback.</summary>
        Public Function GETTEXT(id As Integer, fallback As String) As String
            If texts Is Nothing Then
                texts = New Dictionary(Of Integer, String)
                Dim f = Path.Combine(modPublics.zdat.filePaths.commonFolder & "Text", Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName & ".txt")
                If File.Exists(f) Then
                    For Each ln In File.ReadAllLines(f)
                        Dim k = ln.IndexOf("="c), n As Integer
                        If k > 0 AndAlso Integer.TryParse(ln.Substring(0, k), n) Then texts(n) = ln.Substring(k + 1)
                    Next
                End If
            End If
            Dim t As String = Nothing
            Return If(texts.TryGetValue(id, t), t, fallback)
        End Function
    End Module

    Partial Public Module modStandardRoutines
        ''' <summary>A number typed by the user (either decimal separator); 0 when it is not one.</summary>
        Public Function myUVal(text As String) As Double
            Dim v As Double
            Return If(Double.TryParse(If(text, "").Trim.Replace(","c, "."c), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v), v, 0)
        End Function
        Public Function fDegToRadians(degrees As Double) As Double
            Return degrees * Math.PI / 180
        End Function
    End Module

    Public Module modCurves
        ''' <summary>A chainage as annotated: prefix, the value to decimals places split by symbol into thousands and
        ''' the rest ("1+234.500"; no split without a symbol), suffix. minDigits pads the part before the symbol.</summary>
        Public Function makeChString(value As String, prefix As String, suffix As String, symbol As String, decimals As Integer, minDigits As String, unused As String) As String
            Dim v = modStandardRoutines.myUVal(value), sign = If(v < 0, "-", "")
            v = Math.Abs(Math.Round(v, Math.Max(decimals, 0)))
            Dim fmt = "0" & If(decimals > 0, "." & New String("0"c, decimals), "")
            Dim body As String
            If String.IsNullOrEmpty(symbol) Then
                body = v.ToString(fmt, Globalization.CultureInfo.InvariantCulture)
            Else
                Dim thousands = Math.Floor(v / 1000)
                body = thousands.ToString(New String("0"c, Math.Max(1, CInt(modStandardRoutines.myUVal(minDigits)))), Globalization.CultureInfo.InvariantCulture) & symbol & (v - thousands * 1000).ToString("000" & fmt.Substring(1), Globalization.CultureInfo.InvariantCulture)
            End If
            Return prefix & sign & body & suffix
        End Function
        ''' <summary>Radius of the circle through three plan points; 0 when they lie on a line.</summary>
        Public Function circumRadius(a As BELVETECGeom.point, b As BELVETECGeom.point, c As BELVETECGeom.point) As Double
            Dim ab = BELVETECGeom.PointHelper.Distance2D(a, b), bc = BELVETECGeom.PointHelper.Distance2D(b, c), ca = BELVETECGeom.PointHelper.Distance2D(c, a)
            Dim cross = Math.Abs((b.X - a.X) * (c.Y - a.Y) - (b.Y - a.Y) * (c.X - a.X))
            If cross < 0.000000001 Then Return 0
            Return ab * bc * ca / (2 * cross)
        End Function
    End Module

End Namespace
