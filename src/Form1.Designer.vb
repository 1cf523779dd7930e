Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents MFile As System.Windows.Forms.MenuItem
    Friend WithEvents MExit As System.Windows.Forms.MenuItem
    Friend WithEvents MNew As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents PnlMove As System.Windows.Forms.Panel
    Friend WithEvents LabelMove As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.MainMenu = New System.Windows.Forms.MainMenu
        Me.MFile = New System.Windows.Forms.MenuItem
        Me.MNew = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MAbout = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MExit = New System.Windows.Forms.MenuItem
        Me.LabelMove = New System.Windows.Forms.Label
        Me.PnlMove = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.Add(Me.MFile)
        '
        'MFile
        '
        Me.MFile.MenuItems.Add(Me.MNew)
        Me.MFile.MenuItems.Add(Me.MenuItem1)
        Me.MFile.MenuItems.Add(Me.MenuItem2)
        Me.MFile.MenuItems.Add(Me.MAbout)
        Me.MFile.MenuItems.Add(Me.MenuItem5)
        Me.MFile.MenuItems.Add(Me.MExit)
        Me.MFile.Text = "Game"
        '
        'MNew
        '
        Me.MNew.Text = "New Game"
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "-"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "How to play"
        '
        'MAbout
        '
        Me.MAbout.Text = "About..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "-"
        '
        'MExit
        '
        Me.MExit.Text = "Exit"
        '
        'LabelMove
        '
        Me.LabelMove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelMove.ForeColor = System.Drawing.Color.Lime
        Me.LabelMove.Location = New System.Drawing.Point(1, 2)
        Me.LabelMove.Size = New System.Drawing.Size(63, 20)
        Me.LabelMove.Text = "Move:"
        '
        'PnlMove
        '
        Me.PnlMove.BackColor = System.Drawing.Color.Black
        Me.PnlMove.Controls.Add(Me.LabelMove)
        Me.PnlMove.Location = New System.Drawing.Point(4, 3)
        Me.PnlMove.Size = New System.Drawing.Size(64, 17)
        Me.PnlMove.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 32)
        Me.PictureBox1.Size = New System.Drawing.Size(224, 208)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Form1
        '
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PnlMove)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu
        Me.Text = "Knight Move 2.0"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

End Class
