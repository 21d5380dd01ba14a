Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblWarten As System.Windows.Forms.Label
    Friend WithEvents cmdSelectDir As System.Windows.Forms.Button
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents lblkeinbild As System.Windows.Forms.Label
    Friend WithEvents txtDir As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblWarten = New System.Windows.Forms.Label
        Me.cmdSelectDir = New System.Windows.Forms.Button
        Me.txtDir = New System.Windows.Forms.TextBox
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.lblkeinbild = New System.Windows.Forms.Label
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem1.Text = "DestinAtor 6 Backup"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.Text = "Information"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Programm"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Version"
        '
        'MenuItem5
        '
        Me.MenuItem5.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem5.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem5.Text = "Zielpfad"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "editieren"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "sichern"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "ausführen"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "wiederherstellen"
        '
        'MenuItem10
        '
        Me.MenuItem10.Text = "beenden"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Size = New System.Drawing.Size(240, 295)
        '
        'lblWarten
        '
        Me.lblWarten.Enabled = False
        Me.lblWarten.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblWarten.Location = New System.Drawing.Point(20, 36)
        Me.lblWarten.Size = New System.Drawing.Size(200, 60)
        Me.lblWarten.Text = "Bitte warten - Die Ausführung kann je nach Geschwindigkeit und Datenmenge einige " & _
                "Zeit in Anspruch nehmen !!!"
        Me.lblWarten.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblWarten.Visible = False
        '
        'cmdSelectDir
        '
        Me.cmdSelectDir.Location = New System.Drawing.Point(191, 137)
        Me.cmdSelectDir.Size = New System.Drawing.Size(37, 20)
        Me.cmdSelectDir.Text = "..."
        Me.cmdSelectDir.Visible = False
        '
        'txtDir
        '
        Me.txtDir.Location = New System.Drawing.Point(7, 136)
        Me.txtDir.Size = New System.Drawing.Size(178, 21)
        Me.txtDir.Text = "\CF-Karte\"
        Me.txtDir.Visible = False
        '
        'lblkeinbild
        '
        Me.lblkeinbild.Enabled = False
        Me.lblkeinbild.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblkeinbild.Location = New System.Drawing.Point(20, 200)
        Me.lblkeinbild.Size = New System.Drawing.Size(200, 65)
        Me.lblkeinbild.Text = "Kein Hintergrundbild geladen. Um ein Bild zu laden, unter '\Windows\awswconfig.gif' " & _
                "ein Bild im .GIF Format hinterlegen."
        Me.lblkeinbild.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblkeinbild.Visible = False
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(234, 295)
        Me.Controls.Add(Me.lblkeinbild)
        Me.Controls.Add(Me.lblWarten)
        Me.Controls.Add(Me.cmdSelectDir)
        Me.Controls.Add(Me.txtDir)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Menu = Me.MainMenu1
        Me.Text = "DestinAtor 6 Backup"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

End Class
