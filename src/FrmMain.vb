''' <summary>
''' A maze game on one form that moves through Title, Pause, Playing, Clear and GameOver states,
''' held in GameStatus, with mouse handlers switching between them. On a title click the chosen mask
''' level is stored and Start builds a maze of StageLevel + 4 rooms a side, draws it into ScreenGrp,
''' and enters Pause. Holding the left button plays: every mouse move draws a green trail into
''' FootPrintGrp and asks the current Room whether the step is allowed. A refused step ends the game
''' and reaching the bottom-right room clears the stage; both copy the trail onto the maze bitmap.
''' Releasing the button pauses.
''' </summary>
Public Class FrmMain
    Private ScreenGrp, FootPrintGrp As GraphicUnit
    Private StageLevel As Byte
    Private MaskLevel As MaskLevelNo
    Private GameStatus As GameStatusNo
    Private MazeSize, RoomSize As Size
    Private RoomData(,) As Room
    Private NowCursor As Point
    Private NowRoom As Point
    Private SignRadius As Byte
    Private AlphaFlag As Boolean = False

    Private Enum GameStatusNo As Byte
        [Nothing]
        Title
        Playing
        Pause
        Clear
        GameOver
    End Enum
    Private Enum MaskLevelNo As Byte
        Eazy = 0
        Normal = 124
        Hard = 64
    End Enum
    Private Structure GraphicUnit
        Public Bmp As Bitmap
        Public Grp As Graphics
    End Structure

    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '画面サイズに関する約束
        With Me
            ' Grows the form by whatever the picture box lacks, so its client area becomes exactly
            ' 513 square; the extra pixel lets lines on coordinate 512 still show.
            .Width += (513 - PicScreen.ClientSize.Width)  '内寸513
            .Height += (513 - PicScreen.ClientSize.Height)
            .Location = New Point((Screen.PrimaryScreen.WorkingArea.Size.Width - Me.Size.Width) \ 2, (Screen.PrimaryScreen.WorkingArea.Size.Height - Me.Size.Height) \ 2)
        End With
        'レベル指定画面
        With lstLevel
            ' Centred horizontally, and pushed 64 pixels below the vertical centre so it sits
            ' under the title text.
            .Location = New Point((PicScreen.ClientSize.Width - .Width) \ 2, 64 + (PicScreen.ClientSize.Height - .Height) \ 2)
            .SelectedIndex = 1
        End With

        ' Both bitmaps match the client area. ScreenGrp holds the maze; FootPrintGrp holds only
        ' the trail on a transparent background.
        ScreenGrp.Bmp = New Bitmap(PicScreen.ClientSize.Width, PicScreen.ClientSize.Height)
        ScreenGrp.Grp = Graphics.FromImage(ScreenGrp.Bmp)

        FootPrintGrp.Bmp = New Bitmap(PicScreen.ClientSize.Width, PicScreen.ClientSize.Height)
        FootPrintGrp.Grp = Graphics.FromImage(FootPrintGrp.Bmp)

        Randomize()
    End Sub
    Private Sub FrmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Title()
    End Sub

    Private Sub lstLevel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstLevel.MouseWheel
        If GameStatus = GameStatusNo.Title Then
            ' A positive delta (wheel away from the user) moves the selection up. Adding
            ' Items.Count before Mod keeps the result non-negative, e.g. with 3 items: (0 - 1 + 3)
            ' Mod 3 = 2.
            sender.SelectedIndex = (sender.SelectedIndex - Math.Sign(e.Delta) + sender.Items.Count) Mod sender.Items.Count
        End If
    End Sub

    Private Sub PicScreen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicScreen.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If

        Select Case GameStatus
            Case GameStatusNo.Title
                lstLevel.Visible = False
                MazeCopyToolStripMenuItem.Enabled = True
                ' Choose is 1-based, so list indexes 0, 1 and 2 map to Eazy, Normal and Hard.
                MaskLevel = CByte(Choose(1 + lstLevel.SelectedIndex, MaskLevelNo.Eazy, MaskLevelNo.Normal, MaskLevelNo.Hard))
                Start()
                '開始したら
                Sign_On()

            Case GameStatusNo.Pause
                ' Resuming puts the system cursor back on NowCursor, so the trail and the room
                ' check continue from where the pause began.
                ScreenView_On()
                Clip_On()
                Sign_Off()
                GameStatus = GameStatusNo.Playing

            Case GameStatusNo.Clear
                ScreenView_Off()
                Sign_On()
                ' The level was already raised on the MouseUp that followed the clear, so this
                ' Start builds the next, larger maze.
                Start()

            Case GameStatusNo.GameOver
                ScreenView_Off()
                ' Title also resets StageLevel to 0.
                Title()
        End Select
    End Sub
    Private Sub PicScreen_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicScreen.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Select Case GameStatus
                Case GameStatusNo.Playing
                    ' Play lasts only while the left button is held; releasing it hides the maze
                    ' and pauses.
                    ScreenView_Off()
                    Clip_Off()
                    Sign_On()
                    GameStatus = GameStatusNo.Pause

                Case GameStatusNo.Clear
                    Clip_Off()
                    StageLevel += 1
                    ' Levels wrap after 14 back to 0, which keeps MazeSize between 4 and 18.
                    If StageLevel > 14 Then
                        StageLevel = 0
                    End If
                    LevelShow()

                Case GameStatusNo.GameOver
                    Clip_Off()
            End Select
        Else 'Right
            'Nothing
        End If
    End Sub
    Private Sub PicScreen_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicScreen.MouseMove
        Select Case GameStatus
            Case GameStatusNo.Playing
                Dim BeforePoint As Point = NowCursor
                NowCursor = e.Location
                If NowCursor <> BeforePoint Then
                    FootPrintGrp.Grp.DrawLine(Pens.LimeGreen, BeforePoint, NowCursor)
                    If (NowCursor.X <> BeforePoint.X) OrElse (NowCursor.Y <> BeforePoint.Y) Then
                        '有効な座標が入力されたかどうか
                        Dim P As New Point(NowCursor.X - NowRoom.X * RoomSize.Width, NowCursor.Y - NowRoom.Y * RoomSize.Height)
                        If RoomData(NowRoom.X, NowRoom.Y).PassageCheck(P, RoomSize) Then
                            ' Int floors the division, so with RoomSize 128 a cursor at (300, 50)
                            ' lands in room (2, 0).
                            NowRoom.X = CInt(Int(NowCursor.X / RoomSize.Width))
                            NowRoom.Y = CInt(Int(NowCursor.Y / RoomSize.Height))
                            If NowRoom = New Point(MazeSize.Width - 1, MazeSize.Height - 1) Then
                                GameStatus = GameStatusNo.Clear
                            End If
                        Else
                            GameStatus = GameStatusNo.GameOver
                        End If
                    End If
                    '状態が変わってたら
                    If GameStatus <> GameStatusNo.Playing Then
                        Beep()
                        ' The trail is burned into the maze bitmap only once the state changes, so
                        ' the finished path stays visible behind the result text and in the
                        ' clipboard copy.
                        ScreenGrp.Grp.DrawImage(FootPrintGrp.Bmp, 0, 0)
                    End If
                    PicScreen.Refresh()
                End If
            Case GameStatusNo.Clear, GameStatusNo.GameOver
                If AlphaFlag Then
                    ' The result text fades (AlphaFlag) while the cursor is in the top third,
                    ' where the text lies, letting the maze underneath show; Refresh runs only
                    ' when the flag flips.
                    If e.Y > PicScreen.Size.Height \ 3 Then
                        AlphaFlag = False
                        PicScreen.Refresh()
                    End If
                Else
                    If e.Y < PicScreen.Size.Height \ 3 Then
                        AlphaFlag = True
                        PicScreen.Refresh()
                    End If
                End If
        End Select

    End Sub

    Private Sub PicScreen_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicScreen.Paint
        Dim sf As New StringFormat() With {.Alignment = StringAlignment.Center}
        '中央揃えにするため


        Dim CenterX As Integer = PicScreen.ClientSize.Width \ 2


        Select Case GameStatus
            Case GameStatusNo.Title
                e.Graphics.DrawString("迷図", New Font("ＭＳ ゴシック", 128, FontStyle.Bold), Brushes.White, CenterX, 32, sf)

                Dim titlelabel As New Drawing2D.GraphicsPath
                titlelabel.AddString("～ めいず ～", New FontFamily("ＭＳ ゴシック"), 1, 32, New Point(CenterX, 96), sf)
                e.Graphics.FillPath(Brushes.Black, titlelabel)
                e.Graphics.DrawPath(Pens.White, titlelabel)

                e.Graphics.DrawString("「クリック」でスタート", New Font("ＭＳ ゴシック", 24, FontStyle.Italic), Brushes.White, CenterX, 224, sf)
                e.Graphics.DrawString("「ホイール」で選択", New Font("ＭＳ ゴシック", 9), Brushes.White, CenterX, 356, sf)

                Dim sf2 As New StringFormat() With {.LineAlignment = StringAlignment.Far}
                e.Graphics.DrawString("(c) 2008, 2009, 2010  Sample Studio(さんぷる)", New Font("ＭＳ ゴシック", 9, FontStyle.Bold), Brushes.White, 0, PicScreen.ClientSize.Height, sf2)
            Case GameStatusNo.Playing
                '効果
                If MaskLevel <> MaskLevelNo.Eazy Then
                    Dim HumanMask As New Drawing2D.GraphicsPath
                    With HumanMask
                        ' A rectangle plus an inner ellipse filled with the default alternate fill
                        ' mode leaves the ellipse as a hole, so only a circle of radius MaskLevel
                        ' around the cursor stays visible. A larger value means a wider view:
                        ' Normal gives a 248-pixel-wide window, Hard 128.
                        .AddRectangle(New Rectangle(New Point(0, 0), PicScreen.ClientSize))
                        .AddEllipse(NowCursor.X - MaskLevel, NowCursor.Y - MaskLevel, MaskLevel * 2, MaskLevel * 2)
                    End With
                    e.Graphics.FillPath(Brushes.Black, HumanMask)
                End If
            Case GameStatusNo.Pause
                ' GaugeBrush has alpha 0, so the gauge text's fill is invisible and only the
                ' orange outline shows.
                Using LevelFont As New Font("ＭＳ ゴシック", 48, FontStyle.Bold), DragFont As New Font("ＭＳ ゴシック", 24, FontStyle.Italic), GaugeFamily As New FontFamily("ＭＳ ゴシック"), GaugeBrush As New SolidBrush(Color.FromArgb(&H0))
                    With e.Graphics
                        ' Translation and a vertical scale of 2 draw the level number twice as
                        ' tall starting at y 32; ResetTransform must follow so later drawing is
                        ' unscaled.
                        .TranslateTransform(0, 32)
                        .ScaleTransform(1, 2)
                        .DrawString("Level " & StageLevel.ToString, LevelFont, Brushes.White, CenterX, 0, sf)
                        .ResetTransform()

                        'レベルゲージ
                        'こっちのほうがカスタマイズしやすい
                        Using sf3 As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                            Using levellabel As New Drawing2D.GraphicsPath
                                ' Style 7 combines Bold, Italic and Underline; the text is the
                                ' enum name, such as Normal.
                                levellabel.AddString(MaskLevel.ToString, GaugeFamily, 7, 24, New Point(355, 92), sf3)
                                e.Graphics.FillPath(GaugeBrush, levellabel)
                                e.Graphics.DrawPath(Pens.Orange, levellabel)
                            End Using
                        End Using
                        .DrawString("「ドラッグ」で遊ぶ", DragFont, Brushes.White, CenterX, 192, sf)
                    End With
                End Using
            Case GameStatusNo.Clear
                ' 80 when the cursor is over the text area, otherwise fully opaque.
                Dim Alpha As Integer = CInt(IIf(AlphaFlag, 80, 255))
                e.Graphics.DrawString("クリア！！", New Font("ＭＳ ゴシック", 48, FontStyle.Bold), New SolidBrush(Color.FromArgb(Alpha, Color.Pink)), CenterX, 16, sf)
                e.Graphics.DrawString("「クリック」で次へ進む", New Font("ＭＳ ゴシック", 24, FontStyle.Italic), New SolidBrush(Color.FromArgb(Alpha, Color.White)), CenterX, 112, sf)
            Case GameStatusNo.GameOver
                Dim Alpha As Integer = CInt(IIf(AlphaFlag, 80, 255))
                e.Graphics.DrawString("ゲーム オーバー", New Font("ＭＳ ゴシック", 48, FontStyle.Bold), New SolidBrush(Color.FromArgb(Alpha, Color.LightGray)), CenterX, 16, sf)
                e.Graphics.DrawString("「クリック」でタイトルへ戻る", New Font("ＭＳ ゴシック", 24, FontStyle.Italic), New SolidBrush(Color.FromArgb(Alpha, Color.White)), CenterX, 112, sf)
        End Select
        'カーソルシグナル
        If tmrSign.Enabled Then
            ' Drawn over every state while tmrSign runs, as a yellow ring that marks the cursor
            ' position.
            e.Graphics.DrawEllipse(Pens.Yellow, NowCursor.X - SignRadius, NowCursor.Y - SignRadius, SignRadius * 2, SignRadius * 2)
        End If
    End Sub

    Private Sub tmrSign_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSign.Tick
        ' Radius cycles 0 to 15 and restarts, so the ring pulses outward.
        SignRadius = CByte((SignRadius + 1) Mod 16)
        PicScreen.Refresh()
    End Sub

    Private Sub Title()
        GameStatus = GameStatusNo.Title
        With lstLevel
            .Visible = True
            ' Focus lets the list receive wheel events on the title screen.
            .Focus()
        End With
        ' There is no maze to copy until a game starts.
        MazeCopyToolStripMenuItem.Enabled = False
        StageLevel = 0
        LevelShow()
    End Sub

    ''' <summary>
    ''' Makes a maze of StageLevel + 4 rooms a side and waits in Pause for the first
    ''' press. RoomSize is 512 \ count, so the right and bottom edge lines fall on pixel 512 or before.
    ''' </summary>
    Private Sub Start()
        MazeSize = New Size(StageLevel + 4, StageLevel + 4)
        RoomSize = New Size(512 \ MazeSize.Width, 512 \ MazeSize.Height)
        RoomData = MazeMaker.Make(MazeSize)
        NowRoom = New Point(0, 0)
        ' The cursor starts in the middle of room (0, 0), e.g. (64, 64) at level 0 where rooms are
        ' 128 pixels.
        NowCursor = New Point(RoomSize.Width \ 2, RoomSize.Height \ 2)
        Maze_Draw()
        GameStatus = GameStatusNo.Pause
    End Sub

    Private Sub Maze_Draw()
        ScreenGrp.Grp.Clear(Color.Black)

        ' Cleared to fully transparent so that when this bitmap is drawn onto the maze only the
        ' trail lines appear.
        FootPrintGrp.Grp.Clear(Color.FromArgb(0))

        Dim j As Integer
        For j = 0 To RoomData.GetLength(1) - 1
            Dim i As Integer
            For i = 0 To RoomData.GetLength(0) - 1
                ' Each room draws in its own coordinates starting at 0, 0; ResetTransform after
                ' the draw keeps the offsets from adding up across iterations.
                ScreenGrp.Grp.TranslateTransform(i * RoomSize.Width, j * RoomSize.Height)

                Dim RoomStatus As Room.StatusBit = Room.StatusBit.Nothing
                If (i = 0) AndAlso (j = 0) Then
                    RoomStatus = RoomStatus Or Room.StatusBit.Start
                End If
                If (i = (MazeSize.Width - 1)) AndAlso (j = (MazeSize.Height - 1)) Then
                    RoomStatus = RoomStatus Or Room.StatusBit.Goal
                End If
                ' The right wall flag is set only for the last column and the bottom wall flag
                ' only for the last row, the edges with no room beyond them.
                If i = MazeSize.Width - 1 Then
                    RoomStatus = RoomStatus Or Room.StatusBit.RightWall
                End If
                If j = MazeSize.Height - 1 Then
                    RoomStatus = RoomStatus Or Room.StatusBit.BottomWall
                End If
                RoomData(i, j).Draw(ScreenGrp.Grp, RoomSize, RoomStatus)

                ScreenGrp.Grp.ResetTransform()
            Next i
        Next j

    End Sub

    Private Sub tsslLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsslLevel.Click
        If GameStatus = GameStatusNo.Title Then
            Dim lv As Byte
            ' Input that does not parse or is 15 or more leaves StageLevel unchanged; LevelShow
            ' runs either way.
            If Byte.TryParse(InputBox("0～14", "Level設定", StageLevel.ToString), lv) AndAlso lv < 15 Then
                StageLevel = lv
            End If
            LevelShow()
        End If
    End Sub
    Private Sub LevelShow()
        tsslLevel.Text = "Level " & StageLevel.ToString
    End Sub
    Private Sub ScreenView_On()
        Cursor.Position = PicScreen.PointToScreen(NowCursor)
        ' The maze is set as the box's Image, so anything Paint draws, such as the mask, lands on
        ' top of it.
        PicScreen.Image = ScreenGrp.Bmp
        '背景に見せかけたつもり
    End Sub
    Private Sub ScreenView_Off()
        PicScreen.Image = Nothing
    End Sub
    Private Sub Clip_On()
        PicScreen.Cursor = Cursors.Cross
        ' Confines the system cursor to the picture box's client area while playing.
        Cursor.Clip = PicScreen.RectangleToScreen(PicScreen.ClientRectangle)
    End Sub
    Private Sub Clip_Off()
        PicScreen.Cursor = Cursors.Default
        Cursor.Clip = Nothing
    End Sub
    Private Sub Sign_On()
        SignRadius = 0
        tmrSign.Enabled = True
    End Sub
    Private Sub Sign_Off()
        tmrSign.Enabled = False
    End Sub

    Private Sub MazeCopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MazeCopyToolStripMenuItem.Click
        Clipboard.SetImage(ScreenGrp.Bmp)
    End Sub
End Class
