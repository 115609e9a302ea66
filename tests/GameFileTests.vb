''' <summary>
''' Tests that GameFileSettings reads a game file into its structures, keeps defaults for absent
''' keys, reports a missing file, an unknown key or a bad value by message box, and loads the sounds
''' and pictures a file names. The example files come from the test's base folder, and small cases
''' come from temporary files written by WriteFile. Tests that expect messages run inside a
''' MsgBoxCloser, which closes each box and keeps its text in order.
''' </summary>
Public Class GameFileTests

    Private Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' A settings file of the given lines; the readers do not look at its extension.
    ''' </summary>
    Friend Shared Function WriteFile(ParamArray lines() As String) As String
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    <Fact>
    Public Sub ReadsTheGameFileIntoEachStructure()
        Dim g As New GameFileSettings(Path.Combine(Folder, "spiel1.snx"))
        Assert.Equal("Spiel 1", g.titel_init)
        Assert.Equal(New Size(900, 680), g.FensterSize_init)
        ' Colours are compared by ToArgb because Color equality also compares the name, so a named
        ' colour and the same value from FromArgb would differ.
        Assert.Equal(Color.FromArgb(&H5A, &H8C, &HD2).ToArgb, g.HintergrundFarbe_ende.ToArgb)
        Assert.Equal(4, g.GameSet.anzahl)
        Assert.Equal("ton3.wav", g.GameSet.wave3)
        Assert.Equal("falsch.wav", g.GameSet.signal2)
        Assert.Equal("smile_richtig.png", g.GameSet.smile1)
        Assert.True(g.GameSet.bsteigern)
        Assert.True(g.GameSet.bvideoreize)
        Assert.Equal(800L, g.GameSet.StartDelay)
        Assert.Equal("vier Toene", g.GameTexte.info)
        Assert.Equal("4", g.GameTexte.text4)
        Assert.Equal(Color.White.ToArgb, g.GameTexte.farbe.ToArgb)
        Assert.Equal(8, g.GameTexte.schriftfakt)
        Assert.Equal("lkTorte", g.GameLook.Name)
        Assert.Equal(3, g.GameKette.AnzSiege)
        Assert.Equal("spiel2.snx", g.GameKette.nextsnx)
        Assert.Equal({"Gut!", "Sehr gut!", "Super!"}, g.Loben.Select(Function(l) l.text))
        Assert.Equal({"lob1.wav", "lob2.wav"}, g.LobenWav.Select(Function(l) l.sound))
        Assert.False(g.IsInimanipulated)

        Dim g2 As New GameFileSettings(WriteFile("[colors]", "hell2=102030", "dunkel4=010203", "[hi]", "name=Max", "anzahl=5",
                                                 "[texte]", "image3=bild.gif", "imageanimloop=2", "[init]", "logoname=l.png", "logob=50", "logoh=40"))
        ' Six hex digits are red, green and blue: hell2=102030 gives (&H10, &H20, &H30), and
        ' dunkel4=010203 gives (1, 2, 3) in Dunkel(4).
        Assert.Equal(Color.FromArgb(&H10, &H20, &H30).ToArgb, g2.GameColors.hell(2).ToArgb)
        Assert.Equal(Color.FromArgb(1, 2, 3).ToArgb, g2.GameColors.Dunkel(4).ToArgb)
        Assert.Equal("Max", g2.GameHi.Name)
        Assert.Equal(5, g2.GameHi.Anzahl)
        Assert.Equal("bild.gif", g2.GameTexte.image3.d_name)
        Assert.Equal(2, g2.GameTexte.ImageAnimLoop)
        Dim logo = Assert.Single(g2.Logos)
        Assert.Equal("l.png", logo.d_name)
        ' With no position lines in the file, the test expects the logo at (400, 10) and takes its
        ' size from logob and logoh.
        Assert.Equal(New Point(400, 10), logo.d_pos1)
        Assert.Equal(New Size(50, 40), logo.d_size1)
    End Sub

    <Fact>
    Public Sub MissingKeysKeepTheirDefaults()
        Dim g As New GameFileSettings(WriteFile("[set]", "anzahl=3"))
        Assert.Equal(3, g.GameSet.anzahl)
        ' Only anzahl is read; every other value checked below is the default kept for an absent
        ' key.
        Assert.Equal(300, g.GameSet.ZwischenWarten)
        Assert.True(g.GameSet.bshowlob)
        Assert.True(g.GameSet.bklassisch)
        Assert.Equal(4, g.GameKette.AnzSiege)
        Assert.True(g.GameKette.NochNichtWiederholt)
        Assert.Equal("lkTorte", g.GameLook.Name)
        Assert.Equal({15, 28}, {g.GameLook.punkteradius1, g.GameLook.punkteradius2})
        Assert.Equal(Color.FromArgb(&HFF, 0, 0).ToArgb, g.GameColors.hell(1).ToArgb)
        Assert.Equal(1, g.GameHi.Anzahl)
        Assert.Equal("", g.GameTexte.text1)
        Assert.Equal("", g.GameTexte.image4.d_name)
        Assert.Empty(g.Loben)
        Assert.Empty(g.Logos)
        Assert.False(g.IsInimanipulated)
    End Sub

    <Fact>
    Public Sub MissingFileUnknownKeyAndBadValueAreReported()
        Using closer As New MsgBoxCloser
            ' A path that does not exist yields one message and leaves anzahl at its default of 2.
            Dim missing As New GameFileSettings("/nicht/da/spiel.snx")
            Assert.Equal(2, missing.GameSet.anzahl)
            ' The unknown key tempo is reported, but anzahl=4 after it is still read; after the
            ' bad colour value, the test expects text1 to keep its empty default although text1=A
            ' follows.
            Dim g As New GameFileSettings(WriteFile("[set]", "tempo=3", "anzahl=4", "[texte]", "farbe=nicht", "text1=A"))
            Assert.Equal(4, g.GameSet.anzahl)
            Assert.Equal("", g.GameTexte.text1)
            Assert.Equal(3, closer.Texts.Count)
            Assert.Equal("/nicht/da/spiel.snx Nicht gefunden", closer.Texts(0))
            Assert.Contains("im Level set mit dem Namen tempo angegeben", closer.Texts(1))
            Assert.Contains("Parameter farbe. Wert nicht", closer.Texts(2))
        End Using
    End Sub

    <Fact>
    Public Sub LoadsTheExampleSoundsAndPictures()
        Dim g As New GameFileSettings(Path.Combine(Folder, "spiel1.snx"))
        Assert.True(g.loadsounds())
        Assert.NotNull(g.mysound4)
        Assert.NotNull(g.soundfalsch)
        Assert.True(g.loadlobensounds())
        Assert.NotNull(g.LobenWav(1).psound)
        Assert.True(g.loadpictures())
        Assert.Equal(New Size(100, 100), g.pic_richtig.Image.Size)
        ' Pixel (1, 1) of the wrong-answer picture is expected to be fully transparent, so the
        ' loaded image keeps its alpha channel.
        Assert.Equal(0, CType(g.pic_falsch.Image, Bitmap).GetPixel(1, 1).A)
    End Sub

    <Fact>
    Public Sub MissingButtonSoundStopsTheLoad()
        Dim file = WriteFile("[set]", "anzahl=2", "wave1=" & Path.Combine(Folder, "ton1.wav"), "wave2=fehlt.wav")
        Dim g As New GameFileSettings(file)
        ' The closer starts after the constructor, so only messages from loadsounds are counted.
        Using closer As New MsgBoxCloser
            ' Loading stops at the first sound it cannot find: sound 1 is loaded, sound 2 stays
            ' Nothing, and exactly one message names it.
            Assert.False(g.loadsounds())
            Assert.NotNull(g.mysound1)
            Assert.Null(g.mysound2)
            Assert.Contains("Soundfile 2 nicht gefunden", Assert.Single(closer.Texts))
        End Using
    End Sub
End Class
