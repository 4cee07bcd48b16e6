''' <summary>
''' Empty serializable class with no members or behaviour of its own.
''' </summary>
<Serializable>
Public Class MVSSurface

End Class
