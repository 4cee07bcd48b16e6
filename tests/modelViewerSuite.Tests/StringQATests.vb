Imports modelViewerSuite

' 001-10 String QA checks: crossings of breaklines are reported once per pair and place.
Public Class StringQATests

    <Fact>
    Public Sub Job001_10_CrossingKeyIsTheSameWhicheverStringComesFirst()
        Dim ab As New crossingBreakline("KERB", "EDGE", 10.5, 20)
        Dim ba As New crossingBreakline("EDGE", "KERB", 10.5, 20)
        Assert.Equal(ab.returnKeyCode(), ba.returnKeyCode())
        Assert.NotEqual(ab.returnKeyCode(), New crossingBreakline("KERB", "EDGE", 10.5, 21).returnKeyCode())
    End Sub

End Class
