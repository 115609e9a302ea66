''' <summary>
''' Tests the round logic of myspiel and the two result dialogs, built from the example game with
''' its praise sounds and pictures loaded. Each dialog gets its fields set before Show, because its
''' Load reads them.
''' </summary>
Public Class GameRoundTests

    Private Shared Function ExampleGame() As GameFileSettings
        Dim g As New GameFileSettings(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "spiel1.snx"))
        g.loadlobensounds()
        g.loadpictures()
        Return g
    End Function

    <Fact>
    Public Sub SequenceRules()
        Dim spiel As New GameFileSettings.myspiel(3, 3, True)
        ' Element 0 is skipped. The test expects 70 values from 1 to 3 after it, and with True as
        ' the third argument no two neighbours are equal.
        Dim folge = spiel.AufgabeArray.Skip(1).ToArray()
        Assert.Equal(70, folge.Length)
        Assert.All(folge, Sub(n) Assert.InRange(n, 1, 3))
        Assert.All(Enumerable.Range(1, 69), Sub(i) Assert.NotEqual(folge(i - 1), folge(i)))
        Assert.Equal(3, spiel.AufgabeLaenge)
        Assert.Equal(-1, spiel.AntwortAktuelleStelle)

        Dim doppelt As New GameFileSettings.myspiel(3, 2, False)
        ' With False, the test expects at least one pair of equal neighbours among elements 1 to
        ' 70.
        Assert.Contains(Enumerable.Range(2, 69), Function(i) doppelt.AufgabeArray(i) = doppelt.AufgabeArray(i - 1))

        spiel.Counter_ButtonsRichtig = 3
        ' A new classic round keeps the same sequence, lengthens the task to 4, makes AntwortArray
        ' one longer than that, and resets the right-answer counter.
        spiel.NewRoundKlassisch(4)
        Assert.Equal(folge, spiel.AufgabeArray.Skip(1))
        Assert.Equal(4, spiel.AufgabeLaenge)
        Assert.Equal(5, spiel.AntwortArray.Length)
        Assert.Equal(0, spiel.Counter_ButtonsRichtig)
    End Sub

    ''' <summary>
    ''' The board's name scope comes from its compiled markup, which its constructor loads.
    ''' </summary>
    <Fact>
    Public Sub BoardMarkupIsCompiledIntoTheProgram()
        Using reader As New Resources.ResourceReader(GetType(GameFileSettings).Assembly.GetManifestResourceStream("SensoX.g.resources"))
            Assert.Contains("buttonflaechen.baml", reader.Cast(Of DictionaryEntry).Select(Function(e) CStr(e.Key)))
        End Using
    End Sub

    ''' <summary>
    ''' Shown as Loben shows it: the dialog is hidden, not disposed, so the shared smile picture lives on.
    ''' </summary>
    Private Shared Function ShowLob(ByVal g As GameFileSettings, ByVal lobnr As Integer) As FrmLoben
        Dim frm As New FrmLoben
        frm.LobNr = lobnr
        frm.GameSettings = g
        ' Show runs Load, which fills the labels and adds the picture; Hide keeps the controls
        ' readable afterwards.
        frm.Show()
        frm.Hide()
        Return frm
    End Function

    <Fact>
    Public Sub PraiseFitsTheStreak()
        Dim g = ExampleGame()
        g.AktuellesSpiel = New GameFileSettings.myspiel(3, 4, True)
        ' Streak 2 picks Loben(Min(2, 3) - 1), that is Loben(1) = "Sehr gut!". The later streak of
        ' 5 is capped to Min(5, 3) - 1 = 2, the last entry.
        Dim frm = ShowLob(g, 2)
        Assert.Equal("Sehr gut!", frm.lbl_lob.Text)
        Assert.Equal("Du hast 3 Richtig", frm.lbl_richtig.Text)
        Assert.Contains(g.pic_richtig, frm.Controls.Cast(Of Control))
        Assert.Equal("Super!", ShowLob(g, 5).lbl_lob.Text)
        ' With both flags off, Load hides the praise label and the count label.
        g.GameSet.bshowlob = False
        g.GameSet.bshowrichtig = False
        frm = ShowLob(g, 1)
        Assert.False(frm.lbl_lob.Visible)
        Assert.False(frm.lbl_richtig.Visible)
    End Sub

    <Fact>
    Public Sub WrongAnswerShowsTheRightColour()
        Dim g = ExampleGame()
        g.AktuellesSpiel = New GameFileSettings.myspiel(2, 4, True)
        Dim frm As New FrmRichtigFalsch
        ' richtigwäre must be set before Show, since the dialog is expected to colour Label5 with
        ' it.
        frm.richtigwäre = g.GameColors.Dunkel(3)
        frm.GameSettings = g
        frm.Show()
        Assert.Equal("Das war leider Falsch ", frm.lbl_richtig.Text)
        Assert.True(frm.Label5.Visible)
        Assert.Equal(g.GameColors.Dunkel(3), frm.Label5.BackColor)
        Assert.Contains(g.pic_falsch, frm.Controls.Cast(Of Control))
        frm.Hide()
    End Sub
End Class
