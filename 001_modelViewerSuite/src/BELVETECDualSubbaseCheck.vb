''' <summary>
''' Holds a main code and its first section code; Update stores any differing section code as the
''' second, overwriting an earlier one, and sets isDual.
''' </summary>
Public Class BELVETECDualSubbaseCheck
    Public isDual As Boolean = False
    Public mainCode As String
    Public section1Code As String = ""
    Public section2Code As String = ""
    Public Sub New(mainCode As String, section1Code As String)
        Me.mainCode = mainCode
        Me.section1Code = section1Code
    End Sub
    Public Sub Update(sectionCode As String)
        If section1Code <> sectionCode Then
            section2Code = sectionCode
            isDual = True
        End If
    End Sub
End Class
