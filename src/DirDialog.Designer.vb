Partial Class DirDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents selectBtn As System.Windows.Forms.Button
    Friend WithEvents cancelBtn As System.Windows.Forms.Button
    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents panel2 As System.Windows.Forms.Panel
    Friend WithEvents treeView1 As System.Windows.Forms.TreeView
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents textBox1 As System.Windows.Forms.TextBox

    'Die Form überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)

    End Sub

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Sie kann mit dem Windows Form-Designer modifiziert werden.  
    'Das Bearbeiten mit dem Code-Editor kann zu Fehlern führen.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DirDialog))
        Me.treeView1 = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.panel2 = New System.Windows.Forms.Panel
        Me.cancelBtn = New System.Windows.Forms.Button
        Me.selectBtn = New System.Windows.Forms.Button
        Me.panel1 = New System.Windows.Forms.Panel
        Me.label1 = New System.Windows.Forms.Label
        Me.textBox1 = New System.Windows.Forms.TextBox
        Me.treeView1.ImageList = Me.ImageList1
        Me.treeView1.SelectedImageIndex = 1
        Me.treeView1.Size = New System.Drawing.Size(240, 224)
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), Global.System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), Global.System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(15, 15)
        Me.panel2.Controls.Add(Me.cancelBtn)
        Me.panel2.Controls.Add(Me.selectBtn)
        Me.panel2.Location = New System.Drawing.Point(0, 264)
        Me.panel2.Size = New System.Drawing.Size(240, 32)
        Me.cancelBtn.Location = New System.Drawing.Point(2, 8)
        Me.cancelBtn.Size = New System.Drawing.Size(70, 19)
        Me.cancelBtn.Text = "Abbrechen"
        Me.selectBtn.Location = New System.Drawing.Point(168, 8)
        Me.selectBtn.Size = New System.Drawing.Size(70, 19)
        Me.selectBtn.Text = "Auswählen"
        Me.panel1.Controls.Add(Me.label1)
        Me.panel1.Controls.Add(Me.textBox1)
        Me.panel1.Location = New System.Drawing.Point(0, 229)
        Me.panel1.Size = New System.Drawing.Size(240, 36)
        Me.label1.Location = New System.Drawing.Point(2, 0)
        Me.label1.Size = New System.Drawing.Size(260, 12)
        Me.label1.Text = "Pfad:"
        Me.textBox1.Location = New System.Drawing.Point(2, 14)
        Me.textBox1.Size = New System.Drawing.Size(236, 20)
        Me.textBox1.Text = ""
        Me.ClientSize = New System.Drawing.Size(240, 297)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.treeView1)
        Me.Controls.Add(Me.panel2)
        Me.Text = "Ordnerauswahl"

    End Sub

End Class
