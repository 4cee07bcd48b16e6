''' <summary>
''' Represents an entry in the list of multi-symbol blocks.
''' </summary>
<Serializable>
Public Class BELVETECMultiSymbolBlockEntry

    'Variables
    Private _paramCount As Integer          'Parameter count
    Private _blockName As String            'Definition name of the block
    Private _layer As String                'Layer name on which the block resides (need to know bounds for symbol assignment)
    Private _descFormat As String           'Format of the description to find, all parameters filled in, wildcards replace - that is replaced in code
    Private _xyScaleProp As String          'The custom XY scale property's name
    Private _zScaleProp As String           'The custom Z scale property's name

    ''' <summary>
    ''' Create a new blank parameter
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Create a parameter with the given values.
    ''' </summary>
    ''' <param name="blockName">The definition's name of the block being parameterized</param>
    ''' <param name="layer">The layer on which the blocks to be parameterized is located on. Limits where the search for the symbol is needed.
    ''' May have problem with massively populated layers where blocks of the same type, but different symbols that are close to each other, exist that aren't parameterized later.</param>
    ''' <param name="descFormat">The format of the descriptor attribute so that the name can be found from attributes on neighboring blocks. 
    ''' Put the parameters in quotes, and wherever there is *, * will match 0 or more of any character. These get replaced with the cell value from the parameters table. 
    ''' I.e. Lat Light,"*","*" is how this is set up. All of the wildcards happen in order, filling in commas as real ",*" patterns.</param>
    ''' <param name="xyScaleProp">The name of the property that controls the X and Y scale of the block</param>
    ''' <param name="zScaleProp">The name of the property that controls the Z scale of the block</param>
    ''' <param name="paramCount">The number of parameters that have been defined for this specific block type.</param>
    Friend Sub New(ByVal blockName As String, ByVal layer As String, ByVal descFormat As String, ByVal xyScaleProp As String,
                   ByVal zScaleProp As String, ByVal paramCount As Integer)
        ' Values are stored exactly as given with no checks, so null or empty names and a zero or
        ' negative count pass straight through.
        _blockName = blockName
        _layer = layer
        _descFormat = descFormat
        _xyScaleProp = xyScaleProp
        _zScaleProp = zScaleProp
        _paramCount = paramCount
    End Sub

    ''' <summary>
    ''' Cells are read by position: 0 is the parameter count, then block name, description format,
    ''' XY scale property and Z scale property. Moving or inserting a grid column shifts this
    ''' mapping without any error.
    ''' </summary>
    Public Sub New(ByVal curRow As DataGridViewRow)
        ' Cell values are Object and are converted implicitly. A Nothing cell gives 0 here and
        ' Nothing for the string properties. DBNull or non-numeric text throws
        ' InvalidCastException. Fractional text is rounded half to even, so "2.5" becomes 2.
        Me.ParamCount = curRow.Cells(0).Value
        ' These assignments go through the property setters, so any check later added to a setter
        ' also applies to grid rows.
        Me.BlockName = curRow.Cells(1).Value
        Me.DescFormat = curRow.Cells(2).Value
        Me.XyScaleProp = curRow.Cells(3).Value
        Me.ZScaleProp = curRow.Cells(4).Value
    End Sub

#Region "Properties"
    ''' <summary>
    ''' The definition's name of the block being parameterized
    ''' </summary>
    Public Property BlockName As String
        Get
            Return _blockName
        End Get
        Set(value As String)
            _blockName = value
        End Set
    End Property

    ''' <summary>
    ''' Format of the description to find, all parameters filled in, wildcards replace - that is replaced in code
    ''' </summary>
    Public Property DescFormat As String
        Get
            Return _descFormat
        End Get
        Set(value As String)
            _descFormat = value
        End Set
    End Property

    ''' <summary>
    ''' The custom XY scale property's name
    ''' </summary>
    Public Property XyScaleProp As String
        Get
            Return _xyScaleProp
        End Get
        Set(value As String)
            _xyScaleProp = value
        End Set
    End Property

    ''' <summary>
    ''' The custom Z scale property's name
    ''' </summary>
    Public Property ZScaleProp As String
        Get
            Return _zScaleProp
        End Get
        Set(value As String)
            _zScaleProp = value
        End Set
    End Property

    ''' <summary>
    ''' The number of parameters that have been defined for this specific block type.
    ''' </summary>
    Public Property ParamCount As Integer
        Get
            Return _paramCount
        End Get
        Set(value As Integer)
            _paramCount = value
        End Set
    End Property

    ''' <summary>
    ''' The layer the block of the given type will sit on. This closes off what layers the script will search at, and closes confusion over blocks of the same type.
    ''' </summary>
    Public Property Layer As String
        Get
            Return _layer
        End Get
        Set(value As String)
            _layer = value
        End Set
    End Property
#End Region

End Class
