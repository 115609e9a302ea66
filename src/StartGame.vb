' Runs one window of a memory game. It loads a game file into GameFileSettings, builds the button
' board hosted in ElementHost1, plays a sequence of stimuli, takes answers by click or key, judges
' them and may switch to the previous or next game file of a chain. Control passes from Load to an
' ErgebnissTimer tick that starts playgame. SensoButton_Click collects answers and arms
' ErgebnissTimer again, and the tick judges the round and then starts the next one. playgame hands
' sounds to mytimer through PlaysoundInBackground and PlaysoundEnd, and VisuEnd clears
' WaitTimeAnimationEnd. WarteAufEnde waits on those flags. GameSettings must be loaded before any
' layout, board or button setup, and board handlers are removed before a game is disposed and
' added again after the new board is built.
Imports System.IO
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports System.Timers

Public Class StartGame

    ''' <summary>
    ''' Ticks every 100 ms once StartMytimer runs. A System.Timers.Timer raises Elapsed on a
    ''' thread-pool thread unless a SynchronizingObject is set, so sounds play off the UI thread
    ''' while WarteAufEnde keeps pumping messages.
    ''' </summary>
    Private WithEvents mytimer As New System.Timers.Timer
    Dim GameSettings As GameFileSettings
    ''' <summary>
    ''' WaitTimeAnimationEnd is set True just before a DoAnimate whose end must be awaited, and
    ''' Visubeendet clears it when the board raises VisuEnd.
    ''' </summary>
    Private SpielKorrektgeladen, WaitTimeAnimationEnd As Boolean
    ''' <summary>
    ''' Tells the next ErgebnissTimer tick to start a round instead of judging answers.
    ''' </summary>
    Dim SpielStarten As Boolean = False
    ''' <summary>
    ''' After a wrong answer this holds the dark colour of the button that was expected, and
    ''' ShowRichtigFalsch hands it to FrmRichtigFalsch.
    ''' </summary>
    Dim richtigwaere As Drawing.Color = Drawing.Color.White
    ''' <summary>
    ''' Button number whose sound mytimer should play next. Zero means no sound is queued.
    ''' </summary>
    Dim PlaysoundInBackground As Integer
    Dim PlaysoundEnd, soundisplaying As Boolean
    ''' <summary>
    ''' True while playgame runs the sequence. Doend will not close the form then, because
    ''' WarteAufEnde's DoEvents lets Escape and clicks through during playback.
    ''' </summary>
    Dim ShowGame As Boolean = False
    ''' <summary>
    ''' The caller must set this before the form loads, because StartGame_Load splits it into a
    ''' folder and a file name.
    ''' </summary>
    Public inipath As String = ""

    ''' <summary>
    ''' Takes the queued number and plays it, then sets PlaysoundEnd, which lets WarteAufEnde return
    ''' once any awaited animation has also ended.
    ''' </summary>
    Private Sub mytimer_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles mytimer.Elapsed
        If PlaysoundInBackground > 0 Then
            soundisplaying = True
            Dim nr As Integer = PlaysoundInBackground
            ' The queue is cleared before PlaySound so that a tick arriving while the sound still
            ' plays sees 0. Elapsed events can overlap, and without this the same sound would
            ' start twice.
            PlaysoundInBackground = 0
            GameSettings.PlaySound(nr)
            PlaysoundEnd = True
            soundisplaying = False
        End If
    End Sub

    Private Sub StartGame_DoubleClick(sender As Object, e As System.EventArgs) Handles Me.DoubleClick
        Helper.OpenIniForAdmin(GameSettings.Thisfilepath, e)
    End Sub

    ''' <summary>
    ''' Stops both timers and the board first, so that no tick or board event reaches GameSettings
    ''' after it is disposed and set to Nothing. GameSettings is still read for the fullscreen check
    ''' before that happens.
    ''' </summary>
    Private Sub StartGame_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            mytimer.Enabled = False
        Catch ex As Exception
        End Try
        ErgebnissTimer.Enabled = False
        Try
            WPFButton.DisposeManual()
        Catch ex As Exception
        End Try
        Sethandler(False)
        ' In fullscreen RestoreWinpos forces the window to 0,0 at screen size, so only a windowed
        ' position is worth saving.
        If Not GameSettings.GameSet.bfullscreen Then
            SaveWinpos()
            My.Settings.Save()
        End If
        Try
            GameSettings.DisposeGame()
        Catch ex As Exception
        End Try
        Try
            GameSettings = Nothing
        Catch ex As Exception
        End Try
        Try
            mytimer = Nothing
        Catch ex As Exception
        End Try

    End Sub
    Private Sub StartGame_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim pfad As String = System.IO.Path.GetDirectoryName(inipath)
        Dim file As String = System.IO.Path.GetFileName(inipath)
        If pfad.EndsWith("\") Then pfad = pfad.Remove(pfad.Length - 1, 1)
        GameSettings = New GameFileSettings(Helper.GetStartpath(file, pfad))
        stlbl_file.Text = System.IO.Path.GetFileNameWithoutExtension(GameSettings.Thisfilepath)
        RestoreWinpos()
        SetWindowstyle()
        Showlogo()
        ' The flag ends False if any of the sound, praise-sound or picture loaders returns False.
        ' Each loader is still called.
        SpielKorrektgeladen = True
        If Not GameSettings.loadsounds Then
            SpielKorrektgeladen = False
        End If
        If Not GameSettings.loadlobensounds Then
            SpielKorrektgeladen = False
        End If
        If Not GameSettings.loadpictures Then
            SpielKorrektgeladen = False
        End If
        ' The board is built before Sethandler attaches to its events. SpielStarten with
        ' ErgebnissTimer then makes the first tick, after StartDelay ms, start the first round.
        InitialiseButtons()
        SetNextButton()
        Sethandler(True)
        ' mytimer plays the sounds that playgame and the answers queue in PlaysoundInBackground.
        StartMytimer(Me, EventArgs.Empty)
        SpielStarten = True
        ErgebnissTimer.Interval = CInt(GameSettings.GameSet.StartDelay)
        ErgebnissTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' My.Settings.str_gamewindowpos holds "x#y#state". Any other count of parts falls back to
    ''' 300,100. A part that is not a number makes CInt throw, and the Catch then skips both the
    ''' placement and the board layout.
    ''' </summary>
    Public Sub RestoreWinpos()
        Try
            Dim arr() As String
            arr = Split(My.Settings.str_gamewindowpos, "#")
            If arr.Length <> 3 Then arr = Split("300#100#Normal", "#")
            If GameSettings.GameSet.bfullscreen Then
                Dim pos As Point = New Point(0, 0)
                Dim pri As System.Drawing.Rectangle = Screen.PrimaryScreen.Bounds
                Me.Location = pos
                Me.Size = New Size(pri.Width, pri.Height)
            Else
                Dim pos As Point = New Point(CInt(arr(0)), CInt(arr(1)))
                Me.Location = pos
                Me.StartPosition = FormStartPosition.Manual
                Me.Size = GameSettings.FensterSize_init
            End If
            ' The board is a square whose side is the client width minus 100, capped by the height
            ' that is left after a 10-px margin above and below and the status strip. Example: a
            ' client of 800×600 with a 22-px strip gives min(700, 558) = 558.
            Dim ywert As Integer = 10
            Dim xwert As Integer = Me.ClientSize.Width - 100
            If ((Me.ClientSize.Height - ywert - ywert - StatusStrip1.Height) < xwert) Then xwert = Me.ClientSize.Height - ywert - ywert - StatusStrip1.Height
            ElementHost1.Height = xwert
            ElementHost1.Width = xwert
            ' Centres the square within the form width minus a 100-px strip on the left. With
            ' Width 816 and side 558, Left = (816 − 658) / 2 + 100 = 179.
            ElementHost1.Left = CInt(((Me.Width - xwert - 100) / 2) + 100)
            ElementHost1.Top = ywert
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the format that RestoreWinpos reads, but only in the Normal state, so a maximized or
    ''' minimized window keeps the last saved position. The third field is not read back.
    ''' </summary>
    Public Sub SaveWinpos()
        If Me.WindowState = FormWindowState.Normal Then
            Dim winpos As String = Me.Location.X.ToString
            winpos = winpos & "#" & Me.Location.Y.ToString
            winpos = winpos & "#" & Me.WindowState.ToString
            My.Settings.str_gamewindowpos = winpos
        End If
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from HintergrundFarbe_init to HintergrundFarbe_ende over the
    ''' whole form. MyBase.OnPaint is not called, so the form's Paint event is not raised. The Catch
    ''' covers GameSettings being Nothing and an empty rectangle, which makes the brush constructor
    ''' throw.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Try
            Dim rect As New Rectangle(0, 0, Me.Width, Me.Height)
            Dim brush As New LinearGradientBrush(rect, GameSettings.HintergrundFarbe_init, GameSettings.HintergrundFarbe_ende, LinearGradientMode.BackwardDiagonal)
            e.Graphics.FillRectangle(brush, rect)
            brush.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Function SetWindowstyle()
        BackColor = GameSettings.HintergrundFarbe_init
        Me.Text = GameSettings.GameTexte.titel & "  (" & GameSettings.GameTexte.info & ")"
    End Function

    ''' <summary>
    ''' Adds a stretched, transparent-backed PictureBox for each logo whose name is not blank and
    ''' whose file exists. The Try inside the loop keeps one unreadable image from stopping the
    ''' rest.
    ''' </summary>
    Private Function Showlogo()
        For i As Integer = 0 To GameSettings.Logos.Count - 1
            Try
                Dim pic As GameFileSettings.myimages = GameSettings.Logos.Item(i)
                If pic.d_name.Trim <> "" Then
                    Dim picpath As String = GameSettings.GetItempath(GameSettings.Logos.Item(i).d_name, True)
                    If System.IO.File.Exists(picpath) Then
                        Dim _PictureBox As PictureBox
                        _PictureBox = New PictureBox()
                        _PictureBox.SizeMode = PictureBoxSizeMode.StretchImage
                        _PictureBox.Location = GameSettings.Logos.Item(i).d_pos1
                        _PictureBox.Size = GameSettings.Logos.Item(i).d_size1
                        _PictureBox.BackColor = Color.Transparent
                        _PictureBox.Image = Image.FromFile(picpath)
                        Me.Controls.Add(_PictureBox)
                    End If
                End If
            Catch ex As Exception
            End Try

        Next
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Refresh()
    End Sub

    Private Function SetNextButton()
        ' ImmerKlassisch, set by the mode buttons, makes every game that loads play classic.
        If My.Settings.ImmerKlassisch Then GameSettings.GameSet.bklassisch = True
        pic_repeat.Visible = GameSettings.GameSet.bnochmalerlaubt
        ' The mode icons appear only when rounds grow (bsteigern). pic_klassisch shows in classic
        ' mode and pic_neuartig otherwise, and clicking one swaps to the other.
        If GameSettings.GameSet.bsteigern = True Then
            If GameSettings.GameSet.bklassisch = True Then
                pic_neuartig.Visible = False
                pic_klassisch.Visible = True
            Else
                pic_neuartig.Visible = True
                pic_klassisch.Visible = False
            End If
        Else
            pic_neuartig.Visible = False
            pic_klassisch.Visible = False
        End If
        ' With NextButtons both chain arrows are shown, and each is enabled only when its
        ' neighbour file name is not blank.
        If GameSettings.GameSet.NextButtons = True Then
            pic_kettezur.Visible = True
            pic_kettevor.Visible = True
            If Not GameSettings.GameKette.prevsnx.Trim = "" Then
                pic_kettezur.Enabled = True
            Else
                pic_kettezur.Enabled = False
            End If
            If Not GameSettings.GameKette.nextsnx.Trim = "" Then
                pic_kettevor.Enabled = True
            Else
                pic_kettevor.Enabled = False
            End If
        Else
            ' In this branch NextButtons is False, so the test reduces to admin plus a neighbour.
            ' Nothing here hides pic_playadmin again once it is shown.
            If Not GameSettings.GameKette.prevsnx.Trim = "" And (Helper.isadmin Or GameSettings.GameSet.NextButtons) Then
                pic_kettezur.Visible = True
                pic_playadmin.Visible = True
            Else
                pic_kettezur.Visible = False
            End If
            If Not GameSettings.GameKette.nextsnx.Trim = "" And (Helper.isadmin Or GameSettings.GameSet.NextButtons) Then
                pic_playadmin.Visible = True
                pic_kettevor.Visible = True
            Else
                pic_kettevor.Visible = False
            End If
        End If

    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        playgame(True)
    End Sub

    ''' <summary>
    ''' The 100-ms interval bounds how long a queued sound waits before mytimer picks it up.
    ''' </summary>
    Private Sub StartMytimer(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mytimer.Interval = 100
        mytimer.Start()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


    ''' <summary>
    ''' With NeueRunde a new round starts: startanzahl stimuli, one more for each win in a row
    ''' where bsteigern is set. bklassisch keeps the sequence and lengthens it, otherwise a new one
    ''' is drawn. Without NeueRunde the current sequence is played again. Each stimulus shows its
    ''' picture, flashes where bvideoreize is set and plays its sound through mytimer; then the
    ''' board stays silent for ZwischenWarten ms, at least stille, timed by DoAnimate's pause 99.
    ''' Answers are taken once the whole sequence has played.
    ''' </summary>
    Private Sub playgame(ByVal NeueRunde As Boolean)
        Dim gs As GameFileSettings.myset = GameSettings.GameSet
        If NeueRunde Then
            ' Example: startanzahl 3 with bsteigern and 2 wins in a row gives a length of 5.
            Dim laenge As Integer = gs.startanzahl
            If gs.bsteigern Then laenge += GameSettings.Counter_SpieleRichtig
            ' Classic extension needs an existing sequence. The first round, or one after a new
            ' game file loads, draws a fresh myspiel instead.
            If gs.bklassisch And GameSettings.AktuellesSpiel.AufgabeArray IsNot Nothing Then
                GameSettings.AktuellesSpiel.NewRoundKlassisch(laenge)
            Else
                GameSettings.AktuellesSpiel = New GameFileSettings.myspiel(laenge, gs.anzahl, gs.bVerbieteDoppel)
            End If
        ElseIf GameSettings.AktuellesSpiel.AufgabeArray Is Nothing Then
            ' A game just loaded by a chain button has no sequence to play again yet.
            Exit Sub
        Else
            ' A replay goes through NewRoundKlassisch with the current length, so the sequence
            ' keeps its length.
            GameSettings.AktuellesSpiel.NewRoundKlassisch(GameSettings.AktuellesSpiel.AufgabeLaenge)
        End If
        ShowGame = True
        ' The sequence is indexed from 1 to AufgabeLaenge, which matches SensoButton_Click storing
        ' its first answer at index 1.
        For i As Integer = 1 To GameSettings.AktuellesSpiel.AufgabeLaenge
            GameSettings.AktuellesSpiel.AufgabeAktuelleStelle = i
            Dim nr As Integer = GameSettings.AktuellesSpiel.AufgabeArray(i)
            WPFButton.AnimGifStart(nr)
            If gs.bvideoreize Then
                ' The flag is raised before DoAnimate so that a VisuEnd arriving during or right
                ' after the call is not overwritten, which would leave WarteAufEnde waiting
                ' forever.
                WaitTimeAnimationEnd = True
                WPFButton.DoAnimate(0.3, nr)
            End If
            ' PlaysoundEnd is cleared before the number is queued. In the other order mytimer
            ' could finish the sound and set PlaysoundEnd before it was cleared, and the wait
            ' would never end.
            PlaysoundEnd = False
            PlaysoundInBackground = nr
            WarteAufEnde()
            WPFButton.AnimGifStop(nr)
            ' Code 99 takes twice the given seconds, so half the pause is passed.
            WaitTimeAnimationEnd = True
            ' Example: ZwischenWarten 400 and stille 600 pass 0.3, which gives a 600-ms silence.
            WPFButton.DoAnimate(Math.Max(gs.ZwischenWarten, gs.stille) / 2000, 99)
            ' PlaysoundEnd is still True from the stimulus, so only the pause animation holds this
            ' wait.
            WarteAufEnde()
        Next
        ' Answers count from 0 again, so the next click is stored at index 1.
        GameSettings.AktuellesSpiel.AntwortAktuelleStelle = 0
        ShowGame = False
    End Sub

    ''' <summary>
    ''' Keeps the window alive until the board's animation has ended (VisuEnd) and mytimer has
    ''' played the queued sound.
    ''' </summary>
    Private Sub WarteAufEnde()
        ' DoEvents keeps the form painting and lets clicks, keys and timer ticks through during
        ' playback. The 10-ms sleep keeps the loop from spinning the CPU.
        Do While WaitTimeAnimationEnd Or Not PlaysoundEnd
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Shows the result dialog modally, so the caller continues only after it is closed.
    ''' </summary>
    Private Function ShowRichtigFalsch(ByVal aktuellesergebnis As Boolean)
        Dim frm As New FrmRichtigFalsch
        frm.richtigwäre = richtigwaere
        frm.warrichtig = aktuellesergebnis
        frm.GameSettings = GameSettings
        frm.ShowDialog()
    End Function

    Private Function Loben()
        Dim frm As New FrmLoben
        ' Sleeps on the UI thread for WartenVorLoben ms, so the window does not respond during
        ' that time. LobNr receives the win count that the caller has just incremented.
        Dim sleep As Integer = GameSettings.GameSet.WartenVorLoben
        If sleep > 0 Then
            Thread.Sleep(sleep)
        End If
        frm.LobNr = GameSettings.Counter_SpieleRichtig
        frm.GameSettings = GameSettings
        frm.ShowDialog()
    End Function

    Private Sub InitialiseButtons()
        WPFButton.InitialiseButtons(GameSettings)
    End Sub

    ''' <summary>
    ''' Load adds the handlers once, and Kette and LoadGameKetteDirekt remove them before adding
    ''' them again, so each handler stays attached once.
    ''' </summary>
    Private Sub Sethandler(ByVal add As Boolean)
        If add Then
            AddHandler WPFButton.ButtonClicked, AddressOf SensoButton_Click
            AddHandler WPFButton.VisuEnd, AddressOf Visubeendet
        Else
            Try
                RemoveHandler WPFButton.ButtonClicked, AddressOf SensoButton_Click
                RemoveHandler WPFButton.VisuEnd, AddressOf Visubeendet
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Stores each answer at the next position and compares it with the sequence. Example: for the
    ''' sequence 2,4,1, pressing 2 and then 3 fails at position 2, and richtigwaere becomes the dark
    ''' colour of button 4. A full match or the first miss sets the position to 99 and arms
    ''' ErgebnissTimer to judge 200 ms later. The Catch swallows failures such as an index outside
    ''' the arrays.
    ''' </summary>
    Private Sub SensoButton_Click(ByVal buttonnumber As Integer)
        Dim PlaysoundOnClick As Boolean = GameSettings.GameSet.bAntwortPlay
        Dim erwartet As Integer
        Try
            If GameSettings.AktuellesSpiel.AntwortAktuelleStelle >= 0 Then
                GameSettings.AktuellesSpiel.AntwortAktuelleStelle += 1
                GameSettings.AktuellesSpiel.AntwortArray(GameSettings.AktuellesSpiel.AntwortAktuelleStelle) = buttonnumber
                If GameSettings.AktuellesSpiel.AufgabeArray(GameSettings.AktuellesSpiel.AntwortAktuelleStelle) = GameSettings.AktuellesSpiel.AntwortArray(GameSettings.AktuellesSpiel.AntwortAktuelleStelle) Then
                    ' In a single-line If the part after the colon also belongs to the If, so the
                    ' flash and the queued sound both depend on bAntwortPlay.
                    If PlaysoundOnClick Then WPFButton.DoAnimate(0.1, buttonnumber) : PlaysoundInBackground = buttonnumber
                    GameSettings.AktuellesSpiel.Counter_ButtonsRichtig += 1
                    If GameSettings.AktuellesSpiel.AufgabeLaenge = GameSettings.AktuellesSpiel.AntwortAktuelleStelle Then
                        GameSettings.AktuellesSpiel.AntwortAktuelleStelle = 99
                        GameSettings.AktuellesSpiel.AktuellesErgebnis = True
                        ErgebnissTimer.Interval = 200
                        ErgebnissTimer.Enabled = True
                    End If
                Else
                    erwartet = GameSettings.AktuellesSpiel.AufgabeArray(GameSettings.AktuellesSpiel.AntwortAktuelleStelle)
                    richtigwaere = GameSettings.GameColors.Dunkel(erwartet)
                    GameSettings.AktuellesSpiel.Counter_ButtonsFalsch += 1
                    If PlaysoundOnClick Then WPFButton.DoAnimate(0.1, buttonnumber) : PlaysoundInBackground = buttonnumber
                    GameSettings.AktuellesSpiel.AktuellesErgebnis = False
                    GameSettings.AktuellesSpiel.AntwortAktuelleStelle = 99
                    ErgebnissTimer.Interval = 200
                    ErgebnissTimer.Enabled = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Property WPFButton As ButtonFlaechen
        Get
            ' CType throws InvalidCastException if ElementHost1 holds a different kind of child.
            ' An empty host yields Nothing.
            Return CType(ElementHost1.Child, ButtonFlaechen)
        End Get
        Set(ByVal value As ButtonFlaechen)
            ElementHost1.Child = value
        End Set
    End Property

    ''' <summary>
    ''' Works as a one-shot timer: it disables itself at once, and each path re-arms it. When
    ''' SpielStarten is set it starts a round, a new one when NochNichtWiederholt is True and
    ''' otherwise a replay. Otherwise it judges the finished round.
    ''' </summary>
    Private Sub ErgebnissTimer_Tick(sender As System.Object, e As System.EventArgs) Handles ErgebnissTimer.Tick
        ErgebnissTimer.Enabled = False
        If SpielStarten Then
            SpielStarten = False
            playgame(GameSettings.GameKette.NochNichtWiederholt)
            Exit Sub
        End If
        If GameSettings.AktuellesSpiel.AktuellesErgebnis Then
            WPFButton.DoAnimateAll(0.8, True)
            GameSettings.AktuellesSpiel.Counter_ButtonsRichtig = GameSettings.AktuellesSpiel.Counter_ButtonsRichtig
            GameSettings.Counter_SpieleRichtig += 1
            GameSettings.Counter_SpieleFalsch = 0
            GameSettings.PlaysoundRichtigFalsch(True)
            If GameSettings.GameSet.bshowlob Or GameSettings.GameSet.bshowrichtig Then Loben()
            ' May switch to the next game file before the next round is started 50 ms later.
            LoadGameKette(True)
            ErgebnissTimer.Interval = 50
            GameSettings.GameKette.NochNichtWiederholt = True
            SpielStarten = True
            ErgebnissTimer.Enabled = True
        Else
            WPFButton.DoAnimateAll(0.8, False)
            GameSettings.PlaysoundRichtigFalsch(False)
            GameSettings.AktuellesSpiel.Counter_ButtonsFalsch = GameSettings.AktuellesSpiel.Counter_ButtonsFalsch
            Dim bwiederholeBeifalsch As Boolean = GameSettings.GameSet.bwiederholeBeifalsch
            Dim bclever As Boolean = GameSettings.GameSet.bclever
            Dim bshowfalsch As Boolean = GameSettings.GameSet.bshowfalsch
            If bshowfalsch Then
                ShowRichtigFalsch(False)
            End If
            ' And binds tighter than Or, so this reads (NochNichtWiederholt And
            ' bwiederholeBeifalsch) Or Not bclever. Without bclever every miss replays the same
            ' sequence and nothing is counted. With bclever and bwiederholeBeifalsch the first
            ' miss replays once, and the second miss counts a loss, resets the wins and may step
            ' back in the chain.
            If GameSettings.GameKette.NochNichtWiederholt And bwiederholeBeifalsch Or Not bclever Then
                GameSettings.GameKette.NochNichtWiederholt = False
            Else
                GameSettings.Counter_SpieleFalsch += 1
                GameSettings.Counter_SpieleRichtig = 0
                LoadGameKette(False)
                GameSettings.GameKette.NochNichtWiederholt = True
            End If
            ErgebnissTimer.Interval = 50
            SpielStarten = True
            ErgebnissTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Moves forward once the wins in a row reach AnzSiege, for example on the third win when it is
    ''' 3. Moves back once the losses reach AnzFalsch and a previous file is named.
    ''' </summary>
    Private Sub LoadGameKette(ByVal Naechstes As Boolean)
        If Naechstes Then
            If GameSettings.Counter_SpieleRichtig >= GameSettings.GameKette.AnzSiege Then
                Kette(True)
            End If
        Else
            If GameSettings.Counter_SpieleFalsch >= GameSettings.GameKette.AnzFalsch And Not GameSettings.GameKette.prevsnx = "" Then
                Kette(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like Kette but checks the counters itself. It skips RestoreWinpos and the praise
    ''' sounds, and ignores the result of loadpictures.
    ''' </summary>
    Private Sub LoadGameKetteDirekt(ByVal Naechstes As Boolean)
        Dim file As String = ""
        If Naechstes Then
            If GameSettings.Counter_SpieleRichtig >= GameSettings.GameKette.AnzSiege Then
                If Not GameSettings.GameKette.nextsnx = "" Then
                    If Not Path.GetFileNameWithoutExtension(GameSettings.Thisfilepath) = Path.GetFileNameWithoutExtension(GameSettings.GameKette.nextsnx) Then
                        file = Helper.GetStartpath(GameSettings.GameKette.nextsnx, Helper.ErsteStarterPfad)
                        MsgBox("Lade nächstes " & Path.GetFileName(file))
                        Sethandler(False)
                        GameSettings.DisposeGame()
                        GameSettings = New GameFileSettings(file)
                        stlbl_file.Text = System.IO.Path.GetFileNameWithoutExtension(GameSettings.Thisfilepath)
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Else
            If GameSettings.Counter_SpieleFalsch >= GameSettings.GameKette.AnzFalsch And Not GameSettings.GameKette.prevsnx = "" Then
                If Not Path.GetFileNameWithoutExtension(GameSettings.Thisfilepath) = Path.GetFileNameWithoutExtension(GameSettings.GameKette.prevsnx) Then
                    file = Helper.GetStartpath(GameSettings.GameKette.prevsnx, Helper.ErsteStarterPfad)
                    MsgBox("Lade vorheriges " & Path.GetFileName(file))
                    Sethandler(False)
                    GameSettings.DisposeGame()
                    GameSettings = New GameFileSettings(file)
                    stlbl_file.Text = System.IO.Path.GetFileNameWithoutExtension(GameSettings.Thisfilepath)
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
        GameSettings.Counter_SpieleFalsch = GameSettings.Counter_SpieleFalsch
        SetWindowstyle()
        Showlogo()
        SpielKorrektgeladen = True
        If Not GameSettings.loadsounds Then
            SpielKorrektgeladen = False
        End If
        GameSettings.loadpictures()
        InitialiseButtons()
        SetNextButton()
        Sethandler(True)
    End Sub

    ''' <summary>
    ''' Switches only when the neighbour's name without extension differs from the current file's,
    ''' so a chain entry naming the same game is ignored. The message box blocks until it is
    ''' confirmed. Then the old handlers are removed, the old game is disposed, the new file is
    ''' loaded, and the window and board are rebuilt before the handlers are attached again.
    ''' </summary>
    Private Sub Kette(Naechstes As Boolean)
        Dim file As String = ""
        If Naechstes Then
            If GameSettings.GameKette.nextsnx <> "" Then
                If Not Path.GetFileNameWithoutExtension(GameSettings.Thisfilepath) = Path.GetFileNameWithoutExtension(GameSettings.GameKette.nextsnx) Then
                    file = Helper.GetStartpath(GameSettings.GameKette.nextsnx, Helper.ErsteStarterPfad)
                    MsgBox("Lade nächstes " & Path.GetFileName(file))
                    Sethandler(False)
                    GameSettings.DisposeGame()
                    GameSettings = New GameFileSettings(file)
                    stlbl_file.Text = System.IO.Path.GetFileNameWithoutExtension(GameSettings.Thisfilepath)
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Else
            If Not Path.GetFileNameWithoutExtension(GameSettings.Thisfilepath) = Path.GetFileNameWithoutExtension(GameSettings.GameKette.prevsnx) Then
                file = Helper.GetStartpath(GameSettings.GameKette.prevsnx, Helper.ErsteStarterPfad)
                MsgBox("Lade vorheriges " & Path.GetFileName(file))
                Sethandler(False)
                GameSettings.DisposeGame()
                GameSettings = New GameFileSettings(file)
                stlbl_file.Text = System.IO.Path.GetFileNameWithoutExtension(GameSettings.Thisfilepath)
            Else
                Exit Sub
            End If
        End If
        GameSettings.Counter_SpieleFalsch = GameSettings.Counter_SpieleFalsch
        RestoreWinpos()
        SetWindowstyle()
        Showlogo()
        SpielKorrektgeladen = True
        If Not GameSettings.loadsounds Then
            SpielKorrektgeladen = False
        End If
        If Not GameSettings.loadpictures() Then
            SpielKorrektgeladen = False
        End If

        If Not GameSettings.loadlobensounds Then
            SpielKorrektgeladen = False
        End If
        InitialiseButtons()
        SetNextButton()
        Sethandler(True)
    End Sub

    ''' <summary>
    ''' Raised by the board at the end of an animation. It releases WarteAufEnde.
    ''' </summary>
    Private Sub Visubeendet()
        WaitTimeAnimationEnd = False
    End Sub

    Private Sub pic_repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_repeat.Click
        playgame(False)
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Doend()
    End Sub

    ''' <summary>
    ''' The form only closes while ShowGame is False.
    ''' </summary>
    Private Sub Doend()
        If Not ShowGame Then Me.Close()
    End Sub

    Private Sub StartGame_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' The numpad keys follow the keypad corners: 7 and 9 on top for buttons 1 and 2, 1 and
            ' 3 below for buttons 3 and 4.
            Case Keys.A, Keys.X, Keys.NumPad7
                SensoButton_Click(1)
            Case Keys.C, Keys.K, Keys.NumPad9
                SensoButton_Click(2)
            Case Keys.N, Keys.Y, Keys.NumPad1
                SensoButton_Click(3)
            Case Keys.M, Keys.NumPad3
                SensoButton_Click(4)
            Case Keys.Escape
                Doend()
        End Select
    End Sub

    ''' <summary>
    ''' If Kette does not switch, the current game goes on. With NextButtons a new round starts
    ''' after StartDelay ms, and otherwise the repeat button appears and a replay is tried.
    ''' </summary>
    Private Sub pic_kettezur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_kettezur.Click
        Kette(False)
        If GameSettings.GameSet.NextButtons Then
            SpielStarten = True
            ErgebnissTimer.Interval = CInt(GameSettings.GameSet.StartDelay)
            ErgebnissTimer.Enabled = True
        Else
            pic_repeat.Visible = True
            playgame(False)
        End If
    End Sub

    Private Sub pic_kettevor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_kettevor.Click
        Kette(True)
        If GameSettings.GameSet.NextButtons Then
            SpielStarten = True
            ErgebnissTimer.Interval = CInt(GameSettings.GameSet.StartDelay)
            ErgebnissTimer.Enabled = True
        Else
            pic_repeat.Visible = True
            playgame(False)
        End If
    End Sub

    Private Sub pic_playadmin_Click(sender As System.Object, e As System.EventArgs) Handles pic_playadmin.Click
        ' Starts a fresh round 2.5 s later, because NochNichtWiederholt True makes the tick call
        ' playgame with NeueRunde.
        ErgebnissTimer.Interval = 2500
        GameSettings.GameKette.NochNichtWiederholt = True
        SpielStarten = True
        ErgebnissTimer.Enabled = True
    End Sub

    Private Sub pic_neuartig_Click(sender As System.Object, e As System.EventArgs) Handles pic_neuartig.Click
        ' Saved so that SetNextButton forces classic mode on every game loaded later.
        My.Settings.ImmerKlassisch = True
        My.Settings.Save()
        pic_neuartig.Visible = False
        pic_klassisch.Visible = True
        GameSettings.GameSet.bklassisch = True
    End Sub

    Private Sub pic_klassisch_Click(sender As System.Object, e As System.EventArgs) Handles pic_klassisch.Click
        ' Clearing the setting only stops the forcing. Games loaded later keep their own
        ' bklassisch.
        My.Settings.ImmerKlassisch = False
        My.Settings.Save()
        pic_neuartig.Visible = True
        pic_klassisch.Visible = False
        GameSettings.GameSet.bklassisch = False
    End Sub

    ''' <summary>
    ''' Cancel returns an empty string; it, text that is not a whole number and numbers beyond Int32
    ''' range leave the value unchanged.
    ''' </summary>
    Private Sub Picstilledauer_Click(sender As System.Object, e As System.EventArgs) Handles Picstilledauer.Click
        Dim Text As String
        Dim ms As Integer
        Text = InputBox("Diese Funktion ist von 10 ms bis einige Sekunden einstellbar. Diese Einstellung ist wichtig um herauszufinden, bei welchem Zeitintervall zwischen den jeweiligen Reizen die Wahrnehmung am besten anspricht. Ist das Intervall zu kurz, kann die zentrale Hörverarbeitung die Reize schwer unterscheiden. Ist das Intervall zu lang, ist das Kurzzeitgedächtnis mehr gefordert. Wählen Sie diese Funktion, wenn Sie glauben, dass für Ihr Kind die Reize zu schnell aufeinanderfolgen.", "Mindest Stilledauer", My.Settings.Stilledauerms.ToString)
        ' Any whole number is stored, including zero or negatives. Because playgame uses the
        ' larger of ZwischenWarten and stille, entering 250 with ZwischenWarten 400 leaves the
        ' pause at 400 ms.
        If Integer.TryParse(Text, ms) Then
            My.Settings.Stilledauerms = ms
            My.Settings.Save()
            GameSettings.GameSet.stille = CInt(My.Settings.Stilledauerms)
        End If
    End Sub
End Class
