Partial Class BrowseField
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents PanelIndent As System.Windows.Forms.Panel
    Friend WithEvents PanelPicture As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LabelTop As System.Windows.Forms.Label
    Friend WithEvents LabelLeft As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BrowseField))
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelTop = New System.Windows.Forms.Label()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.PanelPicture = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PanelIndent = New System.Windows.Forms.Panel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.LabelLeft = New System.Windows.Forms.Label()
        Me.PanelTop.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelPicture.SuspendLayout()
        Me.PanelIndent.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelTop)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(288, 20)
        Me.PanelTop.TabIndex = 0
        '
        'LabelTop
        '
        Me.LabelTop.AutoSize = True
        Me.LabelTop.Location = New System.Drawing.Point(0, 2)
        Me.LabelTop.Name = "LabelTop"
        Me.LabelTop.Size = New System.Drawing.Size(43, 16)
        Me.LabelTop.TabIndex = 1
        Me.LabelTop.Text = "Caption"
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.TextBox1)
        Me.PanelBottom.Controls.Add(Me.PanelPicture)
        Me.PanelBottom.Controls.Add(Me.PanelIndent)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBottom.Location = New System.Drawing.Point(0, 20)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(288, 20)
        Me.PanelBottom.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.AllowDrop = True
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(264, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = ""
        '
        'PanelPicture
        '
        Me.PanelPicture.Controls.Add(Me.PictureBox1)
        Me.PanelPicture.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelPicture.Location = New System.Drawing.Point(264, 0)
        Me.PanelPicture.Name = "PanelPicture"
        Me.PanelPicture.Size = New System.Drawing.Size(24, 20)
        Me.PanelPicture.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'PanelIndent
        '
        Me.PanelIndent.Controls.Add(Me.LabelLeft)
        Me.PanelIndent.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelIndent.Location = New System.Drawing.Point(0, 0)
        Me.PanelIndent.Name = "PanelIndent"
        Me.PanelIndent.Size = New System.Drawing.Size(0, 20)
        Me.PanelIndent.TabIndex = 0
        '
        'LabelLeft
        '
        Me.LabelLeft.AutoSize = True
        Me.LabelLeft.Location = New System.Drawing.Point(0, 3)
        Me.LabelLeft.Name = "LabelLeft"
        Me.LabelLeft.Size = New System.Drawing.Size(43, 16)
        Me.LabelLeft.TabIndex = 2
        Me.LabelLeft.Text = "Caption"
        Me.LabelLeft.Visible = False
        '
        'BrowseField
        '
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelTop)
        Me.Name = "BrowseField"
        Me.Size = New System.Drawing.Size(288, 40)
        Me.PanelTop.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelPicture.ResumeLayout(False)
        Me.PanelIndent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
