''' <summary>
''' The praise after a right answer. LobNr (the wins in a row) and GameSettings must be assigned
''' before the form is shown, because Load reads them.
''' </summary>
Public Class FrmLoben
    Public GameSettings As GameFileSettings
    Public LobNr As Integer

    Private Sub FrmLoben_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Escape : Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' The praise text and sound are those of the streak; a streak longer than the list takes the
    ''' last entry.
    ''' </summary>
    Private Sub FrmLoben_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = GameSettings.HintergrundFarbe_init
        Me.Text = GameSettings.titel_init
        lbl_lob.Visible = GameSettings.GameSet.bshowlob
        If GameSettings.GameSet.bshowlob Then
            If GameSettings.Loben.Count > 0 Then
                lbl_lob.Text = GameSettings.Loben(Math.Min(LobNr, GameSettings.Loben.Count) - 1).text
            End If
            If GameSettings.LobenWav.Count > 0 Then
                Dim lobwav As GameFileSettings.mylobwav = GameSettings.LobenWav(Math.Min(LobNr, GameSettings.LobenWav.Count) - 1)
                If Not IsNothing(lobwav.psound) Then lobwav.psound.PlayASynchron()
            End If
        End If
        lbl_richtig.Visible = GameSettings.GameSet.bshowrichtig
        lbl_richtig.Text = "Du hast " & GameSettings.AktuellesSpiel.AufgabeLaenge.ToString & " Richtig"
        Dim xpic As PictureBox = GameSettings.pic_richtig
        If Not IsNothing(xpic) Then
            xpic.Left = (Me.Width - xpic.Width) / 2
            xpic.Top = 10
            Me.Controls.Add(xpic)
            xpic.Visible = True
            xpic.BringToFront()
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Dim rect As New Rectangle(0, 0, Me.Width, Me.Height)
            Dim brush As New Drawing2D.LinearGradientBrush(rect, GameSettings.HintergrundFarbe_init, GameSettings.HintergrundFarbe_ende, Drawing2D.LinearGradientMode.BackwardDiagonal)
            e.Graphics.FillRectangle(brush, rect)
            brush.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
