''' <summary>
''' Keeps one room's walls as WayBit flags and uses them both to paint the room and to test
''' positions inside it. Draw and PassageCheck read the same _Wall bits. Top and left walls are
''' drawn whenever set, while right and bottom walls are drawn only when the caller's StatusBit also
''' asks for them.
''' </summary>
Public Class Room
    Public Enum WayBit As Byte
        [Nothing] = 0
        Top = 1
        TopRight = 2
        Right = 4
        RightBottom = 8
        Bottom = 16
        BottomLeft = 32
        Left = 64
        LeftTop = 128
    End Enum
    ''' <summary>
    ''' Auto-numbering gives Start 1 and Goal 2, with RightWall 4 and BottomWall 8, so the values
    ''' combine as independent flags.
    ''' </summary>
    Public Enum StatusBit As Byte
        [Nothing]
        Start
        Goal
        RightWall = 1 << 2
        BottomWall = 1 << 3
    End Enum

    Private _Wall As WayBit

    Public Sub New(ByVal WallValue As WayBit)
        _Wall = WallValue
    End Sub

    Public Property Wall() As WayBit
        Get
            Return _Wall
        End Get
        Set(ByVal value As WayBit)
            _Wall = value
        End Set
    End Property

    Public Sub Draw(ByVal g As System.Drawing.Graphics, ByVal Size As System.Drawing.Size, ByVal Status As StatusBit)
        With g
            ' Start is tested first, so a room marked both Start and Goal fills red. The fill is
            ' inset, so a 20-pixel room covers pixels 2 to 18.
            If (Status And StatusBit.Start) = StatusBit.Start Then
                .FillRectangle(Brushes.Red, 2, 2, Size.Width - 3, Size.Height - 3)
            ElseIf (Status And StatusBit.Goal) = StatusBit.Goal Then
                .FillRectangle(Brushes.Blue, 2, 2, Size.Width - 3, Size.Height - 3)
            End If
            If (_Wall And WayBit.Top) = WayBit.Top Then
                .DrawLine(Pens.White, 0, 0, Size.Width, 0)
            End If
            If ((Status And StatusBit.RightWall) = StatusBit.RightWall) AndAlso _
               ((_Wall And WayBit.Right) = WayBit.Right) Then
                .DrawLine(Pens.White, Size.Width, 0, Size.Width, Size.Height)
            End If
            If ((Status And StatusBit.BottomWall) = StatusBit.BottomWall) AndAlso _
               ((_Wall And WayBit.Bottom) = WayBit.Bottom) Then
                .DrawLine(Pens.White, 0, Size.Height, Size.Width, Size.Height)
            End If
            If (_Wall And WayBit.Left) = WayBit.Left Then
                .DrawLine(Pens.White, 0, 0, 0, Size.Height)
            End If
        End With
    End Sub

    Public Function PassageCheck(ByVal Position As System.Drawing.Point, ByVal Size As System.Drawing.Size) As Boolean
        PassageCheck = True
        ' Position is measured from the room's top-left. A walled side blocks at or beyond its
        ' edge, so width 20 with Right set rejects X = 20.
        If ((_Wall And WayBit.Top) = WayBit.Top AndAlso Position.Y <= 0) OrElse _
           ((_Wall And WayBit.Right) = WayBit.Right AndAlso Position.X >= Size.Width) OrElse _
           ((_Wall And WayBit.Bottom) = WayBit.Bottom AndAlso Position.Y >= Size.Height) OrElse _
           ((_Wall And WayBit.Left) = WayBit.Left AndAlso Position.X <= 0) Then
            PassageCheck = False
        End If
    End Function

End Class
