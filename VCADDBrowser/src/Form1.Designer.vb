<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
    Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton
    Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
    Me.PasteToolStripButton = New System.Windows.Forms.ToolStripButton
    Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
    Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton
    Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton
    Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
    Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
    Me.Black = New System.Windows.Forms.ToolStripButton
    Me.AllBlackCbo = New System.Windows.Forms.ToolStripComboBox
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
    Me.tbLW = New System.Windows.Forms.ToolStripTextBox
    Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
    Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
    Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
    Me.StatusBar = New System.Windows.Forms.ToolStripStatusLabel
    Me.RGB = New System.Windows.Forms.ToolStripStatusLabel
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
    Me.ToolStrip1.SuspendLayout()
    Me.StatusStrip1.SuspendLayout()
    Me.Panel1.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'ToolStrip1
    '
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripButton, Me.SaveToolStripButton, Me.PasteToolStripButton, Me.toolStripSeparator, Me.PrintToolStripButton, Me.ToolStripButton3, Me.ToolStripButton10, Me.toolStripSeparator1, Me.ToolStripSeparator11, Me.ToolStripButton4, Me.ToolStripButton6, Me.ToolStripLabel1, Me.ToolStripButton7, Me.ToolStripSeparator2, Me.Black, Me.AllBlackCbo, Me.ToolStripSeparator3, Me.ToolStripButton1, Me.ToolStripSeparator4, Me.ToolStripLabel2, Me.tbLW, Me.ToolStripSeparator5, Me.ToolStripSeparator6, Me.ToolStripButton2, Me.ToolStripComboBox1})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.ToolStrip1.Size = New System.Drawing.Size(1122, 25)
    Me.ToolStrip1.TabIndex = 1
    Me.ToolStrip1.Text = "ToolStrip1"
    '
    'OpenToolStripButton
    '
    Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
    Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.OpenToolStripButton.Name = "OpenToolStripButton"
    Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
    Me.OpenToolStripButton.Text = "&Open"
    Me.OpenToolStripButton.ToolTipText = "Select a File to Convert from VCD to HTML/SVG or View and HTML File"
    '
    'SaveToolStripButton
    '
    Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
    Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.SaveToolStripButton.Name = "SaveToolStripButton"
    Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
    Me.SaveToolStripButton.Text = "&Save"
    Me.SaveToolStripButton.ToolTipText = "Save HTML/SVG File to Disk"
    '
    'PasteToolStripButton
    '
    Me.PasteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.PasteToolStripButton.Image = CType(resources.GetObject("PasteToolStripButton.Image"), System.Drawing.Image)
    Me.PasteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.PasteToolStripButton.Name = "PasteToolStripButton"
    Me.PasteToolStripButton.Size = New System.Drawing.Size(23, 22)
    Me.PasteToolStripButton.Text = "Save File and Copy File to Clipboard"
    '
    'toolStripSeparator
    '
    Me.toolStripSeparator.Name = "toolStripSeparator"
    Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
    '
    'PrintToolStripButton
    '
    Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
    Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.PrintToolStripButton.Name = "PrintToolStripButton"
    Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
    Me.PrintToolStripButton.Text = "&Print"
    Me.PrintToolStripButton.ToolTipText = "Print Current Document"
    '
    'ToolStripButton3
    '
    Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
    Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton3.Name = "ToolStripButton3"
    Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton3.Text = "ToolStripButton3"
    Me.ToolStripButton3.ToolTipText = "Page Setup"
    '
    'ToolStripButton10
    '
    Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
    Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton10.Name = "ToolStripButton10"
    Me.ToolStripButton10.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton10.Text = "Printer Setup"
    '
    'toolStripSeparator1
    '
    Me.toolStripSeparator1.Name = "toolStripSeparator1"
    Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
    '
    'ToolStripSeparator11
    '
    Me.ToolStripSeparator11.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
    Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
    '
    'ToolStripButton4
    '
    Me.ToolStripButton4.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.ToolStripButton4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
    Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton4.Name = "ToolStripButton4"
    Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton4.Text = "+"
    Me.ToolStripButton4.ToolTipText = "Zoom In"
    '
    'ToolStripButton6
    '
    Me.ToolStripButton6.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton6.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
    Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton6.Name = "ToolStripButton6"
    Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton6.Text = "-"
    Me.ToolStripButton6.ToolTipText = "Zoom Out"
    '
    'ToolStripLabel1
    '
    Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.ToolStripLabel1.Name = "ToolStripLabel1"
    Me.ToolStripLabel1.Size = New System.Drawing.Size(118, 22)
    Me.ToolStripLabel1.Text = "Ctrl + Scroll to Zoom"
    '
    'ToolStripButton7
    '
    Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
    Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton7.Name = "ToolStripButton7"
    Me.ToolStripButton7.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton7.Text = "ToolStripButton7"
    Me.ToolStripButton7.ToolTipText = "Zoom Extents"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
    '
    'Black
    '
    Me.Black.BackColor = System.Drawing.SystemColors.ControlLightLight
    Me.Black.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.Black.Enabled = False
    Me.Black.Image = CType(resources.GetObject("Black.Image"), System.Drawing.Image)
    Me.Black.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.Black.Name = "Black"
    Me.Black.Size = New System.Drawing.Size(23, 22)
    Me.Black.Text = "All Colors Black"
    Me.Black.ToolTipText = "All Colors Black"
    '
    'AllBlackCbo
    '
    Me.AllBlackCbo.AutoSize = False
    Me.AllBlackCbo.Name = "AllBlackCbo"
    Me.AllBlackCbo.Size = New System.Drawing.Size(50, 23)
    Me.AllBlackCbo.ToolTipText = "All Colors Black Exception Color"
    '
    'ToolStripSeparator3
    '
    Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
    Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
    '
    'ToolStripButton1
    '
    Me.ToolStripButton1.BackColor = System.Drawing.SystemColors.ControlLightLight
    Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ToolStripButton1.Enabled = False
    Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
    Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton1.Name = "ToolStripButton1"
    Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
    Me.ToolStripButton1.Text = "White Background"
    Me.ToolStripButton1.ToolTipText = "White Background"
    '
    'ToolStripSeparator4
    '
    Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
    Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
    '
    'ToolStripLabel2
    '
    Me.ToolStripLabel2.Name = "ToolStripLabel2"
    Me.ToolStripLabel2.Size = New System.Drawing.Size(97, 22)
    Me.ToolStripLabel2.Text = "Base Line Weight"
    '
    'tbLW
    '
    Me.tbLW.Name = "tbLW"
    Me.tbLW.Size = New System.Drawing.Size(50, 25)
    Me.tbLW.Text = "0.4"
    Me.tbLW.ToolTipText = "Sets Line Width in SVG Image"
    '
    'ToolStripSeparator5
    '
    Me.ToolStripSeparator5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
    Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
    '
    'ToolStripSeparator6
    '
    Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
    Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
    '
    'ToolStripButton2
    '
    Me.ToolStripButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
    Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton2.Name = "ToolStripButton2"
    Me.ToolStripButton2.Size = New System.Drawing.Size(73, 22)
    Me.ToolStripButton2.Text = "Version Info"
    Me.ToolStripButton2.ToolTipText = "Vesion Info"
    '
    'ToolStripComboBox1
    '
    Me.ToolStripComboBox1.AutoSize = False
    Me.ToolStripComboBox1.DropDownWidth = 150
    Me.ToolStripComboBox1.Items.AddRange(New Object() {"Explode Vector Fonts", "Replace Vector With TT"})
    Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
    Me.ToolStripComboBox1.Size = New System.Drawing.Size(150, 23)
    Me.ToolStripComboBox1.Text = "Explode Vector Fonts"
    Me.ToolStripComboBox1.ToolTipText = "Vector Font Setting"
    '
    'OpenFileDialog1
    '
    Me.OpenFileDialog1.FileName = "OpenFileDialog1"
    '
    'StatusStrip1
    '
    Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusBar, Me.RGB})
    Me.StatusStrip1.Location = New System.Drawing.Point(0, 571)
    Me.StatusStrip1.Name = "StatusStrip1"
    Me.StatusStrip1.Size = New System.Drawing.Size(1122, 22)
    Me.StatusStrip1.TabIndex = 13
    Me.StatusStrip1.Text = "StatusStrip1"
    '
    'StatusBar
    '
    Me.StatusBar.Name = "StatusBar"
    Me.StatusBar.Size = New System.Drawing.Size(77, 17)
    Me.StatusBar.Text = "Status: Ready"
    '
    'RGB
    '
    Me.RGB.Name = "RGB"
    Me.RGB.Size = New System.Drawing.Size(0, 17)
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.WebBrowser1)
    Me.Panel1.Controls.Add(Me.PictureBox1)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel1.Location = New System.Drawing.Point(0, 25)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(1122, 546)
    Me.Panel1.TabIndex = 16
    '
    'WebBrowser1
    '
    Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
    Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
    Me.WebBrowser1.Name = "WebBrowser1"
    Me.WebBrowser1.Size = New System.Drawing.Size(1122, 546)
    Me.WebBrowser1.TabIndex = 0
    '
    'PictureBox1
    '
    Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(1122, 546)
    Me.PictureBox1.TabIndex = 0
    Me.PictureBox1.TabStop = False
    Me.PictureBox1.Visible = False
    '
    'Form1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1122, 593)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.StatusStrip1)
    Me.Controls.Add(Me.ToolStrip1)
    Me.Name = "Form1"
    Me.Text = "Browser"
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.StatusStrip1.ResumeLayout(False)
    Me.StatusStrip1.PerformLayout()
    Me.Panel1.ResumeLayout(False)
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
  Friend WithEvents PasteToolStripButton As System.Windows.Forms.ToolStripButton
  Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
  Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
  Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
  Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
  Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
  Friend WithEvents StatusBar As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents Black As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents RGB As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
  Friend WithEvents tbLW As System.Windows.Forms.ToolStripTextBox
  Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
  Friend WithEvents AllBlackCbo As System.Windows.Forms.ToolStripComboBox
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
  Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
  Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox

End Class
