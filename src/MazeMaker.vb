Public Class MazeMaker
    ''' <summary>
    ''' Byte-backed cell kind; Floor is 0, so a default value means floor.
    ''' </summary>
    Public Enum RoomStatus As Byte
        Floor
        Wall
    End Enum
End Class
