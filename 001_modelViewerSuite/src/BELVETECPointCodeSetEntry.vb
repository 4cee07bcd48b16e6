Imports System.IO
Imports ardLibraries

''' <summary>
''' Supporting class for BELVETECCodeSetTable used to define the setup for each individual point code's symbol, layer, format,
''' </summary>
Public Class BELVETECPointCodeSetEntry
    Public code As String
    Public overrideLayer As Boolean = False
    Public layer As String
    Public pointStyle As String
    Public codeFormat As String
    ''' <summary>
    ''' Unset entries default to no layer override, dual coding allowed, and no multi-symbol file
    ''' ("").
    ''' </summary>
    Public allowDualCoding As Boolean = True
    Public multiSymbolName As String = ""

    Sub New()
    End Sub
    Sub New(code As String, overrideLayer As Boolean, layer As String, pointStyleName As String, codeFormat As String, allowDualCoding As Boolean, Optional multiSymbolName As String = "")
        Me.code = code
        Me.overrideLayer = overrideLayer
        Me.layer = layer
        Me.codeFormat = codeFormat
        Me.allowDualCoding = allowDualCoding
        Me.pointStyle = pointStyleName
        Me.multiSymbolName = multiSymbolName
    End Sub
    Public Function clone() As BELVETECPointCodeSetEntry
        ' The copy is shallow, but every field is a String or Boolean. Changing the copy's fields
        ' therefore never alters the original.
        Dim temp As BELVETECPointCodeSetEntry = Me.MemberwiseClone()
        Return temp
    End Function

    ''' <summary>
    ''' Resolve the full path of the selected MSF (or "" if none).
    ''' </summary>
    ''' <returns>file path as a string, or "" if no name is set</returns>
    Public Function ResolveMultiSymbolPath() As String
        Dim connectFolder As String = zdat.filePaths.commonFolder & "Connect"
        ' Whitespace-only names count as unset. The file is not checked for existence, so a name
        ' "Trees" gives Connect\Trees.msf even if that file is absent.
        If String.IsNullOrWhiteSpace(multiSymbolName) Then Return ""

        Return Path.Combine(connectFolder, multiSymbolName & ".msf")
    End Function
End Class
