''' <summary>
''' Holds the display options for a sectional volumes grid view and saves them to a plain text file
''' of key=value lines. SaveSettings writes every property on its own line. Numbers and booleans use
''' their default string form, and colors are written as signed ARGB integers. LoadSettings reads
''' such a file back, matching each key by exact name and parsing its value into the matching
''' property. Keys the file lacks leave their property as it was, so the initializer defaults act as
''' fallbacks. The key strings in both methods must stay identical, or the renamed entry is silently
''' ignored on load.
''' </summary>
Public Class BELVETECSectionalVolumesGridViewSettings
    Public Property GridRows As Integer = 10
    Public Property GridColumns As Integer = 1000
    Public Property VerticalExaggeration As Double = 2
    Public Property XSpacing As Double = 10 'how much to add to the x value of the columns after each iteration
    Public Property YSpacing As Double = 10 'how much to add to the y value of the rows after each iteration
    Public Property PaddingDistance As Double = 10
    Public Property ShowPolygons As Boolean = True
    Public Property ShowSubgradeLine As Boolean = True
    Public Property ShowDesignLine As Boolean = True
    Public Property ShowDesignCodes As Boolean = True
    Public Property ShowMaterialsTable As Boolean = True
    Public Property ShowCutFillTable As Boolean = True
    Public Property ShowMaterials As Boolean = True
    Public Property ChainageTextSize As Double = 1
    Public Property ChainagePadding As Double = 5
    ''' <summary>
    ''' Prefix and suffix are saved verbatim. A value containing "=" such as "CH=" is written as
    ''' "ChainagePrefix=CH=", which splits into three parts on load and is skipped, leaving the old
    ''' value in place.
    ''' </summary>
    Public Property ChainagePrefix As String = ""
    Public Property ChainageSuffix As String = ""
    Public Property MaterialsTableTextSize As Double = 0.4
    Public Property CutFillTableTextSize As Double = 0.4

    Public Property MaterialsTableXOffset As Double = 5
    Public Property MaterialsTableYOffset As Double = 5
    Public Property CutFillTableXOffset As Double = 5
    Public Property CutFillTableYOffset As Double = 5

    ''' <summary>
    ''' Colors are saved as ARGB integers, so a loaded color is unnamed. It matches Color.Orange by
    ''' ToArgb but not by Equals, because Equals also compares the name.
    ''' </summary>
    Public Property DesignLineColor As Color = Color.Orange
    Public Property SubgradeLineColor As Color = Color.Pink
    Public Property PolygonCutColor As Color = Color.Red
    Public Property PolygonFillColor As Color = Color.Blue
    Public Property ChainageTextColor As Color = Color.White
    Public Property TablesColor As Color = Color.White
    Public Property StrippingColor As Color = Color.SandyBrown

    Public Sub SaveSettings(filePath As String)
        ' Opening the writer creates the file or overwrites it completely. Line order carries no
        ' meaning, since LoadSettings dispatches on the key alone.
        Using writer As New IO.StreamWriter(filePath)
            writer.WriteLine($"GridRows={GridRows}")
            writer.WriteLine($"GridColumns={GridColumns}")
            ' Doubles are formatted with the current culture and parsed back with the current
            ' culture. A file written where the decimal separator is a comma ("2,5") must be read
            ' under a culture with the same separator to give 2.5.
            writer.WriteLine($"VerticalExaggeration={VerticalExaggeration}")
            writer.WriteLine($"XSpacing={XSpacing}")
            writer.WriteLine($"YSpacing={YSpacing}")
            writer.WriteLine($"PaddingDistance={PaddingDistance}")
            ' Booleans are written as "True" or "False", which Boolean.Parse accepts when loading.
            writer.WriteLine($"ShowPolygons={ShowPolygons}")
            writer.WriteLine($"ShowSubgradeLine={ShowSubgradeLine}")
            writer.WriteLine($"ShowDesignLine={ShowDesignLine}")
            writer.WriteLine($"ShowDesignCodes={ShowDesignCodes}")
            writer.WriteLine($"ShowMaterialsTable={ShowMaterialsTable}")
            writer.WriteLine($"ShowCutFillTable={ShowCutFillTable}")
            writer.WriteLine($"ShowMaterials={ShowMaterials}")
            writer.WriteLine($"ChainageTextSize={ChainageTextSize}")
            writer.WriteLine($"ChainagePadding={ChainagePadding}")
            writer.WriteLine($"ChainagePrefix={ChainagePrefix}")
            writer.WriteLine($"ChainageSuffix={ChainageSuffix}")
            writer.WriteLine($"MaterialsTableTextSize={MaterialsTableTextSize}")
            writer.WriteLine($"CutFillTableTextSize={CutFillTableTextSize}")

            writer.WriteLine($"MaterialsTableXOffset={MaterialsTableXOffset}")
            writer.WriteLine($"MaterialsTableYOffset={MaterialsTableYOffset}")
            writer.WriteLine($"CutFillTableXOffset={CutFillTableXOffset}")
            writer.WriteLine($"CutFillTableYOffset={CutFillTableYOffset}")

            ' ToArgb packs alpha, red, green and blue into a signed 32-bit value. Opaque white
            ' (the TablesColor default) is written as -1, and Integer.Parse accepts the minus
            ' sign.
            writer.WriteLine($"DesignLineColor={DesignLineColor.ToArgb}")
            writer.WriteLine($"SubgradeLineColor={SubgradeLineColor.ToArgb}")
            writer.WriteLine($"PolygonCutColor={PolygonCutColor.ToArgb}")
            writer.WriteLine($"PolygonFillColor={PolygonFillColor.ToArgb}")
            writer.WriteLine($"ChainageTextColor={ChainageTextColor.ToArgb}")
            writer.WriteLine($"TablesColor={TablesColor.ToArgb}")
            writer.WriteLine($"StrippingColor={StrippingColor.ToArgb}")
        End Using
    End Sub

    Public Sub LoadSettings(filePath As String)
        ' A missing file is not an error. Every property simply keeps its current value.
        If Not IO.File.Exists(filePath) Then Exit Sub
        Using reader As New IO.StreamReader(filePath)
            While Not reader.EndOfStream
                Dim line As String = reader.ReadLine()
                ' Split cuts at every "=", so only lines with exactly one "=" are applied. Blank
                ' lines and lines with extra "=" characters are skipped without notice.
                Dim parts() As String = line.Split("="c)
                If parts.Length = 2 Then
                    ' Key matching is case-sensitive, and unknown keys fall through with no
                    ' effect. If a key appears twice, the later line wins because each match
                    ' overwrites the property.
                    Select Case parts(0)
                        Case "GridRows"
                            ' A value that fails to parse throws FormatException or
                            ' OverflowException, which ends the load partway through. Properties
                            ' assigned by earlier lines keep their new values, and the Using block
                            ' still closes the reader.
                            GridRows = Integer.Parse(parts(1))

                        Case "GridColumns"
                            GridColumns = Integer.Parse(parts(1))

                        Case "VerticalExaggeration"
                            VerticalExaggeration = Double.Parse(parts(1))

                        Case "XSpacing"
                            XSpacing = Double.Parse(parts(1))

                        Case "YSpacing"
                            YSpacing = Double.Parse(parts(1))

                        Case "PaddingDistance"
                            PaddingDistance = Double.Parse(parts(1))

                        Case "ShowPolygons"
                            ShowPolygons = Boolean.Parse(parts(1))

                        Case "ShowSubgradeLine"
                            ShowSubgradeLine = Boolean.Parse(parts(1))

                        Case "ShowDesignLine"
                            ShowDesignLine = Boolean.Parse(parts(1))

                        Case "ShowDesignCodes"
                            ShowDesignCodes = Boolean.Parse(parts(1))

                        Case "ShowMaterialsTable"
                            ShowMaterialsTable = Boolean.Parse(parts(1))

                        Case "ShowCutFillTable"
                            ShowCutFillTable = Boolean.Parse(parts(1))

                        Case "ShowMaterials"
                            ShowMaterials = Boolean.Parse(parts(1))

                        Case "ChainageTextSize"
                            ChainageTextSize = Double.Parse(parts(1))

                        Case "ChainagePadding"
                            ChainagePadding = Double.Parse(parts(1))

                        Case "ChainagePrefix"
                            ' The text is taken as-is with no trimming. "ChainagePrefix=" splits
                            ' into two parts with an empty second part, so an empty prefix
                            ' round-trips correctly.
                            ChainagePrefix = parts(1)

                        Case "ChainageSuffix"
                            ChainageSuffix = parts(1)

                        Case "MaterialsTableTextSize"
                            MaterialsTableTextSize = Double.Parse(parts(1))

                        Case "CutFillTableTextSize"
                            CutFillTableTextSize = Double.Parse(parts(1))

                        Case "MaterialsTableXOffset"
                            MaterialsTableXOffset = Double.Parse(parts(1))

                        Case "MaterialsTableYOffset"
                            MaterialsTableYOffset = Double.Parse(parts(1))

                        Case "CutFillTableXOffset"
                            CutFillTableXOffset = Double.Parse(parts(1))

                        Case "CutFillTableYOffset"
                            CutFillTableYOffset = Double.Parse(parts(1))

                        Case "DesignLineColor"
                            ' FromArgb with a single integer restores alpha as well as the RGB
                            ' channels, so transparency survives a save and load.
                            DesignLineColor = Color.FromArgb(Integer.Parse(parts(1)))

                        Case "SubgradeLineColor"
                            SubgradeLineColor = Color.FromArgb(Integer.Parse(parts(1)))

                        Case "PolygonCutColor"
                            PolygonCutColor = Color.FromArgb(Integer.Parse(parts(1)))

                        Case "PolygonFillColor"
                            PolygonFillColor = Color.FromArgb(Integer.Parse(parts(1)))

                        Case "ChainageTextColor"
                            ChainageTextColor = Color.FromArgb(Integer.Parse(parts(1)))

                        Case "TablesColor"
                            TablesColor = Color.FromArgb(Integer.Parse(parts(1)))

                        Case "StrippingColor"
                            StrippingColor = Color.FromArgb(Integer.Parse(parts(1)))

                    End Select
                End If
            End While
        End Using
    End Sub
End Class
