''' <summary>
''' Tests drive a shown FrmMain through FormDriver: each opens the form, raises mouse, wheel and
''' click events on its controls so the form's own handlers run, then checks visible controls and
''' private fields read by reflection. GameStatus moves from Title to Pause on a left press, from
''' Pause to Playing on a further press and back on release, and to Clear or GameOver when the
''' traced cursor reaches the goal or a wall. The last test checks MazeMaker.Make directly, using
''' Route's breadth-first search to count the rooms reachable from (0, 0).
''' </summary>
Public Class GameTests

    <Fact>
    Public Sub OpensOnTheTitleScreen()
        Using f As FrmMain = Open()
            Assert.Equal("Title", Status(f))
            Assert.True(f.lstLevel.Visible)
            Assert.Equal(1, f.lstLevel.SelectedIndex)
            Assert.False(f.MazeCopyToolStripMenuItem.Enabled)
            Assert.Equal("Level 0", f.tsslLevel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WheelChoosesTheDifficultyAndWrapsOnlyAtTheTitle()
        Using f As FrmMain = Open()
            ' A delta of -120 steps down the list and 120 steps up; from index 2 a downward step
            ' wraps to 0, and from 0 an upward step wraps to 2.
            Wheel(f, -120)
            Assert.Equal(2, f.lstLevel.SelectedIndex)
            Wheel(f, -120)
            Assert.Equal(0, f.lstLevel.SelectedIndex)
            Wheel(f, 120)
            Assert.Equal(2, f.lstLevel.SelectedIndex)
            ' Pressing leaves the title, so a further downward step from index 2 must leave it at
            ' 2.
            Press(f)
            Wheel(f, -120)
            Assert.Equal(2, f.lstLevel.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub MenuCopiesTheMazePicture()
        Using f As FrmMain = Open()
            Press(f)
            ' Putting text on the clipboard first means an image left by an earlier run cannot
            ' pass the final assertion.
            Clipboard.SetText("text")
            Assert.False(Clipboard.ContainsImage())
            f.MazeCopyToolStripMenuItem.PerformClick()
            Assert.True(Clipboard.ContainsImage())
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnTheTitleStartsAStageAtTheChosenDifficulty()
        Dim Masks() As Integer = {0, 124, 64}
        Dim i As Integer
        For i = 0 To 2
            Using f As FrmMain = Open()
                f.lstLevel.SelectedIndex = i
                ' A right press must leave the title alone; only the left press starts the stage.
                Press(f, MouseButtons.Right)
                Assert.Equal("Title", Status(f))
                Press(f)
                Assert.Equal("Pause", Status(f))
                ' The expected MaskLevel for each list index is taken from Masks.
                Assert.Equal(Masks(i), CInt(Field(f, "MaskLevel")))
                Assert.False(f.lstLevel.Visible)
                Assert.True(f.MazeCopyToolStripMenuItem.Enabled)
                Assert.Equal(New Size(4, 4), Field(f, "MazeSize"))
                Assert.Equal(New Point(64, 64), Field(f, "NowCursor"))
            End Using
        Next i
    End Sub

    <Fact>
    Public Sub PressPlaysAndReleasePausesWithTheMazeHidden()
        Using f As FrmMain = Open()
            Press(f)
            Press(f)
            Assert.Equal("Playing", Status(f))
            Assert.NotNull(f.PicScreen.Image)
            Release(f)
            Assert.Equal("Pause", Status(f))
            Assert.Null(f.PicScreen.Image)
            Press(f)
            Assert.Equal("Playing", Status(f))
        End Using
    End Sub

    <Fact>
    Public Sub ReachingTheGoalClearsAndTheNextStageIsLarger()
        Using f As FrmMain = Open()
            ' The first press leaves the title for Pause; Trace's own press then starts play
            ' before it drags along the route.
            Press(f)
            Trace(f)
            Assert.Equal("Clear", Status(f))
            Release(f)
            Assert.Equal(1, CInt(Field(f, "StageLevel")))
            Assert.Equal("Level 1", f.tsslLevel.Text)
            Press(f)
            Assert.Equal("Pause", Status(f))
            ' Level 0 gives a 4 × 4 maze and level 1 a 5 × 5 one; with level 5 giving 9 × 9 in a
            ' later test, the side is the level plus 4 in these cases.
            Assert.Equal(New Size(5, 5), Field(f, "MazeSize"))
            ' After level 14 the next stage is level 0 again.
            SetField(f, "StageLevel", CByte(14))
            Trace(f)
            Assert.Equal("Clear", Status(f))
            Release(f)
            Assert.Equal(0, CInt(Field(f, "StageLevel")))
        End Using
    End Sub

    <Fact>
    Public Sub WallEndsTheGameAndTextFadesInTheTopThird()
        Using f As FrmMain = Open()
            ' Setting the level before the first press gives this stage its maze.
            SetField(f, "StageLevel", CByte(3))
            Press(f)
            Press(f)
            ' Moving to y = 0 along the top row touches the outer wall and ends the game.
            MoveTo(f, 20, 0)
            Assert.Equal("GameOver", Status(f))
            ' At y = 10 the cursor is in the top third, where the text fades; y = 400 lies below
            ' it.
            MoveTo(f, 20, 10)
            Assert.True(CBool(Field(f, "AlphaFlag")))
            MoveTo(f, 20, 400)
            Assert.False(CBool(Field(f, "AlphaFlag")))
            ' After the game is over, release and press return to the title and reset the level to
            ' 0.
            Release(f)
            Press(f)
            Assert.Equal("Title", Status(f))
            Assert.Equal(0, CInt(Field(f, "StageLevel")))
        End Using
    End Sub

    <Fact>
    Public Sub LevelLabelSetsTheStartingLevel()
        Using f As FrmMain = Open()
            For Each Answer As String In {"5", "abc", "15"}
                ' The answer must be armed before the click because the InputBox is modal and
                ' blocks until a button is pressed; "abc" and "15" must leave the level at 5.
                AnswerInputBox(Answer)
                f.tsslLevel.PerformClick()
                Assert.Equal("Level 5", f.tsslLevel.Text)
            Next
            Press(f)
            Assert.Equal(New Size(9, 9), Field(f, "MazeSize"))
        End Using
    End Sub

    <Fact>
    Public Sub MazeMakerJoinsEveryRoomByOnePathWithClosedEdgesAndMatchingWalls()
        For Each Size As Size In {New Size(4, 4), New Size(9, 9), New Size(18, 18), New Size(2, 7)}
            Dim Rooms(,) As Room = MazeMaker.Make(Size)
            Dim Walled = Function(x As Integer, y As Integer, Side As Room.WayBit) (Rooms(x, y).Wall And Side) = Side
            Dim Reached As Dictionary(Of Point, Point) = Nothing
            ' Route's search fills Reached with every room joined to (0, 0), so its count equals
            ' the room count only when the maze is connected.
            Route(Rooms, Reached)
            Assert.Equal(Size.Width * Size.Height, Reached.Count)
            Dim Openings As Integer = 0
            Dim i, j As Integer
            For j = 0 To Size.Height - 1
                For i = 0 To Size.Width - 1
                    ' No room may have any corner bit set.
                    Assert.Equal(0, Rooms(i, j).Wall And (Room.WayBit.TopRight Or Room.WayBit.RightBottom Or Room.WayBit.BottomLeft Or Room.WayBit.LeftTop))
                    Assert.True(Walled(i, j, Room.WayBit.Top) OrElse j > 0)
                    Assert.True(Walled(i, j, Room.WayBit.Left) OrElse i > 0)
                    If i = Size.Width - 1 Then
                        Assert.True(Walled(i, j, Room.WayBit.Right))
                    Else
                        ' A wall shared by two neighbours must be recorded on both sides.
                        Assert.Equal(Walled(i + 1, j, Room.WayBit.Left), Walled(i, j, Room.WayBit.Right))
                        Openings += If(Walled(i, j, Room.WayBit.Right), 0, 1)
                    End If
                    If j = Size.Height - 1 Then
                        Assert.True(Walled(i, j, Room.WayBit.Bottom))
                    Else
                        Assert.Equal(Walled(i, j + 1, Room.WayBit.Top), Walled(i, j, Room.WayBit.Bottom))
                        Openings += If(Walled(i, j, Room.WayBit.Bottom), 0, 1)
                    End If
                Next i
            Next j
            ' Joined by exactly width × height - 1 openings, the rooms form a tree: one path each.
            Assert.Equal(Size.Width * Size.Height - 1, Openings)
        Next
    End Sub
End Class
