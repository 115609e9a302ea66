''' <summary>
''' Tests StarterFileSettings: reading the example starter file, the handling of sound lines,
''' resolving item and start paths by their prefixes, and reporting a missing file, an unknown key
''' or a bad value. Message texts are collected by MsgBoxCloser.
''' </summary>
Public Class StarterFileTests

    Private Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    <Fact>
    Public Sub ReadsTheStarterFile()
        Dim st As New StarterFileSettings(Path.Combine(Folder, "starter.ini"))
        Assert.Equal(4, st.Levels.Count)
        Dim items = st.Levels.Cast(Of SX_ButtonItem).ToList()
        Assert.Equal({"Spiel 1: vier Toene", "Spiel 2: Klavier", "Weitere Spiele", "Beenden"}, items.Select(Function(i) i.d_name))
        Assert.Equal({"spiel1.snx", "spiel2.snx", "mehr.ini", ""}, items.Select(Function(i) i.d_pfad))
        Assert.Equal("SensoX Beispiele", st.titel_init)
        Assert.Equal(New Size(440, 260), st.FensterSize_init)
        Assert.Equal(Color.FromArgb(&H1E, &H3C, &H78).ToArgb, st.HintergrundFarbe_init.ToArgb)
        Assert.Equal(Color.FromArgb(&H5A, &H8C, &HD2).ToArgb, st.HintergrundFarbe_ende.ToArgb)
        Dim logo = Assert.Single(st.Logos)
        Assert.Equal("logo.png", logo.d_name)
        Assert.Equal(New Point(290, 20), logo.d_pos1)
        Assert.Equal(New Size(120, 120), logo.d_size1)
        Assert.Equal("start.wav", st.Sound.d_name)
        Assert.False(st.Sound.d_loop)
        Assert.False(st.IsInimanipulated)
    End Sub

    <Fact>
    Public Sub SoundLineResetsTheFlagsBeforeIt()
        ' A sound_loop=true before the sound line is expected to be cleared, while sound_restart
        ' after it stays set. A logo with only logoname and logox yields no Logos entry.
        Dim file = GameFileTests.WriteFile("[init]", "sound_loop=true", "sound=a.wav", "sound_restart=TRUE", "logoname=x.png", "logox=5")
        Dim st As New StarterFileSettings(file)
        Assert.Equal("a.wav", st.Sound.d_name)
        Assert.False(st.Sound.d_loop)
        Assert.True(st.Sound.d_restart)
        Assert.Empty(st.Logos)
        Assert.False(st.IsInimanipulated)
    End Sub

    <Fact>
    Public Sub ItemAndStartPathsFollowTheirPrefixes()
        ' ErsteStarterPfad is shared state. The prefixes "Starter " and "sensox ", in each of the
        ' letter cases tested, resolve against it.
        Helper.ErsteStarterPfad = "/erster"
        Dim st As New StarterFileSettings(Path.Combine(Folder, "starter.ini"))
        ' Setting Thisfilepath after construction changes the folder that plain and relative item
        ' names resolve against.
        st.Thisfilepath = "/spiele/unter/starter.ini"
        Assert.Equal("/spiele/unter/a.snx", st.GetItempath("a.snx"))
        Assert.Equal("/erster/a.snx", st.GetItempath("Starter a.snx"))
        Assert.Equal("/erster/a.snx", st.GetItempath("sensox a.snx"))
        ' The expected path is built with Path.Combine so that it matches the separator the
        ' platform inserts; a leading .\ or \ is dropped.
        Assert.Equal(Path.Combine("/spiele/unter", "spiel\a.snx"), st.GetItempath(".\spiel\a.snx"))
        Assert.Equal(Path.Combine("/spiele/unter", "a.snx"), st.GetItempath("\a.snx"))
        ' GetStartpath differs for relative names: a plain name or a leading \ resolves against
        ' the given folder, but .\ resolves against the first starter path.
        Assert.Equal("/ort/a.snx", GetStartpath("a.snx", "/ort"))
        Assert.Equal("/erster/a.snx", GetStartpath("STARTER a.snx", "/ort"))
        Assert.Equal("/erster/a.snx", GetStartpath("Sensox a.snx", "/ort"))
        Assert.Equal("/erster/a.snx", GetStartpath(".\a.snx", "/ort"))
        Assert.Equal("/ort/a.snx", GetStartpath("\a.snx", "/ort"))
    End Sub

    <Fact>
    Public Sub MissingFileAndUnknownKeyAreReported()
        Using closer As New MsgBoxCloser
            Dim missing As New StarterFileSettings("/nicht/da/starter.ini")
            Assert.Equal(0, missing.Levels.Count)
            ' The unknown key farbig is reported, and the level [1] is still read. A second [init]
            ' section is read too, so its bad colour gives the third message.
            Dim file = GameFileTests.WriteFile("[init]", "farbig=1", "[1]", "name=A", "pfad=a.snx", "[init]", "hintergrundfarbe=zzz")
            Dim st As New StarterFileSettings(file)
            Assert.Equal(1, st.Levels.Count)
            Assert.Equal(3, closer.Texts.Count)
            Assert.Equal("/nicht/da/starter.ini Nicht gefunden", closer.Texts(0))
            Assert.Contains("mit dem Namen farbig", closer.Texts(1))
            Assert.Contains("Parameter hintergrundfarbe. Wert zzz", closer.Texts(2))
        End Using
    End Sub
End Class
