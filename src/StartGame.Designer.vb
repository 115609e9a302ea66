<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartGame
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StartGame))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lbl_3 = New System.Windows.Forms.Label()
        Me.lbl_2 = New System.Windows.Forms.Label()
        Me.lbl_1 = New System.Windows.Forms.Label()
        Me.ErgebnissTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_currenttime5min = New System.Windows.Forms.Label()
        Me.lbl_currenttime = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stlbl_file = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Picstilledauer = New System.Windows.Forms.PictureBox()
        Me.pic_neuartig = New System.Windows.Forms.PictureBox()
        Me.pic_klassisch = New System.Windows.Forms.PictureBox()
        Me.pic_playadmin = New System.Windows.Forms.PictureBox()
        Me.pic_kettevor = New System.Windows.Forms.PictureBox()
        Me.pic_kettezur = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pic_repeat = New System.Windows.Forms.PictureBox()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.ButtonFlaechen1 = New ButtonFlaechen()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.Picstilledauer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_neuartig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_klassisch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_playadmin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_kettevor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_kettezur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_repeat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1640, 211)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 18)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Mitarbeiter"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1667, 475)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 18)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Projekt"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1655, 689)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 18)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Leistung"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Time.ico")
        Me.ImageList1.Images.SetKeyName(1, "Time.ico")
        '
        'lbl_3
        '
        Me.lbl_3.AutoSize = True
        Me.lbl_3.BackColor = System.Drawing.Color.Transparent
        Me.lbl_3.Enabled = False
        Me.lbl_3.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_3.ForeColor = System.Drawing.Color.White
        Me.lbl_3.Location = New System.Drawing.Point(427, 12)
        Me.lbl_3.Name = "lbl_3"
        Me.lbl_3.Size = New System.Drawing.Size(28, 29)
        Me.lbl_3.TabIndex = 26
        Me.lbl_3.Text = "Y"
        Me.lbl_3.Visible = False
        '
        'lbl_2
        '
        Me.lbl_2.AutoSize = True
        Me.lbl_2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_2.Enabled = False
        Me.lbl_2.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_2.ForeColor = System.Drawing.Color.White
        Me.lbl_2.Location = New System.Drawing.Point(393, 11)
        Me.lbl_2.Name = "lbl_2"
        Me.lbl_2.Size = New System.Drawing.Size(28, 29)
        Me.lbl_2.TabIndex = 25
        Me.lbl_2.Text = "Y"
        Me.lbl_2.Visible = False
        '
        'lbl_1
        '
        Me.lbl_1.AutoSize = True
        Me.lbl_1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_1.Enabled = False
        Me.lbl_1.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_1.ForeColor = System.Drawing.Color.White
        Me.lbl_1.Location = New System.Drawing.Point(359, 11)
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Size = New System.Drawing.Size(28, 29)
        Me.lbl_1.TabIndex = 24
        Me.lbl_1.Text = "Y"
        Me.lbl_1.Visible = False
        '
        'ErgebnissTimer
        '
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Picstilledauer)
        Me.Panel1.Controls.Add(Me.pic_neuartig)
        Me.Panel1.Controls.Add(Me.pic_klassisch)
        Me.Panel1.Controls.Add(Me.pic_playadmin)
        Me.Panel1.Controls.Add(Me.pic_kettevor)
        Me.Panel1.Controls.Add(Me.pic_kettezur)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lbl_currenttime5min)
        Me.Panel1.Controls.Add(Me.lbl_currenttime)
        Me.Panel1.Controls.Add(Me.pic_repeat)
        Me.Panel1.Location = New System.Drawing.Point(12, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(113, 307)
        Me.Panel1.TabIndex = 34
        '
        'lbl_currenttime5min
        '
        Me.lbl_currenttime5min.AutoSize = True
        Me.lbl_currenttime5min.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_currenttime5min.ForeColor = System.Drawing.Color.White
        Me.lbl_currenttime5min.Location = New System.Drawing.Point(3, 94)
        Me.lbl_currenttime5min.Name = "lbl_currenttime5min"
        Me.lbl_currenttime5min.Size = New System.Drawing.Size(86, 18)
        Me.lbl_currenttime5min.TabIndex = 21
        Me.lbl_currenttime5min.Tag = "1"
        Me.lbl_currenttime5min.Text = "00:00:00"
        Me.lbl_currenttime5min.Visible = False
        '
        'lbl_currenttime
        '
        Me.lbl_currenttime.AutoSize = True
        Me.lbl_currenttime.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_currenttime.ForeColor = System.Drawing.Color.White
        Me.lbl_currenttime.Location = New System.Drawing.Point(3, 123)
        Me.lbl_currenttime.Name = "lbl_currenttime"
        Me.lbl_currenttime.Size = New System.Drawing.Size(86, 18)
        Me.lbl_currenttime.TabIndex = 20
        Me.lbl_currenttime.Text = "00:00:00"
        Me.lbl_currenttime.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlbl_file})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 623)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(889, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 35
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'stlbl_file
        '
        Me.stlbl_file.Name = "stlbl_file"
        Me.stlbl_file.Size = New System.Drawing.Size(40, 17)
        Me.stlbl_file.Text = "fx0000"
        '
        'Picstilledauer
        '
        Me.Picstilledauer.BackColor = System.Drawing.Color.Transparent
        Me.Picstilledauer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Picstilledauer.Image = My.Resources.Resources.Clock
        Me.Picstilledauer.Location = New System.Drawing.Point(5, 261)
        Me.Picstilledauer.Name = "Picstilledauer"
        Me.Picstilledauer.Size = New System.Drawing.Size(48, 43)
        Me.Picstilledauer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Picstilledauer.TabIndex = 40
        Me.Picstilledauer.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Picstilledauer, "Mindest Stilledauer zwischen den Reizen festlegen.")
        '
        'pic_neuartig
        '
        Me.pic_neuartig.BackColor = System.Drawing.Color.Transparent
        Me.pic_neuartig.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_neuartig.Image = My.Resources.Resources.einsteinsmil_green
        Me.pic_neuartig.Location = New System.Drawing.Point(59, 262)
        Me.pic_neuartig.Name = "pic_neuartig"
        Me.pic_neuartig.Size = New System.Drawing.Size(48, 43)
        Me.pic_neuartig.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_neuartig.TabIndex = 39
        Me.pic_neuartig.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pic_neuartig, "Neuartiges Spiel. Die Reizfolge wird gesteigert und ist immer wieder neu.")
        Me.pic_neuartig.Visible = False
        '
        'pic_klassisch
        '
        Me.pic_klassisch.BackColor = System.Drawing.Color.Transparent
        Me.pic_klassisch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_klassisch.Image = My.Resources.Resources.einsteinsmil1
        Me.pic_klassisch.Location = New System.Drawing.Point(59, 262)
        Me.pic_klassisch.Name = "pic_klassisch"
        Me.pic_klassisch.Size = New System.Drawing.Size(54, 43)
        Me.pic_klassisch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_klassisch.TabIndex = 40
        Me.pic_klassisch.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pic_klassisch, "Klassisches Spiel. Die Reizfolge wird gesteigert bleibt aber gleich")
        Me.pic_klassisch.Visible = False
        '
        'pic_playadmin
        '
        Me.pic_playadmin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_playadmin.Image = My.Resources.Resources.customer_service
        Me.pic_playadmin.Location = New System.Drawing.Point(38, 190)
        Me.pic_playadmin.Name = "pic_playadmin"
        Me.pic_playadmin.Size = New System.Drawing.Size(51, 44)
        Me.pic_playadmin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_playadmin.TabIndex = 38
        Me.pic_playadmin.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pic_playadmin, "Abspielen")
        Me.pic_playadmin.Visible = False
        '
        'pic_kettevor
        '
        Me.pic_kettevor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_kettevor.Image = My.Resources.Resources.redo
        Me.pic_kettevor.Location = New System.Drawing.Point(71, 144)
        Me.pic_kettevor.Name = "pic_kettevor"
        Me.pic_kettevor.Size = New System.Drawing.Size(39, 40)
        Me.pic_kettevor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_kettevor.TabIndex = 37
        Me.pic_kettevor.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pic_kettevor, "Kette vor")
        '
        'pic_kettezur
        '
        Me.pic_kettezur.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_kettezur.Image = My.Resources.Resources._active__undo
        Me.pic_kettezur.Location = New System.Drawing.Point(3, 144)
        Me.pic_kettezur.Name = "pic_kettezur"
        Me.pic_kettezur.Size = New System.Drawing.Size(39, 40)
        Me.pic_kettezur.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_kettezur.TabIndex = 36
        Me.pic_kettezur.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pic_kettezur, "Kette zurück ")
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = My.Resources.Resources._active__undo
        Me.PictureBox1.Location = New System.Drawing.Point(3, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(39, 40)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 35
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Zurück zur Auswahl")
        '
        'pic_repeat
        '
        Me.pic_repeat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_repeat.Image = My.Resources.Resources.customer_service
        Me.pic_repeat.Location = New System.Drawing.Point(3, 47)
        Me.pic_repeat.Name = "pic_repeat"
        Me.pic_repeat.Size = New System.Drawing.Size(51, 44)
        Me.pic_repeat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_repeat.TabIndex = 19
        Me.pic_repeat.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pic_repeat, "Nochmal vorspielen")
        Me.pic_repeat.Visible = False
        '
        'ElementHost1
        '
        Me.ElementHost1.BackColorTransparent = True
        Me.ElementHost1.Location = New System.Drawing.Point(177, 12)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(375, 344)
        Me.ElementHost1.TabIndex = 22
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.ButtonFlaechen1
        '
        'StartGame
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.WindowFrame
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(889, 645)
        Me.ControlBox = False
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lbl_1)
        Me.Controls.Add(Me.lbl_3)
        Me.Controls.Add(Me.lbl_2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StartGame"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Sensox Starter"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.Picstilledauer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_neuartig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_klassisch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_playadmin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_kettevor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_kettezur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_repeat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend ButtonFlaechen1 As ButtonFlaechen
    Friend WithEvents lbl_3 As System.Windows.Forms.Label
    Friend WithEvents lbl_2 As System.Windows.Forms.Label
    Friend WithEvents lbl_1 As System.Windows.Forms.Label
    Friend WithEvents ErgebnissTimer As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_currenttime5min As System.Windows.Forms.Label
    Friend WithEvents lbl_currenttime As System.Windows.Forms.Label
    Friend WithEvents pic_repeat As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents stlbl_file As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pic_kettevor As System.Windows.Forms.PictureBox
    Friend WithEvents pic_kettezur As System.Windows.Forms.PictureBox
    Friend WithEvents pic_playadmin As System.Windows.Forms.PictureBox
    Friend WithEvents pic_neuartig As System.Windows.Forms.PictureBox
    Friend WithEvents pic_klassisch As System.Windows.Forms.PictureBox
    Friend WithEvents Picstilledauer As System.Windows.Forms.PictureBox
End Class
