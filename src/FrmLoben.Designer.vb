<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLoben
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lbl_lob = New System.Windows.Forms.Label()
        Me.lbl_richtig = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(110, 278)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(154, 45)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "&OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lbl_lob
        '
        Me.lbl_lob.BackColor = System.Drawing.Color.Transparent
        Me.lbl_lob.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_lob.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lbl_lob.Location = New System.Drawing.Point(20, 173)
        Me.lbl_lob.Name = "lbl_lob"
        Me.lbl_lob.Size = New System.Drawing.Size(343, 39)
        Me.lbl_lob.TabIndex = 16
        Me.lbl_lob.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_richtig
        '
        Me.lbl_richtig.BackColor = System.Drawing.Color.Transparent
        Me.lbl_richtig.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_richtig.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lbl_richtig.Location = New System.Drawing.Point(20, 212)
        Me.lbl_richtig.Name = "lbl_richtig"
        Me.lbl_richtig.Size = New System.Drawing.Size(343, 39)
        Me.lbl_richtig.TabIndex = 17
        Me.lbl_richtig.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmLoben
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.WindowFrame
        Me.ClientSize = New System.Drawing.Size(375, 335)
        Me.Controls.Add(Me.lbl_richtig)
        Me.Controls.Add(Me.lbl_lob)
        Me.Controls.Add(Me.Button1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "FrmLoben"
        Me.Opacity = 0.95R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lob"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lbl_lob As System.Windows.Forms.Label
    Friend WithEvents lbl_richtig As System.Windows.Forms.Label
End Class
