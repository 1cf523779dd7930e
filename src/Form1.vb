''' <summary>
''' Runs a knight's tour puzzle on an 8 by 8 grid of panels that are created at run time. A new game
''' disposes the old panels, resets the move counter and builds 64 clickable panels. Each click goes
''' to MB_Click, which works out the square from the panel's position and asks CanMove whether it is
''' a knight's jump from the previous square. An accepted square turns red, the previous square is
''' repainted gold and visited panels are disabled. Reaching 64 moves shows a win message.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "MyCode"

    Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1)
    End Sub

    ''' <summary>
    ''' Cell size in pixels; with the two offsets it fixes the layout that CanMove and MB_Click turn
    ''' back into row and column.
    ''' </summary>
    Const bsize As Integer = 25
    Const otstupx As Integer = 30
    Const otstupy As Integer = 20
    ''' <summary>
    ''' Number of squares visited so far; zero lets the next click pick any starting square.
    ''' </summary>
    Dim xod As Integer
    Dim LastButton As Panel
    Dim LastColor As Color
    Dim LastN As Integer

    Private clLight, clDark As Color

    Private AMoves(63) As Integer ' 8 x 8

    Private Sub Update_Xod(ByVal xodinc As Integer)
        ' An argument of -1 resets the counter for a new game; any other value is added to it.
        If xodinc = -1 Then
            xod = 0
        Else
            xod += xodinc
        End If
        PnlMove.Show()
        Me.LabelMove.Text = "Move: " + xod.ToString
    End Sub

    Private Sub MExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MExit.Click
        Me.Close()
    End Sub

    Private Function IsLight(ByVal x As Integer, ByVal y As Integer) As Boolean
        ' True when row and column are both even or both odd, so (1,1) is light and (1,2) is dark;
        ' swapping the arguments gives the same result.
        If (y / 2 = Math.Round(y / 2)) And (x / 2 = Math.Round(x / 2)) Or _
        (Not (y / 2 = Math.Round(y / 2))) And (Not (x / 2 = Math.Round(x / 2))) Then _
            IsLight = True Else IsLight = False
    End Function

    Private Function CanMove(ByVal n As Integer) As Boolean
        If xod = 0 Then
            Return True
        End If
        Dim dif As Integer
        Dim y As Integer ' Курс. позиция на чем ходили
        Dim x As Integer
        ' Decodes row and column from the panel position. It must mirror InitializeNButton, where
        ' Top uses otstupx and Left uses otstupy.
        y = ((LastButton.Top - otstupx) / bsize) + 1
        x = ((LastButton.Left - otstupy) / bsize) + 1
        'n - Номер ячейки, куда ходим
        dif = Math.Abs(((y - 1) * 8 + x) - n)
        ' The column check stops wraparound: from square 1 (row 1, column 1) to square 7 the
        ' difference is 6, but the columns differ by 6, so the move is refused.
        If (dif = 6 Or dif = 10 Or dif = 15 Or dif = 17) And Math.Abs(x - ((n - 1) Mod 8 + 1)) <= 2 Then
            Return True
        Else : Return False
        End If
    End Function

    Private Sub MB_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CurButton As Panel, n As Integer
        CurButton = sender
        Dim x As Integer, y As Integer
        ' Top 30 gives row 1 and each further 25 pixels adds a row, so Top 105 is row 4.
        y = ((CurButton.Top - otstupx) / bsize) + 1
        x = ((CurButton.Left - otstupy) / bsize) + 1
        n = ((y - 1) * 8 + x)
        If CanMove(n) Then ' если можно ходить на эту ячейку то рисуем все
            If LastButton Is Nothing = False Then
                LastButton.BackColor = LastColor
            End If
            If IsLight(y, x) Then LastColor = Color.Gold Else LastColor = Color.Goldenrod
            CurButton.BackColor = Color.Red
            LastButton = CurButton
            LastN = n
            Update_Xod(1)
            ' A disabled panel raises no Click, so a visited square cannot be chosen again.
            CurButton.Enabled = False
        End If
        If xod = 64 Then
            MsgBox("You won the Game!", MsgBoxStyle.Exclamation, "Congtatulations")
        End If
    End Sub


    Private Sub InitializeNButton(ByVal x As Integer, ByVal y As Integer)
        Dim MB As New Panel
        MB.Parent = Me
        MB.Width = bsize
        MB.Height = bsize
        MB.Text = x * y
        MB.Top = otstupx + (x - 1) * bsize
        MB.Left = otstupy + (y - 1) * bsize ' свойства перемноожить
        If IsLight(x, y) Then MB.BackColor = clLight Else MB.BackColor = clDark
        AddHandler MB.Click, AddressOf MB_Click
        Me.Controls.Add(MB)
    End Sub

    Private Sub MNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNew.Click
        Dim i, j As Integer ' x y
        Dim ctl As Control
        For i = 0 To 64 - 1 ' всего клеток : 8*8
            AMoves(i) = 0
        Next i
        clDark = Color.Gray
        clLight = Color.WhiteSmoke
        LastButton = Nothing
        PictureBox1.Dispose()
        Application.DoEvents()
        ' Looping backward keeps the remaining indices valid, because disposing a control removes
        ' it from Controls.
        For i = Controls.Count - 1 To 0 Step -1
            ctl = Controls(i)
            If TypeOf (ctl) Is Panel And ctl IsNot PnlMove Then ' delete only previously created buttons
                ctl.Dispose()
            End If
        Next i
        Update_Xod(-1)
        ' The outer index is the row and the inner index is the column, matching how
        ' InitializeNButton sets Top and Left.
        For i = 1 To 8
            For j = 1 To 8
                InitializeNButton(i, j)
            Next j
        Next i
    End Sub

    Private Sub MAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MAbout.Click
        MessageBox.Show("Copyright 2005 John Sample" & vbCrLf & "Russia, Sampletown" & vbCrLf & "http://knightmove.example" & vbCrLf & vbCrLf & _
                       "Especially for my Moscow friends:" & vbCrLf & "Ivan and Boris")
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        MsgBox("Just Have Fun")
    End Sub

#End Region

End Class
