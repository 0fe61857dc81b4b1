Imports System.Reflection

''' <summary>
''' Opens FrmMain as the program shows it and raises its controls' events, so that the form's own
''' handlers run. Private fields are read and set through reflection.
''' </summary>
Module FormDriver
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Function Open() As FrmMain
        Dim f As New FrmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Function Field(ByVal f As FrmMain, ByVal Name As String) As Object
        Return GetType(FrmMain).GetField(Name, Hidden).GetValue(f)
    End Function

    Sub SetField(ByVal f As FrmMain, ByVal Name As String, ByVal Value As Object)
        GetType(FrmMain).GetField(Name, Hidden).SetValue(f, Value)
    End Sub

    Function Status(ByVal f As FrmMain) As String
        Return Field(f, "GameStatus").ToString
    End Function

    ''' <summary>
    ''' Calls a control's protected On... method, which raises the event that FrmMain handles.
    ''' </summary>
    Sub Raise(ByVal c As Control, ByVal Method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(Method, Hidden).Invoke(c, New Object() {e})
        Application.DoEvents()
    End Sub

    Sub Press(ByVal f As FrmMain, Optional ByVal Button As MouseButtons = MouseButtons.Left)
        Raise(f.PicScreen, "OnMouseDown", New MouseEventArgs(Button, 1, 0, 0, 0))
    End Sub

    Sub Release(ByVal f As FrmMain)
        Raise(f.PicScreen, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    Sub MoveTo(ByVal f As FrmMain, ByVal x As Integer, ByVal y As Integer)
        Raise(f.PicScreen, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x, y, 0))
    End Sub

    Sub Wheel(ByVal f As FrmMain, ByVal Delta As Integer)
        Raise(f.lstLevel, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, Delta))
    End Sub

    ''' <summary>
    ''' The rooms from (0, 0) to the bottom-right room, found by a breadth-first search through the
    ''' open sides; Reached holds every room the search came to.
    ''' </summary>
    Function Route(ByVal Rooms(,) As Room, Optional ByRef Reached As Dictionary(Of Point, Point) = Nothing) As List(Of Point)
        Dim Sides() As Room.WayBit = {Room.WayBit.Top, Room.WayBit.Right, Room.WayBit.Bottom, Room.WayBit.Left}
        Dim Steps() As Point = {New Point(0, -1), New Point(1, 0), New Point(0, 1), New Point(-1, 0)}
        Reached = New Dictionary(Of Point, Point) From {{Point.Empty, Point.Empty}}
        Dim Queue As New Queue(Of Point)({Point.Empty})
        Do While Queue.Count > 0
            Dim p As Point = Queue.Dequeue()
            Dim k As Integer
            For k = 0 To 3
                Dim n As New Point(p.X + Steps(k).X, p.Y + Steps(k).Y)
                If (Rooms(p.X, p.Y).Wall And Sides(k)) = 0 AndAlso Not Reached.ContainsKey(n) Then
                    Reached.Add(n, p)
                    Queue.Enqueue(n)
                End If
            Next k
        Loop
        Dim Path As New List(Of Point)
        Dim Goal As New Point(Rooms.GetLength(0) - 1, Rooms.GetLength(1) - 1)
        Do While Goal <> Point.Empty
            Path.Insert(0, Goal)
            Goal = Reached(Goal)
        Loop
        Return Path
    End Function

    ''' <summary>
    ''' Presses on the ring and drags from room centre to room centre along the route to the goal.
    ''' </summary>
    Sub Trace(ByVal f As FrmMain)
        Dim Size As Size = CType(Field(f, "RoomSize"), Size)
        Press(f)
        For Each p As Point In Route(CType(Field(f, "RoomData"), Room(,)))
            MoveTo(f, p.X * Size.Width + Size.Width \ 2, p.Y * Size.Height + Size.Height \ 2)
        Next
    End Sub

    ''' <summary>
    ''' Answers the next InputBox: a timer finds its modal form, types the answer and presses OK.
    ''' </summary>
    Sub AnswerInputBox(ByVal Answer As String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each Box As Form In Application.OpenForms
                                   If TypeOf Box IsNot FrmMain Then
                                       t.Dispose()
                                       Box.Controls.OfType(Of TextBox)().First().Text = Answer
                                       Box.AcceptButton.PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub
End Module
