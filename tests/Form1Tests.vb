' Drives Form1 as a player would: the Game menu through Form.Menu, a square by raising the Click
' that InitializeNButton attached to its panel. All tests sit in one class, so they run one by one.
Public Class Form1Tests

    ''' <summary>
    ''' Shows a fresh Form1 and pumps pending messages with DoEvents, so the window is up before a
    ''' test touches its menu or squares.
    ''' </summary>
    Private Shared Function Start() As Form1
        Dim form As New Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Private Shared Sub Choose(ByVal form As Form1, ByVal text As String)
        ' Looks only in the first top-level menu, Game. Single throws unless exactly one item has
        ' the text, so the "-" separators, which occur twice, cannot be chosen.
        form.Menu.MenuItems(0).MenuItems.Cast(Of MenuItem)().Single(Function(m) m.Text = text).PerformClick()
    End Sub

    ' The square at a row and column, where InitializeNButton puts it.
    Private Shared Function Square(ByVal form As Form1, ByVal row As Integer, ByVal col As Integer) As Panel
        ' Finds a square by its position: row 3, column 2 is the panel at Top 30 + 2*25 = 80 and
        ' Left 20 + 1*25 = 45.
        Return form.Controls.OfType(Of Panel)().Single(Function(p) p.Top = 30 + (row - 1) * 25 And p.Left = 20 + (col - 1) * 25)
    End Function

    Private Shared Sub Click(ByVal form As Form1, ByVal row As Integer, ByVal col As Integer)
        ' OnClick is protected on Control, so reflection calls it on the panel; that raises Click
        ' and reaches the form's handler just as a mouse click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Square(form, row, col), New Object() {EventArgs.Empty})
    End Sub

    Private Shared Function MoveText(ByVal form As Form1) As String
        ' The move counter is taken to be the only panel with child controls, because the squares
        ' have none; Single fails if that stops holding.
        Dim pnlMove As Panel = form.Controls.OfType(Of Panel)().Single(Function(p) p.Controls.Count > 0)
        Assert.True(pnlMove.Visible)
        Return pnlMove.Controls(0).Text
    End Function

    ' Runs an action that shows a modal message box; a timer reads the box's text and closes it.
    Private Shared Function MessageOf(ByVal action As Action) As String
        Dim text As String = Nothing
        ' This Timer ticks through the message loop, which the modal box keeps running, so the
        ' handler can read the box while action is still blocked. If no box opens, text stays
        ' Nothing.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms
                                           If box.GetType().Name.Contains("MessageBox") Then
                                               text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                                               box.Close()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return text
    End Function

    <Fact>
    Public Sub StartShowsTitlePictureAndGameMenu()
        Using form As Form1 = Start()
            Dim resources As New Resources.ResourceManager(GetType(Form1))
            Assert.Equal("Knight Move 2.0", form.Text)
            ' Sizes are compared because the image loaded here and the one on the form are
            ' separate objects.
            Assert.Equal(resources.GetObject("PictureBox1.Image").Size, form.Controls.OfType(Of PictureBox)().Single().Image.Size)
            Assert.Equal(resources.GetObject("$this.Icon").Size, form.Icon.Size)
            Assert.Equal("Game", form.Menu.MenuItems(0).Text)
            Assert.Equal({"New Game", "-", "How to play", "About...", "-", "Exit"}, form.Menu.MenuItems(0).MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
        End Using
    End Sub

    <Fact>
    Public Sub NewGameDrawsTheBoardAfresh()
        Using form As Form1 = Start()
            Choose(form, "New Game")
            Click(form, 1, 1)
            Click(form, 2, 3)
            Choose(form, "New Game")
            Assert.Empty(form.Controls.OfType(Of PictureBox)())
            ' 64 squares plus the move panel.
            Assert.Equal(65, form.Controls.OfType(Of Panel)().Count())
            For row As Integer = 1 To 8
                For col As Integer = 1 To 8
                    ' Squares where row + col is even, such as (1,1), are WhiteSmoke; odd ones,
                    ' such as (1,2), are Gray.
                    Assert.Equal(If((row + col) Mod 2 = 0, Color.WhiteSmoke, Color.Gray), Square(form, row, col).BackColor)
                    Assert.True(Square(form, row, col).Enabled)
                Next
            Next
            Assert.Equal("Move: 0", MoveText(form))
        End Using
    End Sub

    <Fact>
    Public Sub KnightMovesOnlyByItsJump()
        Using form As Form1 = Start()
            Choose(form, "New Game")
            Click(form, 1, 8)
            ' Square 18 is 10 indexes from square 8, as a jump would be, but the column moves by
            ' 6, so the click must be ignored.
            Click(form, 3, 2) ' wraps across the edge
            Click(form, 1, 6) ' no knight's jump
            ' The starting square counts as move 1, and both rejected clicks leave the count
            ' there.
            Assert.Equal("Move: 1", MoveText(form))
            Assert.Equal(Color.Gray, Square(form, 3, 2).BackColor)
            Assert.Equal(Color.Gray, Square(form, 1, 6).BackColor)
            Click(form, 2, 6)
            Click(form, 3, 8)
            Assert.Equal("Move: 3", MoveText(form))
            ' The expected colours: Goldenrod for the first square, Gold for squares passed
            ' through, Red for the knight's current square. All three are disabled.
            Assert.Equal(Color.Goldenrod, Square(form, 1, 8).BackColor)
            Assert.Equal(Color.Gold, Square(form, 2, 6).BackColor)
            Assert.Equal(Color.Red, Square(form, 3, 8).BackColor)
            Assert.False(Square(form, 1, 8).Enabled Or Square(form, 2, 6).Enabled Or Square(form, 3, 8).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub FullTourWinsTheGame()
        ' Square numbers run row by row from 1 to 64. For example, 11 is row (10 \ 8) + 1 = 2,
        ' column (10 Mod 8) + 1 = 3.
        Dim tour() As Integer = {1, 11, 5, 15, 32, 47, 64, 54, 48, 63, 53, 59, 49, 34, 17, 2, 12, 6, 16, 22, 7, 24, 39, 56, 62, 52, 58, 41, 51, 57, 42, 25,
                                 10, 4, 14, 8, 23, 40, 55, 61, 46, 31, 37, 27, 21, 38, 44, 29, 19, 36, 30, 13, 28, 45, 60, 50, 35, 20, 26, 43, 33, 18, 3, 9}
        Using form As Form1 = Start()
            Choose(form, "New Game")
            ' Plays all but the last square. The final entry, 9 (row 2, column 1), is clicked
            ' separately so its message can be captured.
            For i As Integer = 0 To 62
                Click(form, (tour(i) - 1) \ 8 + 1, (tour(i) - 1) Mod 8 + 1)
            Next
            Assert.Equal("Move: 63", MoveText(form))
            Assert.Equal("You won the Game!", MessageOf(Sub() Click(form, 2, 1)))
        End Using
    End Sub

    <Fact>
    Public Sub HowToPlayShowsItsMessage()
        Using form As Form1 = Start()
            Assert.Equal("Just Have Fun", MessageOf(Sub() Choose(form, "How to play")))
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheCopyright()
        Using form As Form1 = Start()
            Assert.StartsWith("Copyright 2005", MessageOf(Sub() Choose(form, "About...")))
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        ' No Using is needed here, because Exit is expected to dispose the form itself, and that
        ' is what gets asserted.
        Dim form As Form1 = Start()
        Choose(form, "Exit")
        Assert.True(form.IsDisposed)
    End Sub

End Class
