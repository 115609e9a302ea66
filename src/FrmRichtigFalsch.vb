''' <summary>
''' Shows the outcome of one answered task, reading everything from GameSettings, which must be
''' assigned before the form loads. On load, the current game's result picks either the right or the
''' wrong picture and label text. For a wrong answer, Label5 is coloured with richtigwäre, and
''' Label3 and Label5 appear only when the game set's bshowrichtig flag is on. The chosen picture
''' box is added to this form and centred. The background is painted as a diagonal gradient between
''' the two settings colours. Enter, Escape or Button1 close the form.
''' </summary>
Public Class FrmRichtigFalsch
    Public GameSettings As GameFileSettings
    Public warrichtig As Boolean
    Public richtigwäre As Color
    Public xpic As PictureBox = Nothing
    Private Sub FrmRichtigFalsch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Escape : Me.Close()
        End Select
    End Sub

    Private Sub FrmRichtigFalsch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetWindowstyle()
        ' A true AktuellesErgebnis takes the success branch, whose text reports AufgabeLaenge; for
        ' example, 5 gives "Du hast 5 Richtig".
        If GameSettings.AktuellesSpiel.AktuellesErgebnis Then

            xpic = GameSettings.pic_richtig
            Label3.Visible = False
            Label5.Visible = False
            lbl_richtig.Text = "Du hast " & GameSettings.AktuellesSpiel.AufgabeLaenge.ToString & " Richtig"
            lbl_richtig.Visible = True
        Else
            xpic = GameSettings.pic_falsch
            lbl_richtig.Text = "Das war leider Falsch "
            lbl_richtig.Visible = True
            Label3.Visible = GameSettings.GameSet.bshowrichtig
            Label5.Visible = GameSettings.GameSet.bshowrichtig
            Label5.BackColor = richtigwäre

        End If
        If Not IsNothing(xpic) Then
            ' Centres the picture horizontally: a form 400 wide and a picture 100 wide give a left
            ' edge of 150.
            xpic.Left = (Me.Width - xpic.Width) / 2
            xpic.Top = 10
            Me.Controls.Add(xpic)
            xpic.Visible = True
            xpic.Enabled = True
            xpic.BringToFront()
        End If
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Any exception while painting, such as GameSettings still being Nothing, is swallowed, so
        ' the paint pass does not propagate an error.
        Try
            Dim rect As New Rectangle(0, 0, Me.Width, Me.Height)
            Dim brush As New Drawing2D.LinearGradientBrush(rect, GameSettings.HintergrundFarbe_init, GameSettings.HintergrundFarbe_ende, Drawing2D.LinearGradientMode.BackwardDiagonal)

            e.Graphics.FillRectangle(brush, rect)
            brush.Dispose()
        Catch ex As Exception

        End Try
    End Sub
    Private Function SetWindowstyle()
        ' Runs first in Load, so GameSettings must already be set when the form is shown.
        Me.BackColor = GameSettings.HintergrundFarbe_init
        Me.Text = GameSettings.titel_init

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub
End Class
