''' <summary>
''' Holds one light's on/off state, type, position and direction, and writes or reads them one value
''' per line in a fixed order that both methods must share.
''' </summary>
Public Class visLight
    Public active As Boolean = True
    Public stationary As Boolean = False
    Public type As BELVETECEnums.lightType = BELVETECEnums.lightType.directional
    Public posX As Double = 0
    Public posY As Double = 0
    Public posZ As Double = 0
    Public dirX As Double = 0
    Public dirY As Double = 0
    Public dirZ As Double = 0

    Public Sub write(ByRef objWriter As System.IO.StreamWriter)
        objWriter.WriteLine(active)
        objWriter.WriteLine(stationary)
        ' The type is stored as its integer value, and read converts it back implicitly.
        objWriter.WriteLine(CInt(type))
        objWriter.WriteLine(posX)
        objWriter.WriteLine(posY)
        objWriter.WriteLine(posZ)
        objWriter.WriteLine(dirX)
        objWriter.WriteLine(dirY)
        objWriter.WriteLine(dirZ)
    End Sub
    Public Sub read(ByRef objReader As System.IO.StreamReader)
        ' Booleans go through Convert.ToBoolean, so these lines must read True or False.
        active = Convert.ToBoolean(objReader.ReadLine)
        stationary = Convert.ToBoolean(objReader.ReadLine)
        type = objReader.ReadLine
        posX = objReader.ReadLine
        posY = objReader.ReadLine
        posZ = objReader.ReadLine
        dirX = objReader.ReadLine
        dirY = objReader.ReadLine
        dirZ = objReader.ReadLine
    End Sub
End Class
