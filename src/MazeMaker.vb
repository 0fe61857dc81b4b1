Public Class MazeMaker
    ''' <summary>
    ''' Byte-backed cell kind; Floor is 0, so a default value means floor.
    ''' </summary>
    Public Enum RoomStatus As Byte
        Floor
        Wall
    End Enum

    ''' <summary>
    ''' Makes Size.Width by Size.Height rooms, indexed (column, row), with exactly one path between
    ''' any two rooms. The grid is (2 × columns + 1) by (2 × rows + 1) cells: odd cells are rooms and
    ''' the cells between them are walls or openings. Pillars stand on the even cells and each one
    ''' knocks one stick over; only the first row may knock it upwards, so no wall closes a loop.
    ''' </summary>
    Public Shared Function Make(ByVal Size As Size) As Room(,)
        Dim Cell(Size.Width * 2, Size.Height * 2) As RoomStatus
        Dim x, y As Integer
        ' The outside edge is walled all round.
        For x = 0 To Size.Width * 2
            Cell(x, 0) = RoomStatus.Wall
            Cell(x, Size.Height * 2) = RoomStatus.Wall
        Next x
        For y = 0 To Size.Height * 2
            Cell(0, y) = RoomStatus.Wall
            Cell(Size.Width * 2, y) = RoomStatus.Wall
        Next y
        ' Right, down, left, then up; a stick never falls onto another one.
        Dim Ways() As Point = {New Point(1, 0), New Point(0, 1), New Point(-1, 0), New Point(0, -1)}
        For y = 2 To Size.Height * 2 - 2 Step 2
            For x = 2 To Size.Width * 2 - 2 Step 2
                Cell(x, y) = RoomStatus.Wall
                Dim Way As Point
                Do
                    Way = Ways(CInt(Int(Rnd() * If(y = 2, 4, 3))))
                Loop While Cell(x + Way.X, y + Way.Y) = RoomStatus.Wall
                Cell(x + Way.X, y + Way.Y) = RoomStatus.Wall
            Next x
        Next y

        Dim Rooms(Size.Width - 1, Size.Height - 1) As Room
        Dim i, j As Integer
        For j = 0 To Size.Height - 1
            For i = 0 To Size.Width - 1
                x = i * 2 + 1
                y = j * 2 + 1
                Dim Wall As Room.WayBit = Room.WayBit.Nothing
                If Cell(x, y - 1) = RoomStatus.Wall Then
                    Wall = Wall Or Room.WayBit.Top
                End If
                If Cell(x + 1, y) = RoomStatus.Wall Then
                    Wall = Wall Or Room.WayBit.Right
                End If
                If Cell(x, y + 1) = RoomStatus.Wall Then
                    Wall = Wall Or Room.WayBit.Bottom
                End If
                If Cell(x - 1, y) = RoomStatus.Wall Then
                    Wall = Wall Or Room.WayBit.Left
                End If
                Rooms(i, j) = New Room(Wall)
            Next i
        Next j
        Return Rooms
    End Function
End Class
