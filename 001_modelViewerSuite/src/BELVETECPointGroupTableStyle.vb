' Holds a user-defined point-group table style, copies it to and from the table style editor form,
' and saves lists of styles and tables to binary files. A style keeps three index-aligned lists:
' column headings, column types and column widths. It also keeps one heading style, one column
' style and a few display flags. setFromForm reads the editor's controls into the object and
' setToForm writes them back. The IO class serializes whole lists with BinaryFormatter and, on
' reading, repairs fields that came back empty.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

''' <summary>
''' Serializable so BinaryFormatter can write it inside the List passed to writeTableStyles; its
''' heading and column style members must be serializable too, which is why those classes carry the
''' same attribute.
''' </summary>
<Serializable>
Public Class BELVETECPointGroupTableStyle
    Private _name As String
    Private _guid As String
    Private _scale As Double
    Private _symbolScale As Double
    Private _headingStyle As BELVETECPointGroupHeadingStyle
    Private _columnStyle As BELVETECPointGroupColumnStyle
    ''' <summary>
    ''' ColHeadings, Columns and ColumnWidths are read by position: entry i of each describes column
    ''' i, so any code that adds or removes a column must change all three together.
    ''' </summary>
    Private _colHeadings As New List(Of String)
    Private _colDescriptions As New List(Of String)
    Private _columns As New List(Of BELVETECTableColType)
    ''' <summary>
    ''' BinaryFormatter does not run field initializers on deserialization, so if a stream has no
    ''' value for this field it comes back as Nothing; the ColumnWidths getter rebuilds it in that
    ''' case.
    ''' </summary>
    Private _columnWidth As New List(Of Double)
    Private _showOnlyStrings As Boolean = False
    Private _allTextUpperCase As Boolean = False
    Private _showAllCodesInCodeSet As Boolean = False

    ''' <summary>
    ''' Builds a style from the editor's current contents with a fresh GUID; setFromForm relies on
    ''' the lists created by the field initializers, which already exist when this body runs.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal curForm As AJEBfrmTableStyleEditor)
        Me.Name = name
        Me.Guid = BELVETECUtilities.GenerateGUID
        Me.setFromForm(curForm)
    End Sub


    ''' <summary>
    ''' Assigns the caller's lists by reference, so later edits through this style change the
    ''' caller's lists as well. ColumnWidths and ShowAllCodesInCodeSet are not set here and keep
    ''' their initial values, an empty list and False.
    ''' </summary>
    Public Sub New(ByVal name As String,
                   ByVal scale As Double,
                   ByVal symbolScale As Double,
                   ByVal headingStyle As BELVETECPointGroupHeadingStyle,
                   ByVal columnStyle As BELVETECPointGroupColumnStyle,
                   ByVal columns As List(Of BELVETECTableColType),
                   ByVal colHeadings As List(Of String),
                   ByVal colDescriptions As List(Of String),
                   ByVal showOnlyStrings As Boolean,
                   ByVal allTextUpperCase As Boolean)

        Me.Name = name
        Me.Guid = BELVETECUtilities.GenerateGUID
        Me.ShowOnlyStrings = showOnlyStrings
        Me.AllTextUpperCase = allTextUpperCase
        Me.Scale = scale
        Me.SymbolScale = symbolScale
        Me.HeadingStyle = headingStyle
        Me.ColumnStyle = columnStyle
        Me.ColHeadings = colHeadings
        Me.ColDescriptions = colDescriptions
        Me.Columns = columns

    End Sub
    Public Property Name() As String
        Get
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me._name = value
        End Set
    End Property
    Public Property Guid() As String
        Get
            Return Me._guid
        End Get
        Set(ByVal value As String)
            Me._guid = value
        End Set
    End Property
    Public Property Scale() As Double
        Get
            Return Me._scale
        End Get
        Set(ByVal value As Double)
            Me._scale = value
        End Set
    End Property
    Public Property HeadingStyle() As BELVETECPointGroupHeadingStyle
        Get
            Return Me._headingStyle
        End Get
        Set(ByVal value As BELVETECPointGroupHeadingStyle)
            Me._headingStyle = value
        End Set
    End Property
    Public Property ColumnStyle() As BELVETECPointGroupColumnStyle
        Get
            Return Me._columnStyle
        End Get
        Set(ByVal value As BELVETECPointGroupColumnStyle)
            Me._columnStyle = value
        End Set
    End Property
    Public Property Columns() As List(Of BELVETECTableColType)
        Get
            Return Me._columns
        End Get
        Set(ByVal value As List(Of BELVETECTableColType))
            Me._columns = value
        End Set
    End Property

    Public Property SymbolScale() As Double
        Get
            Return Me._symbolScale
        End Get
        Set(ByVal value As Double)
            Me._symbolScale = value
        End Set
    End Property
    Public Property ColHeadings() As List(Of String)
        Get
            Return Me._colHeadings
        End Get
        Set(ByVal value As List(Of String))
            Me._colHeadings = value
        End Set
    End Property

    Public Property ColDescriptions() As List(Of String)
        Get
            Return Me._colDescriptions
        End Get
        Set(ByVal value As List(Of String))
            Me._colDescriptions = value
        End Set
    End Property
    Public Property ShowOnlyStrings() As Boolean
        Get
            Return Me._showOnlyStrings
        End Get
        Set(ByVal value As Boolean)
            Me._showOnlyStrings = value
        End Set
    End Property
    Public Property AllTextUpperCase() As Boolean
        Get
            Return Me._allTextUpperCase
        End Get
        Set(ByVal value As Boolean)
            Me._allTextUpperCase = value
        End Set
    End Property
    Public Property ShowAllCodesInCodeSet() As Boolean
        Get
            Return Me._showAllCodesInCodeSet
        End Get
        Set(ByVal value As Boolean)
            Me._showAllCodesInCodeSet = value
        End Set
    End Property
    ''' <summary>
    ''' When the backing list is Nothing, the getter rebuilds it with one default width per heading,
    ''' taken from ColumnStyle.Width, so callers never receive Nothing. An existing list is returned
    ''' unchanged even if its length differs from ColHeadings.
    ''' </summary>
    Public Property ColumnWidths() As List(Of Double)
        Get
            If Me._columnWidth Is Nothing Then
                If Me.ColHeadings Is Nothing Then
                    Me._columnWidth = New List(Of Double)
                    Return Me._columnWidth
                Else
                    Me._columnWidth = New List(Of Double)
                    ' The list was just created empty, so this test is true exactly when there is
                    ' at least one heading. For example, 3 headings and a column style width of 50
                    ' give a width list of 50, 50, 50, while zero headings leave it empty.
                    If Me.ColHeadings.Count <> Me._columnWidth.Count Then
                        Me._columnWidth = New List(Of Double)
                        For Each curHeader As String In Me.ColHeadings
                            Me._columnWidth.Add(Me.ColumnStyle.Width)
                        Next
                    End If
                End If
            End If
            Return Me._columnWidth
        End Get
        Set(ByVal value As List(Of Double))
            Me._columnWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces every property of this style with values read from the form; numeric text boxes are
    ''' converted implicitly, so text that is not a number raises an exception.
    ''' </summary>
    Public Sub setFromForm(ByRef curForm As AJEBfrmTableStyleEditor)
        ' The form's loading flag is set for the length of this read and cleared at the end.
        curForm.loading = True
        Me.Scale = curForm.txtScale.Text
        Me.SymbolScale = curForm.txtSymbolScale.Text

        Me.ShowOnlyStrings = curForm.chkShowOnlySurveyLines.Checked

        Me.AllTextUpperCase = curForm.chkAlltextUppercase.Checked
        Me.ShowAllCodesInCodeSet = curForm.chkShowAllCodesInCodeSet.Checked

        ' All three parallel lists are emptied before the rows are read, so that the loop below
        ' rebuilds them with equal lengths.
        Me.Columns.Clear()
        Me.ColHeadings.Clear()
        Me.ColumnWidths.Clear()
        ' Each grid row adds exactly one entry to each list: column 0 is the heading, column 1 is
        ' the type text turned into a column type, and column 2 is the width.
        For Each gRow As DataGridViewRow In curForm.dgvCols.Rows
            Me.ColHeadings.Add(gRow.Cells(0).Value)
            Me.ColumnWidths.Add(gRow.Cells(2).Value)
            Dim curColType As BELVETECTableColType = BELVETECPointGroupTableManager.getColType(gRow.Cells(1).Value)
            Me.Columns.Add(curColType)
        Next

        ' The arguments follow the heading style constructor's order: cell height, text style,
        ' text height, text layer, linework layer, alignment and margin.
        Me.HeadingStyle = New BELVETECPointGroupHeadingStyle(curForm.txtHeightStyleCellHeight.Text,
                                                         curForm.cboHeightStyleTextStyle.Text,
                                                         curForm.txtHeightStyleTextHeight.Text,
                                                         curForm.cboHeightStyleTextLayer.Text,
                                                         curForm.cboHeightStyleLineworkLayer.Text,
                                                         BELVETECPointGroupTableManager.getAlignType(curForm.cboHeightStyleHeadingAlignment.Text),
                                                         curForm.txtHeightStyleHeadingMargin.Text)

        ' The width passed here is DPI-scaled by the column style constructor, so
        ' ColumnStyle.Width holds the scaled value rather than the text box value.
        Me.ColumnStyle = New BELVETECPointGroupColumnStyle(curForm.txtColStyleCellWidth.Text,
                                                       curForm.txtColStyleCellHeight.Text,
                                                        curForm.cboColStyleTextStyle.Text,
                                                       curForm.txtColStyleTextHeight.Text,
                                                       curForm.cboColStyleTextLayer.Text,
                                                       curForm.cboColStyleLineworkLayer.Text,
                                                       curForm.txtColStyleHeadingMargin.Text,
                                                       curForm.txtColStyleHeadingLineStyleMargin.Text,
                                                       BELVETECPointGroupTableManager.getAlignType(curForm.cboColStyleHadingAlignment.Text),
                                                       curForm.txtColStyleHeadingLineStyleScale.Text)
        curForm.loading = False
    End Sub
    ''' <summary>
    ''' The reverse of setFromForm. It fills the editor from this style and builds one grid row per
    ''' entry in Columns, so ColHeadings must have at least as many entries as Columns.
    ''' </summary>
    Public Sub setToForm(ByRef curForm As AJEBfrmTableStyleEditor)
        curForm.txtScale.Text = Me.Scale
        curForm.txtSymbolScale.Text = Me.SymbolScale
        curForm.chkShowOnlySurveyLines.Checked = Me.ShowOnlyStrings
        curForm.chkAlltextUppercase.Checked = Me.AllTextUpperCase
        curForm.chkShowAllCodesInCodeSet.Checked = Me.ShowAllCodesInCodeSet
        ' Existing rows are removed first, so the grid ends up with exactly one row per column.
        curForm.dgvCols.Rows.Clear()
        For curIndx As Int32 = 0 To Me.Columns.Count - 1
            ' The row is added with a placeholder and then fetched as the last row so that its
            ' cells can be set one by one.
            curForm.dgvCols.Rows.Add("Blank")
            Dim gRow As System.Windows.Forms.DataGridViewRow = curForm.dgvCols.Rows(curForm.dgvCols.RowCount - 1)
            gRow.Cells(0).Value = Me.ColHeadings(curIndx)
            Dim gTypeCombo As DataGridViewComboBoxCell = gRow.Cells(1)
            ' The combo's items are filled before its value is set, because a combo box cell's
            ' value has to match one of its items.
            BELVETECPointGroupTableManager.populateTypeCombo(gTypeCombo)
            gTypeCombo.Value = BELVETECPointGroupTableManager.getColTypeText(Me.Columns(curIndx))
            ' When the width read raises an Autodesk.AutoCAD.Runtime.Exception, the cell shows the
            ' column style's default width instead; other exception types are not caught here.
            Try
                gRow.Cells(2).Value = Me.ColumnWidths(curIndx)
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
                gRow.Cells(2).Value = Me.ColumnStyle.Width
            End Try
        Next
        curForm.txtHeightStyleCellHeight.Text = Me.HeadingStyle.Height
        curForm.cboHeightStyleTextStyle.Text = Me.HeadingStyle.TextStyle
        curForm.cboHeightStyleTextLayer.Text = Me.HeadingStyle.TextLayer
        curForm.txtHeightStyleTextHeight.Text = Me.HeadingStyle.TextHeight
        curForm.cboHeightStyleLineworkLayer.Text = Me.HeadingStyle.LineWorkLayer
        curForm.cboHeightStyleHeadingAlignment.Text = BELVETECPointGroupTableManager.getAlignTypeText(Me.HeadingStyle.HeadingAlign)
        curForm.txtHeightStyleHeadingMargin.Text = Me.HeadingStyle.HeadingMargin

        curForm.txtColStyleCellHeight.Text = Me.ColumnStyle.Height
        curForm.txtColStyleCellWidth.Text = Me.ColumnStyle.Width
        curForm.cboColStyleTextStyle.Text = Me.ColumnStyle.TextStyle
        curForm.cboColStyleTextLayer.Text = Me.ColumnStyle.TextLayer
        curForm.txtColStyleTextHeight.Text = Me.ColumnStyle.TextHeight
        curForm.cboColStyleLineworkLayer.Text = Me.ColumnStyle.LineWorkLayer
        curForm.cboColStyleHadingAlignment.Text = BELVETECPointGroupTableManager.getAlignTypeText(Me.ColumnStyle.HeadingAlign)
        ' TextMargin goes to the box that setFromForm reads back as the text margin, so the round
        ' trip keeps each value in the same slot.
        curForm.txtColStyleHeadingMargin.Text = Me.ColumnStyle.TextMargin
        curForm.txtColStyleHeadingLineStyleMargin.Text = Me.ColumnStyle.LineStyleMargin
        curForm.txtColStyleHeadingLineStyleScale.Text = Me.ColumnStyle.LineStyleScale
    End Sub

End Class
''' <summary>
''' Settings for the table's heading row: cell height, text style and height, layers, alignment and
''' margin; it is stored as-is with no conversion.
''' </summary>
<Serializable>
Public Class BELVETECPointGroupHeadingStyle
    Private _height As Double
    Private _textStyle As String
    Private _textHeight As Double
    Private _textLayer As String
    Private _lineWorkLayer As String
    Private _headingAlign As BELVETECTextAlign
    Private _headingMargin As Double

    Public Sub New(ByVal height As Double,
                   ByVal textStyle As String,
                   ByVal textHeight As Double,
                   ByVal textLayer As String,
                   ByVal lineWorkLayer As String,
                   ByVal headingAlign As BELVETECTextAlign,
                   ByVal headingMargin As Double)

        Me.Height = height
        Me.TextStyle = textStyle
        Me.TextHeight = textHeight
        Me.TextLayer = textLayer
        Me.LineWorkLayer = lineWorkLayer
        Me.HeadingAlign = headingAlign
        Me.HeadingMargin = headingMargin

    End Sub
    Public Property Height() As Double
        Get
            Return Me._height
        End Get
        Set(ByVal value As Double)
            Me._height = value
        End Set
    End Property
    Public Property TextStyle() As String
        Get
            Return Me._textStyle
        End Get
        Set(ByVal value As String)
            Me._textStyle = value
        End Set
    End Property
    Public Property TextHeight() As Double
        Get
            Return Me._textHeight
        End Get
        Set(ByVal value As Double)
            Me._textHeight = value
        End Set
    End Property
    Public Property TextLayer() As String
        Get
            Return Me._textLayer
        End Get
        Set(ByVal value As String)
            Me._textLayer = value
        End Set
    End Property
    Public Property LineWorkLayer() As String
        Get
            Return Me._lineWorkLayer
        End Get
        Set(ByVal value As String)
            Me._lineWorkLayer = value
        End Set
    End Property

    Public Property HeadingAlign() As BELVETECTextAlign
        Get
            Return Me._headingAlign
        End Get
        Set(ByVal value As BELVETECTextAlign)
            Me._headingAlign = value
        End Set
    End Property
    Public Property HeadingMargin() As Double
        Get
            Return Me._headingMargin
        End Get
        Set(ByVal value As Double)
            Me._headingMargin = value
        End Set
    End Property

End Class
''' <summary>
''' Default settings for data columns. Its Width is also the fallback width used when a style's
''' width list is missing or has the wrong length.
''' </summary>
<Serializable>
Public Class BELVETECPointGroupColumnStyle
    Private _width As Double
    Private _height As Double
    Private _textStyle As String
    Private _textHeight As Double
    Private _textLayer As String
    Private _lineWorkLayer As String
    Private _textMargin As Double
    Private _LineStyleMargin As Double
    Private _LineStyleScale As Double
    Private _headingAlign As BELVETECTextAlign

    Public Sub New(ByVal width As Double,
                   ByVal height As Double,
                   ByVal textStyle As String,
                   ByVal textHeight As Double,
                   ByVal textLayer As String,
                   ByVal lineWorkLayer As String,
                   ByVal textMargin As Double,
                   ByVal LineStyleMargin As Double,
                   ByVal headingAlign As BELVETECTextAlign,
                   ByVal LineStyleScale As Double)

        ' Only the width is converted: it is turned into an Integer, which rounds (for example,
        ' 2.5 becomes 2), and then passed through ScaleValue. Every other value is stored exactly
        ' as given.
        Me.Width = ardLibraries.AJEBDPIScaling.ScaleValue(CInt(width))
        Me.Height = height
        Me.TextStyle = textStyle
        Me.TextHeight = textHeight
        Me.TextLayer = textLayer
        Me.LineWorkLayer = lineWorkLayer
        Me.TextMargin = textMargin
        Me.LineStyleMargin = LineStyleMargin
        Me.HeadingAlign = headingAlign
        Me.LineStyleScale = LineStyleScale
    End Sub

    Public Property Width() As Double
        Get
            Return Me._width
        End Get
        Set(ByVal value As Double)
            Me._width = value
        End Set
    End Property
    Public Property Height() As Double
        Get
            Return Me._height
        End Get
        Set(ByVal value As Double)
            Me._height = value
        End Set
    End Property
    Public Property TextStyle() As String
        Get
            Return Me._textStyle
        End Get
        Set(ByVal value As String)
            Me._textStyle = value
        End Set
    End Property
    Public Property TextHeight() As Double
        Get
            Return Me._textHeight
        End Get
        Set(ByVal value As Double)
            Me._textHeight = value
        End Set
    End Property
    Public Property TextLayer() As String
        Get
            Return Me._textLayer
        End Get
        Set(ByVal value As String)
            Me._textLayer = value
        End Set
    End Property
    Public Property LineWorkLayer() As String
        Get
            Return Me._lineWorkLayer
        End Get
        Set(ByVal value As String)
            Me._lineWorkLayer = value
        End Set
    End Property
    Public Property TextMargin() As Double
        Get
            Return Me._textMargin
        End Get
        Set(ByVal value As Double)
            Me._textMargin = value
        End Set
    End Property
    Public Property LineStyleMargin() As Double
        Get
            Return Me._LineStyleMargin
        End Get
        Set(ByVal value As Double)
            Me._LineStyleMargin = value
        End Set
    End Property
    Public Property HeadingAlign() As BELVETECTextAlign
        Get
            Return Me._headingAlign
        End Get
        Set(ByVal value As BELVETECTextAlign)
            Me._headingAlign = value
        End Set
    End Property

    Public Property LineStyleScale() As Double
        Get
            Return Me._LineStyleScale
        End Get
        Set(ByVal value As Double)
            Me._LineStyleScale = value
        End Set
    End Property
End Class
''' <summary>
''' Writes and reads whole lists of styles and tables as single BinaryFormatter streams; each read
''' returns Nothing when the file is absent.
''' </summary>
Public Class BELVETECPointGroupTablesIO
    ''' <summary>
    ''' Replaces the file with a binary image of the whole list; every object reachable from the
    ''' list must be serializable.
    ''' </summary>
    Public Shared Sub writeTableStyles(ByVal filePath As String, ByVal tableStyles As List(Of BELVETECPointGroupTableStyle))
        ' Only Autodesk.AutoCAD.Runtime.Exception is caught and ignored; any other exception
        ' thrown while opening or writing the file reaches the caller.
        Try
            Dim formatter As New BinaryFormatter
            ' FileMode.Create truncates an existing file, and FileShare.None blocks other opens
            ' while the stream is held.
            Dim stream As Stream = New FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None)
            formatter.Serialize(stream, tableStyles)
            stream.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Deserializes a list of styles and then gives each style a width list that matches its
    ''' headings. It returns Nothing when the file does not exist or when an
    ''' Autodesk.AutoCAD.Runtime.Exception is caught.
    ''' </summary>
    Public Shared Function readTableStyles(ByVal filePath As String) As List(Of BELVETECPointGroupTableStyle)
        If File.Exists(filePath) = True Then
            Try
                If File.Exists(filePath) = True Then
                    Dim formatter As New BinaryFormatter
                    ' The binder is consulted by Deserialize to resolve the type names stored in
                    ' the stream, and is built here from the executing assembly.
                    formatter.Binder = New SearchAssembliesBinder(Reflection.Assembly.GetExecutingAssembly, True)
                    Dim stream As Stream = New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None)
                    Dim curTableStyles As List(Of BELVETECPointGroupTableStyle) = formatter.Deserialize(stream)
                    stream.Close()

                    ' Second pass over the loaded styles: it makes each style's width list exactly
                    ' as long as its heading list.
                    For Each curStyle As BELVETECPointGroupTableStyle In curTableStyles
                        Dim calcWidths As Boolean = False
                        ' This leaves the whole loop, not only this style, so this style and all
                        ' later styles are returned without the width check.
                        If curStyle.ColHeadings Is Nothing Then
                            Exit For
                        End If
                        If curStyle.ColumnWidths Is Nothing Then
                            curStyle.ColumnWidths = New List(Of Double)
                            calcWidths = True
                        End If
                        ' For example, 4 headings with 2 stored widths sets calcWidths, and the
                        ' stored widths are replaced by 4 copies of ColumnStyle.Width.
                        If calcWidths = False And curStyle.ColHeadings.Count <> curStyle.ColumnWidths.Count Then
                            calcWidths = True
                        End If
                        If calcWidths = True Then
                            curStyle.ColumnWidths = New List(Of Double)
                            For Each curHeader As String In curStyle.ColHeadings
                                curStyle.ColumnWidths.Add(curStyle.ColumnStyle.Width)
                            Next
                        End If
                    Next
                    Return curTableStyles
                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        End If
        ' Reached when the file is missing or the read was abandoned through the caught exception.
        Return Nothing
    End Function
    ''' <summary>
    ''' Same pattern as writeTableStyles, applied to a list of tables.
    ''' </summary>
    Public Shared Sub writeTables(ByVal filePath As String, ByVal tables As List(Of BELVETECPointGroupTable))
        Try
            Dim formatter As New BinaryFormatter
            Dim stream As Stream = New FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None)
            formatter.Serialize(stream, tables)
            stream.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Deserializes a list of tables through the same binder and returns Nothing on the same
    ''' conditions as readTableStyles.
    ''' </summary>
    Public Shared Function readTables(ByVal filePath As String) As List(Of BELVETECPointGroupTable)
        If File.Exists(filePath) = True Then
            Try
                If File.Exists(filePath) = True Then
                    Dim formatter As New BinaryFormatter
                    formatter.Binder = New SearchAssembliesBinder(Reflection.Assembly.GetExecutingAssembly, True)
                    Dim stream As Stream = New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None)
                    Dim curTables As List(Of BELVETECPointGroupTable) = formatter.Deserialize(stream)
                    For Each curTable As BELVETECPointGroupTable In curTables
                        ' A table whose Display dictionary came back as Nothing gets an empty one,
                        ' so later code can use it without a null check.
                        If curTable.Display Is Nothing Then
                            curTable.Display = New Dictionary(Of String, Boolean)
                        End If
                    Next
                    stream.Close()
                    Return curTables
                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        End If
        Return Nothing
    End Function

End Class
