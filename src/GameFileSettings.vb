''' <summary>
''' Holds the settings of one game, read from its ini-style game file, together with the sounds and
''' pictures that game plays and shows. The constructor sets every structure to its defaults and
''' then lets importini overwrite them from the file. loadsounds, loadlobensounds and loadpictures
''' depend on what importini read, so they only make sense after construction. They resolve each
''' file name through GetItempath against the game file's folder or ErsteStarterPfad and keep the
''' results in fields, which PlaySound and PlaysoundRichtigFalsch play while skipping anything not
''' loaded. DisposeGame stops the button sounds and clears the shared state, and AktuellesSpiel
''' carries the random sequence and counters of the round in play.
''' </summary>
Public Class GameFileSettings

    Public mysound1 As PlaySound
    Public mysound2 As PlaySound
    Public mysound3 As PlaySound
    Public mysound4 As PlaySound
    Public soundrichtig As PlaySound
    Public soundfalsch As PlaySound
    Public pic_richtig As PictureBox
    Public pic_falsch As PictureBox

    ''' <summary>
    ''' Each step has its own Try, so one failure, such as PlayStop on a sound that was never loaded
    ''' and is Nothing, does not skip the steps after it. Assigning Nothing to a structure field
    ''' such as GameSet resets it to zero values, not to the defaults its New gives, while the Loben
    ''' list becomes a Nothing reference.
    ''' </summary>
    Public Sub DisposeGame()
        Try
            mysound1.PlayStop()
            mysound1 = Nothing
        Catch ex As Exception
        End Try

        Try
            mysound2.PlayStop()
            mysound2 = Nothing
        Catch ex As Exception
        End Try
        Try
            mysound3.PlayStop()
            mysound3 = Nothing
        Catch ex As Exception
        End Try
        Try
            mysound4.PlayStop()
            mysound4 = Nothing
        Catch ex As Exception
        End Try


        Try
            AktuellesSpiel = Nothing
        Catch ex As Exception
        End Try


        Try
            GameSet = Nothing
        Catch ex As Exception
        End Try


        Try
            GameTexte = Nothing
        Catch ex As Exception
        End Try

        Try
            Loben = Nothing
        Catch ex As Exception
        End Try

        Try
            GameKette = Nothing
        Catch ex As Exception
        End Try

        Try
            GameColors = Nothing
        Catch ex As Exception
        End Try

        Try
            GameHi = Nothing
        Catch ex As Exception
        End Try


        Try
            GameLook = Nothing
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Shows the file name, the section and the key as written for a key the parser does not know;
    ''' importini then goes on with the next line.
    ''' </summary>
    Private Sub IniFileMessage(ByVal xlevel As String, ByVal parname As String)
        Dim tt As String
        tt = "In der " & System.IO.Path.GetFileName(Me.Thisfilepath)
        tt = tt & " wurde ein Parameter im Level " & xlevel & " mit dem Namen " & parname & " angegeben. Es scheint sich um einen ungültigen Parameter zu handeln. Bitte prüfen."
        MsgBox(tt)
    End Sub

    ''' <summary>
    ''' Every structure starts at the values its own New gives, so a key missing from the file
    ''' keeps its default.
    ''' </summary>
    Public Sub New(ByVal filename As String)
        ' Set first because IniFileMessage, called from importini for unknown keys, shows this
        ' file's name, and GetItempath later resolves item paths from its folder.
        Thisfilepath = filename
        ' The string argument is not used by these constructors; Visual Basic structures cannot
        ' declare a parameterless New, so a dummy parameter is what lets them set non-zero
        ' defaults.
        GameSet = New myset("")
        GameKette = New myKette("")
        GameLook = New mylook("")
        GameColors = New myColors("")
        GameHi = New myHi("")
        ' mytexte has no constructor, so only these strings are set here; its other fields keep
        ' zero values unless the file gives them.
        GameTexte.text1 = "" : GameTexte.text2 = "" : GameTexte.text3 = "" : GameTexte.text4 = ""
        GameTexte.image1.d_name = "" : GameTexte.image2.d_name = "" : GameTexte.image3.d_name = "" : GameTexte.image4.d_name = ""
        ' The lists start empty and gain one entry per matching line of the file.
        Loben = New List(Of mylob)
        LobenWav = New List(Of mylobwav)
        Logos = New List(Of myimages)
        importini(filename)
    End Sub

    ''' <summary>
    ''' Reads the game file as StarterFileSettings reads the starter file: a [section] per
    ''' structure, key=value with the field name in lower case, booleans true/false, colours in hex
    ''' without "#". Returns False, after a message box, if the file is missing or a value does not
    ''' convert.
    ''' </summary>
    Private Function importini(ByVal filename As String) As Boolean
        Dim templine() As String
        Dim xlevel As String = ""
        Dim myimage As myimages
        ' Default logo position and size, reset at each logoname so one logo's coordinates do not
        ' carry over into the next.
        Dim position_tmp_init As New Point(400, 10)
        Dim size_tmp_init As New Size(260, 120)
        Try
            If Not System.IO.File.Exists(filename) Then
                MsgBox(filename & " Nicht gefunden")
                Return False
            End If
            For Each sline As String In System.IO.File.ReadAllLines(filename, System.Text.Encoding.Default)
                ' Any line containing "[" starts a section, wherever the bracket stands; the name
                ' is lower-cased and trimmed, so "[ Set ]" becomes "set". Lines with neither "["
                ' nor "=" are ignored, and a line holding both is also parsed as a key.
                If sline.Contains("[") Then
                    xlevel = sline.ToLower.Replace("[", "").Replace("]", "").Trim
                End If
                If sline.Contains("=") Then
                    ' Only the text between the first and a second "=" becomes the value; an empty
                    ' value is turned into 0 by Val.
                    templine = Split(sline, "=")
                    Dim key As String = templine(0).Trim.ToLower
                    Dim wert As String = templine(1).Trim
                    ' Only "true", in any case, counts as true; "1", "yes" or an empty value give
                    ' False.
                    Dim ja As Boolean = (wert.ToLower = "true")
                    ' Section and key form one lower-case selector: under [Set] the line "Anzahl =
                    ' 3" gives "set.anzahl" and sets GameSet.anzahl to 3. Keys under an unknown
                    ' section, or before any section (a selector of "." plus the key), fall to
                    ' Case Else.
                    Select Case xlevel & "." & key
                        Case "key.www1541@", "key.@" : d_www1541_key = Val(wert)
                        Case "init.titel" : titel_init = wert
                        ' Written to the backing field, not through FensterSize_init, because the
                        ' property returns a copy of the Size and a Width set on that copy would
                        ' not be kept. Val stops at the first character that is not part of a
                        ' number, so "800px" gives 800.
                        Case "init.fensterbreite" : d_FensterSize_init.Width = CInt(Val(wert))
                        Case "init.fensterhoehe" : d_FensterSize_init.Height = CInt(Val(wert))
                        Case "init.hintergrundfarbe"
                            ' Also copies the colour to the gradient end, so a file without
                            ' hintergrundfarbeverlauf gets a plain background; that key must come
                            ' after this one or it is overwritten. A value that FromHtml cannot
                            ' read throws and ends the reading.
                            d_HintergrundFarbe_init = ColorTranslator.FromHtml("#" & wert)
                            d_HintergrundFarbe_ende = d_HintergrundFarbe_init
                        Case "init.hintergrundfarbeverlauf" : d_HintergrundFarbe_ende = ColorTranslator.FromHtml("#" & wert)
                        ' A logo needs its keys in order: logoname opens it and resets position
                        ' and size to 400,10 and 260x120, logox, logoy and logob adjust them, and
                        ' only logoh adds it to Logos. A logo without logoh is not added, and a
                        ' logoh with no logoname before it adds whatever myimage last held.
                        Case "init.logoname"
                            myimage = New myimages : myimage.d_name = wert
                            position_tmp_init = New Point(400, 10)
                            size_tmp_init = New Size(260, 120)
                        Case "init.logox" : position_tmp_init.X = CInt(Val(wert))
                        Case "init.logoy" : position_tmp_init.Y = CInt(Val(wert))
                        Case "init.logob" : size_tmp_init.Width = CInt(Val(wert))
                        Case "init.logoh"
                            size_tmp_init.Height = CInt(Val(wert))
                            ' myimage is a structure, so Logos receives a copy that later changes
                            ' for the next logo do not alter.
                            myimage.d_pos1 = position_tmp_init
                            myimage.d_size1 = size_tmp_init
                            Logos.Add(myimage)
                        Case "set.wave1" : GameSet.wave1 = wert
                        Case "set.wave2" : GameSet.wave2 = wert
                        Case "set.wave3" : GameSet.wave3 = wert
                        Case "set.wave4" : GameSet.wave4 = wert
                        Case "set.bnochmalerlaubt" : GameSet.bnochmalerlaubt = ja
                        Case "set.bfullscreen" : GameSet.bfullscreen = ja
                        Case "set.nextbuttons" : GameSet.NextButtons = ja
                        Case "set.startdelay" : GameSet.StartDelay = CLng(Val(wert))
                        Case "set.smile1" : GameSet.smile1 = wert
                        Case "set.smile2" : GameSet.smile2 = wert
                        Case "set.signal1" : GameSet.signal1 = wert
                        Case "set.signal2" : GameSet.signal2 = wert
                        Case "set.stille" : GameSet.stille = CInt(Val(wert))
                        Case "set.decstille" : GameSet.decstille = CInt(Val(wert))
                        Case "set.zwischenwarten" : GameSet.ZwischenWarten = CInt(Val(wert))
                        Case "set.wartenvorloben" : GameSet.WartenVorLoben = CInt(Val(wert))
                        Case "set.anzahl" : GameSet.anzahl = CInt(Val(wert))
                        Case "set.bvideoreize" : GameSet.bvideoreize = ja
                        Case "set.bclever" : GameSet.bclever = ja
                        Case "set.startanzahl" : GameSet.startanzahl = CInt(Val(wert))
                        Case "set.bsteigern" : GameSet.bsteigern = ja
                        Case "set.bshowrichtig" : GameSet.bshowrichtig = ja
                        Case "set.bshowfalsch" : GameSet.bshowfalsch = ja
                        Case "set.bshowlob" : GameSet.bshowlob = ja
                        Case "set.bverbietedoppel" : GameSet.bVerbieteDoppel = ja
                        Case "set.bantwortplay" : GameSet.bAntwortPlay = ja
                        Case "set.bklassisch" : GameSet.bklassisch = ja
                        Case "set.brichtigwar" : GameSet.brichtigwar = ja
                        Case "set.bwiederholebeifalsch" : GameSet.bwiederholeBeifalsch = ja
                        Case "texte.info" : GameTexte.info = wert
                        Case "texte.titel" : GameTexte.titel = wert
                        Case "texte.text1" : GameTexte.text1 = wert
                        Case "texte.text2" : GameTexte.text2 = wert
                        Case "texte.text3" : GameTexte.text3 = wert
                        Case "texte.text4" : GameTexte.text4 = wert
                        Case "texte.farbe" : GameTexte.farbe = ColorTranslator.FromHtml("#" & wert)
                        Case "texte.image1" : GameTexte.image1.d_name = wert
                        Case "texte.image2" : GameTexte.image2.d_name = wert
                        Case "texte.image3" : GameTexte.image3.d_name = wert
                        Case "texte.image4" : GameTexte.image4.d_name = wert
                        Case "texte.imagezoom" : GameTexte.imagezoom = CInt(Val(wert))
                        Case "texte.imageanimmodus" : GameTexte.ImageAnimModus = CInt(Val(wert))
                        Case "texte.imageanimloop" : GameTexte.ImageAnimLoop = CInt(Val(wert))
                        Case "texte.image1xoffset" : GameTexte.Image1XOffset = CInt(Val(wert))
                        Case "texte.image1yoffset" : GameTexte.Image1YOffset = CInt(Val(wert))
                        Case "texte.image2xoffset" : GameTexte.Image2XOffset = CInt(Val(wert))
                        Case "texte.image2yoffset" : GameTexte.Image2YOffset = CInt(Val(wert))
                        Case "texte.image3xoffset" : GameTexte.Image3XOffset = CInt(Val(wert))
                        Case "texte.image3yoffset" : GameTexte.Image3YOffset = CInt(Val(wert))
                        Case "texte.image4xoffset" : GameTexte.Image4XOffset = CInt(Val(wert))
                        Case "texte.image4yoffset" : GameTexte.Image4YOffset = CInt(Val(wert))
                        Case "texte.imagetransparentcolor" : GameTexte.ImageTransparentColor = ColorTranslator.FromHtml("#" & wert)
                        Case "texte.schriftfakt" : GameTexte.schriftfakt = CInt(Val(wert))
                        Case "texte.schriftname" : GameTexte.schriftName = wert
                        Case "texte.schrifttyp" : GameTexte.schriftTyp = CInt(Val(wert))
                        Case "texte.schriftcolor" : GameTexte.schriftColor = ColorTranslator.FromHtml("#" & wert)
                        Case "texte.textbackgroundmodus" : GameTexte.TextBackgroundModus = CInt(Val(wert))
                        Case "kette.anzsiege" : GameKette.AnzSiege = CInt(Val(wert))
                        Case "kette.nextsnx" : GameKette.nextsnx = wert
                        Case "kette.anzfalsch" : GameKette.AnzFalsch = CInt(Val(wert))
                        Case "kette.prevsnx" : GameKette.prevsnx = wert
                        Case "kette.nochnichtwiederholt" : GameKette.NochNichtWiederholt = ja
                        Case "look.name" : GameLook.Name = wert
                        Case "look.punkteradius1" : GameLook.punkteradius1 = CInt(Val(wert))
                        Case "look.punkteradius2" : GameLook.punkteradius2 = CInt(Val(wert))
                        ' dunkel1 to dunkel4 and hell1 to hell4 set the colours of buttons 1 to 4.
                        Case "colors.dunkel1", "colors.dunkel2", "colors.dunkel3", "colors.dunkel4"
                            ' Right(key, 1) takes the button number from the key: "dunkel3" gives
                            ' index 3 of the 0-to-4 array built by myColors.New, so slot 0 stays
                            ' unused.
                            GameColors.Dunkel(CInt(Val(Right(key, 1)))) = ColorTranslator.FromHtml("#" & wert)
                        Case "colors.hell1", "colors.hell2", "colors.hell3", "colors.hell4"
                            GameColors.hell(CInt(Val(Right(key, 1)))) = ColorTranslator.FromHtml("#" & wert)
                        Case "hi.name" : GameHi.Name = wert
                        Case "hi.anzahl" : GameHi.Anzahl = CInt(Val(wert))
                        ' Each praise text and praise sound is added in the order of the file.
                        Case "loben.text"
                            ' mylob is a structure, so the list holds one independent copy per
                            ' praise line, in file order and with duplicates kept.
                            Dim lob As New mylob(Nothing)
                            lob.text = wert
                            Loben.Add(lob)
                        Case "lobenwav.sound"
                            Dim lobwav As New mylobwav(Nothing)
                            lobwav.sound = wert
                            LobenWav.Add(lobwav)
                        Case Else
                            ' The key is passed with its original case, so the message shows it as
                            ' written in the file.
                            IniFileMessage(xlevel, templine(0).Trim)
                    End Select
                End If
            Next
            Return True
        Catch ex As Exception
            ' templine keeps the split of the last key line read, so it is Nothing only when the
            ' error came before any line with "=", for example from ReadAllLines; otherwise the
            ' message names that line's key and value in lower case. Settings read before the
            ' failing line stay set.
            If templine Is Nothing Then
                MsgBox("Fehler in File " & filename & " Abschnitt " & xlevel & ". " & ex.Message)
            Else
                MsgBox("Fehler in File " & filename & " Abschnitt " & xlevel & " Parameter " & templine(0).Trim.ToLower & ". Wert " & _
                        templine(1).Trim.ToLower & " nicht im Bereich oder nicht gültig. " & ex.Message)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads one PlaySound per button, from wave1 up to the wave numbered anzahl, resolving each
    ''' name against the game file's folder. A missing or failing button sound returns False and
    ''' leaves the sounds loaded so far in their fields. With anzahl above 4 the name for button 5
    ''' stays empty, so its existence check fails; anzahl of 0 or less loads no button sounds.
    ''' </summary>
    Public Function loadsounds() As Boolean
        'lade die verwendrten soundfiles in den Speicher und merke sie als Object in Instanzvairiable
        Dim i As Long

        For i = 1 To Me.GameSet.anzahl
            Dim file As String = ""

            Try
                ' The first Select picks the file name for button i, the second stores the loaded
                ' sound in the matching field.
                Select Case i
                    Case 1
                        file = GetItempath(Me.GameSet.wave1, True)
                    Case 2
                        file = GetItempath(Me.GameSet.wave2, True)
                    Case 3
                        file = GetItempath(Me.GameSet.wave3, True)
                    Case 4
                        file = GetItempath(Me.GameSet.wave4, True)
                End Select

                If Not System.IO.File.Exists(file) Then MsgBox("Soundfile " & i.ToString & " nicht gefunden " & file & " Spiel laden abgebrochen") : Return False

                Select Case i
                    Case 1
                        mysound1 = New PlaySound(file)
                    Case 2
                        mysound2 = New PlaySound(file)
                    Case 3
                        mysound3 = New PlaySound(file)
                    Case 4
                        mysound4 = New PlaySound(file)
                End Select
            Catch ex As Exception
                MsgBox("Soundfile " & i.ToString & " konnte nicht geladen werden " & file & " Spiel laden abgebrochen") : Return False
            End Try
        Next

        ' signal1 and signal2 are optional: an empty name skips them, and a missing or failing
        ' file only shows a warning, so neither can make the result False.
        If GameSet.signal1.Trim <> "" Then



            Dim filesignal As String = GetItempath(Me.GameSet.signal1.Trim, True)

            Try
                If Not System.IO.File.Exists(filesignal) Then MsgBox("Sound  Signal1 nicht gefunden " & filesignal & " Spiel kann trotzdem geladen werden")
                soundrichtig = New PlaySound(filesignal)

            Catch ex As Exception
                MsgBox("Soundfile Signal1 konnte nicht geladen werden " & filesignal & " Spiel kann trotzdem geladen werden")
            End Try
        End If
        If GameSet.signal2.Trim <> "" Then


            Dim filesignal As String = GetItempath(Me.GameSet.signal2.Trim, True)
            Try
                If Not System.IO.File.Exists(filesignal) Then MsgBox("Sound  Signal2 nicht gefunden " & filesignal & " Spiel kann trotzdem geladen werden")
                soundfalsch = New PlaySound(filesignal)

            Catch ex As Exception
                MsgBox("Soundfile Signal2 konnte nicht geladen werden " & filesignal & " Spiel kann trotzdem geladen werden")
            End Try
        End If


        Return True
    End Function
    Public Function loadlobensounds() As Boolean
        Dim ll As Boolean = True

        'lade die verwendrten soundfiles in den Speicher und merke sie als Object in Instanzvairiable
        Dim i As Long

        ' Walks the praise sounds in file order; empty names are skipped without a message, while
        ' a missing or failing file sets the result to False but lets the loop go on, so True
        ' comes back only when every named file was loaded.
        For i = 0 To LobenWav.Count - 1
            Dim file As String = ""

            Try

                file = LobenWav(i).sound
                If file.Trim <> "" Then
                    file = GetItempath(file, True)

                    If Not System.IO.File.Exists(file) Then
                        ll = False : MsgBox("Loben Soundfile " & i.ToString & " nicht gefunden " & file & " Spiel laden trotzdem fortgesetzt")
                    Else
                        ' LobenWav(i) returns a copy of the structure, so psound is set on ns and
                        ' ns is written back; a psound set on the indexer result itself would not
                        ' be kept.
                        Dim ns As mylobwav = LobenWav(i)
                        ns.psound = New PlaySound(file)
                        LobenWav(i) = ns
                    End If
                End If


            Catch ex As Exception
                ll = False : MsgBox("Loben-Soundfile  " & i.ToString & " konnte nicht geladen werden " & file & " Spiel trotzdem geladen")
            End Try
        Next

        Return ll
    End Function
    ''' <summary>
    ''' Numbers other than 1 to 4 do nothing, and a button whose sound was not loaded stays silent;
    ''' errors from playing are caught here and not passed to the caller.
    ''' </summary>
    Public Sub PlaySound(ByVal buttonnumber As Integer)
        'spiele den Sound
        Select Case buttonnumber
            Case 1

                Try
                    If Not IsNothing(mysound1) Then mysound1.PlaySynchron()
                Catch ex As Exception
                End Try

            Case 2
                Try
                    If Not IsNothing(mysound2) Then mysound2.PlaySynchron()
                Catch ex As Exception
                End Try
            Case 3
                Try
                    If Not IsNothing(mysound3) Then mysound3.PlaySynchron()
                Catch ex As Exception
                End Try

            Case 4
                Try
                    If Not IsNothing(mysound4) Then mysound4.PlaySynchron()
                Catch ex As Exception
                End Try

        End Select
    End Sub
    ''' <summary>
    ''' True plays the sound loaded from signal1, False the one from signal2, each only if
    ''' loadsounds created it.
    ''' </summary>
    Public Function PlaysoundRichtigFalsch(ByVal Richtig As Boolean)
        If Richtig Then


            Try
                If Not IsNothing(soundrichtig) Then soundrichtig.PlaySynchron()
            Catch ex As Exception

            End Try
        Else

            Try
                If Not IsNothing(soundfalsch) Then soundfalsch.PlaySynchron()
            Catch ex As Exception

            End Try

        End If
    End Function
    ''' <summary>
    ''' Builds pic_richtig from smile1 and pic_falsch from smile2. Each field is cleared first, so
    ''' an empty name leaves it Nothing. Returns False if either picture is missing or fails, but
    ''' still builds the other.
    ''' </summary>
    Public Function loadpictures() As Boolean


        pic_richtig = Nothing
        Dim ll As Boolean = True
        If Me.GameSet.smile1.Trim <> "" Then

            pic_richtig = New PictureBox
            pic_richtig.SizeMode = PictureBoxSizeMode.AutoSize
            pic_richtig.BackColor = Color.Transparent
            ' With AutoSize the control takes the image's size once one is set, so 160 by 160
            ' holds only while no image is loaded.
            pic_richtig.Width = 160
            pic_richtig.Height = 160
            Dim file As String = GetItempath(Me.GameSet.smile1.Trim, True)
            ' After this message Image.FromFile throws for the missing file, so the load-error
            ' message follows too and the box stays without an image.
            If Not System.IO.File.Exists(file) Then ll = False : MsgBox("Smile1 nicht gefunden " & file & " Spiel laden trotzdem fortgesetzt.")
            Try
                pic_richtig.Image = Image.FromFile(file)
                ' The extension test is case-sensitive, so only a lower-case ".gif" is kept as
                ' loaded; any other image has every pixel of the colour found at (1,1) made
                ' transparent, which removes a background of that colour.
                If System.IO.Path.GetExtension(file) <> ".gif" Then


                    'stamp out the pixegl of choice.
                    Dim bmp As New Bitmap(Me.pic_richtig.Image)
                    Dim c As Color = bmp.GetPixel(1, 1)
                    bmp.MakeTransparent(c)
                    ' Disposing the image from FromFile releases the lock GDI+ holds on the file;
                    ' bmp is a separate copy and stays valid.
                    Me.pic_richtig.Image.Dispose()
                    Me.pic_richtig.Image = bmp
                End If

            Catch ex As Exception
                MsgBox("Fehler beim laden Smile1 " & file & " Spiel laden trotzdem fortgesetzt.") : ll = False
            End Try

        End If

        pic_falsch = Nothing
        If Me.GameSet.smile2.Trim <> "" Then

            pic_falsch = New PictureBox
            pic_falsch.SizeMode = PictureBoxSizeMode.AutoSize
            pic_falsch.BackColor = Color.Transparent
            pic_falsch.Width = 160
            pic_falsch.Height = 160
            Dim file As String = GetItempath(Me.GameSet.smile2.Trim, True)
            If Not System.IO.File.Exists(file) Then ll = False : MsgBox("Smile2 nicht gefunden " & file & " Spiel laden trotzdem fortgesetzt.")

            Try
                pic_falsch.Image = Image.FromFile(file)
                If System.IO.Path.GetExtension(file) <> ".gif" Then

                    Dim bmp As New Bitmap(Me.pic_falsch.Image)
                    Dim c As Color = bmp.GetPixel(1, 1)
                    bmp.MakeTransparent(c)
                    Me.pic_falsch.Image.Dispose()
                    Me.pic_falsch.Image = bmp
                End If
            Catch ex As Exception
                MsgBox("Fehler beim laden Smile2 " & file & " Spiel laden trotzdem fortgesetzt.") : ll = False

            End Try
        End If

        Return ll
    End Function

    Public Counter_SpieleFalsch As Integer
    Public Counter_SpieleRichtig As Integer
    Dim d_titel_init As String


    Dim d_FensterSize_init As Size
    Dim d_HintergrundFarbe_init As Color
    Dim d_HintergrundFarbe_ende As Color

    Property titel_init As String
        Get
            Return d_titel_init
        End Get
        Set(ByVal value As String)
            d_titel_init = value
        End Set
    End Property


    Property FensterSize_init As Size
        Get
            Return d_FensterSize_init
        End Get
        Set(ByVal value As Size)
            d_FensterSize_init = value
        End Set
    End Property

    Property HintergrundFarbe_init As Color
        Get
            Return d_HintergrundFarbe_init
        End Get
        Set(ByVal value As Color)
            d_HintergrundFarbe_init = value
        End Set
    End Property

    Property HintergrundFarbe_ende As Color
        Get
            Return d_HintergrundFarbe_ende
        End Get
        Set(ByVal value As Color)
            d_HintergrundFarbe_ende = value
        End Set
    End Property

    ''' <summary>
    ''' One round's state: the task sequence to repeat, the given answers, the current positions in
    ''' both and the counts of right and wrong button presses.
    ''' </summary>
    Public Structure myspiel
        Public AufgabeArray() As Integer
        Public AufgabeLaenge As Integer
        Public AntwortArray() As Integer
        Public AufgabeAktuelleStelle As Integer
        Public AntwortAktuelleStelle As Integer
        Public Counter_ButtonsRichtig As Integer
        Public Counter_ButtonsFalsch As Integer
        Public AktuellesErgebnis As Boolean

        ''' <summary>
        ''' Builds a fixed sequence of 70 random button numbers in AufgabeArray(1 to 70), whatever
        ''' the round length; slot 0 is unused. r.Next(1, AnzahlButtons + 1) gives 1 to
        ''' AnzahlButtons inclusive, for example 1 to 4 with four buttons. With Verbietedoppel set,
        ''' a number equal to its predecessor is drawn again, which needs at least 2 buttons or the
        ''' loop never ends.
        ''' </summary>
        Public Sub New(ByVal AnzahlDieseRunde As Integer, ByVal AnzahlButtons As Integer, ByVal Verbietedoppel As Boolean)

            Dim sicherheitsmax As Integer = 70
            AufgabeLaenge = AnzahlDieseRunde
            ' AntwortArray gets AnzahlDieseRunde + 1 slots, index 0 to AnzahlDieseRunde.
            ReDim AntwortArray(AnzahlDieseRunde)
            Dim r As New Random

            ReDim AufgabeArray(sicherheitsmax)

            For i As Long = 1 To sicherheitsmax


                'erzeuge nummer 
                Do
                    AufgabeArray(i) = r.Next(1, AnzahlButtons + 1)
                Loop While i > 1 AndAlso (Verbietedoppel And AufgabeArray(i) = AufgabeArray(i - 1))

            Next

            AufgabeAktuelleStelle = -1
            AntwortAktuelleStelle = -1
            Counter_ButtonsRichtig = 0
            Counter_ButtonsFalsch = 0
            AktuellesErgebnis = False
        End Sub
        ''' <summary>
        ''' Resets length, answer array, positions and counters for a new round but keeps
        ''' AufgabeArray, so the round reuses the same 70 numbers instead of drawing new ones.
        ''' </summary>
        Public Sub NewRoundKlassisch(ByVal AnzahlDieseRunde As Integer)

            AufgabeLaenge = AnzahlDieseRunde
            ReDim AntwortArray(AnzahlDieseRunde)
            AufgabeAktuelleStelle = -1
            AntwortAktuelleStelle = -1
            Counter_ButtonsRichtig = 0
            Counter_ButtonsFalsch = 0
            AktuellesErgebnis = False
        End Sub


    End Structure
    Public Thisfilepath As String
    ''' <summary>
    ''' Holds zero values until a myspiel constructor is assigned, so its arrays are Nothing before
    ''' the first round.
    ''' </summary>
    Public AktuellesSpiel As myspiel

    Public Structure myset
        Public wave1 As String
        Public wave2 As String
        Public wave3 As String
        Public wave4 As String
        Public bnochmalerlaubt As Boolean
        Public bfullscreen As Boolean
        Public NextButtons As Boolean
        Public StartDelay As Long


        Public smile1 As String
        Public smile2 As String
        Public signal1 As String
        Public signal2 As String
        Public stille As Integer
        Public decstille As Integer
        Public ZwischenWarten As Integer
        Public WartenVorLoben As Integer


        ''' <summary>
        ''' Number of button sounds loadsounds loads, wave1 upward; only 1 to 4 have a wave field.
        ''' </summary>
        Public anzahl As Integer
        Public bvideoreize As Boolean
        Public bclever As Boolean
        Public startanzahl As Integer
        Public bsteigern As Boolean
        Public bshowrichtig As Boolean
        Public bshowfalsch As Boolean
        Public bshowlob As Boolean
        Public bVerbieteDoppel As Boolean
        Public bAntwortPlay As Boolean
        Public bklassisch As Boolean
        Public brichtigwar As Boolean

        Public bwiederholeBeifalsch As Boolean
        ''' <summary>
        ''' Defaults for keys missing from the file: two buttons, all sound and picture names empty,
        ''' so loadsounds loads only wave1 and wave2 and loadpictures builds no picture unless the
        ''' file names one.
        ''' </summary>
        Public Sub New(ByVal name As String)
            wave1 = "" : wave2 = "" : wave3 = "" : wave4 = "" : bnochmalerlaubt = False : bfullscreen = False
            smile1 = ""
            smile2 = ""
            signal1 = ""
            signal2 = ""
            stille = 0
            decstille = 0
            ZwischenWarten = 300
            WartenVorLoben = 200
            anzahl = 2
            bvideoreize = False
            bclever = False
            startanzahl = 1
            bsteigern = False
            bshowrichtig = True
            bshowfalsch = True
            bshowlob = True
            bVerbieteDoppel = True
            bAntwortPlay = False
            bklassisch = True
            brichtigwar = False
            bwiederholeBeifalsch = False
            NextButtons = True
            StartDelay = 500

        End Sub
    End Structure
    Public GameSet As myset

    ''' <summary>
    ''' Has no New of its own, so fields not set by GameFileSettings.New or the file keep zero
    ''' values: Color.Empty for colours, Nothing for strings and 0 for numbers.
    ''' </summary>
    Public Structure mytexte
        Public info As String
        Public titel As String
        Public text1 As String
        Public text2 As String
        Public text3 As String
        Public text4 As String
        Public farbe As Color
        Public image1 As myimages
        Public image2 As myimages
        Public image3 As myimages
        Public image4 As myimages

        Public imagezoom As Integer
        Public ImageAnimModus As Integer
        Public ImageAnimLoop As Integer

        Public Image1XOffset As Integer
        Public Image1YOffset As Integer
        Public Image2XOffset As Integer
        Public Image2YOffset As Integer
        Public Image3XOffset As Integer
        Public Image3YOffset As Integer
        Public Image4XOffset As Integer
        Public Image4YOffset As Integer


        Public ImageTransparentColor As Color
        Public schriftfakt As Integer
        Public schriftName As String
        Public schriftTyp As Integer
        Public schriftColor As Color

        Public TextBackgroundModus As Integer

    End Structure
    Public GameTexte As mytexte


    Public Structure myKette
        Public AnzSiege As Integer
        Public nextsnx As String
        Public AnzFalsch As Integer
        Public prevsnx As String
        Public NochNichtWiederholt As Boolean
        Public Sub New(ByVal cinfo As String)
            AnzSiege = 4 : nextsnx = "" : prevsnx = ""
            AnzFalsch = 1
            NochNichtWiederholt = True
        End Sub
    End Structure
    Public GameKette As myKette

    Public Structure mylook
        Public Name As String
        Public punkteradius1 As Integer
        Public punkteradius2 As Integer

        Public Sub New(ByVal cinfo As String)
            Name = "lkTorte" : punkteradius1 = 15 : punkteradius2 = 28
        End Sub
    End Structure
    Public GameLook As mylook
    Public Structure myColors

        Public Dunkel() As Color
        Public hell() As Color
        Public Sub New(ByVal cinfo As String)
            ' Arrays run from 0 to 4 and only 1 to 4 are filled, one dark and one bright colour
            ' per button number; importini indexes them by the key's last digit.
            ReDim Dunkel(4) : ReDim hell(4)
            Dunkel(1) = Drawing.ColorTranslator.FromHtml("#7f0000")
            Dunkel(2) = Drawing.ColorTranslator.FromHtml("#7f007f")
            Dunkel(3) = Drawing.ColorTranslator.FromHtml("#00007f")
            Dunkel(4) = Drawing.ColorTranslator.FromHtml("#007f00")
            hell(1) = Drawing.ColorTranslator.FromHtml("#ff0000")
            hell(2) = Drawing.ColorTranslator.FromHtml("#ff00ff")
            hell(3) = Drawing.ColorTranslator.FromHtml("#0000ff")
            hell(4) = Drawing.ColorTranslator.FromHtml("#00ff00")
        End Sub

    End Structure
    Public GameColors As myColors

    Public Structure myHi
        Public Name As String
        Public Anzahl As Integer

        Public Sub New(ByVal cinfo As String)
            Name = "" : Anzahl = 1
        End Sub
    End Structure
    Public GameHi As myHi
    Public Structure mylob
        Public text As String

        Public Sub New(ByVal name As Object)
            text = ""
        End Sub
    End Structure

    Public Structure mylobwav
        Public sound As String
        Public psound As PlaySound
        ''' <summary>
        ''' psound stays Nothing until loadlobensounds finds the file named in sound.
        ''' </summary>
        Public Sub New(ByVal name As Object)
            sound = "" : psound = Nothing
        End Sub
    End Structure
    Public Loben As IList(Of mylob)

    Public LobenWav As IList(Of mylobwav)
    ''' <summary>
    ''' Logos fill all three fields in importini, while the four text images only get d_name set, so
    ''' their position and size stay zero.
    ''' </summary>
    Public Structure myimages
        Public d_name As String
        Public d_pos1 As Point
        Public d_size1 As Size
    End Structure
    Public Logos As IList(Of myimages)
    ''' <summary>
    ''' Takes the value of key www1541@ or @ under [key] through Val; IsInimanipulated converts it
    ''' to Boolean, so the default "0" and any non-numeric value read as False and any other number
    ''' as True.
    ''' </summary>
    Private d_www1541_key As String = "0"
    Property IsInimanipulated As Boolean
        Get
            Return d_www1541_key
        End Get
        Set(ByVal value As Boolean)
            d_www1541_key = value
        End Set
    End Property
    ''' <summary>
    ''' Turns a name from the game file into a full path. With getrelfromthisfilepath True the base
    ''' is the game file's folder; with False, a name containing a folder part uses ErsteStarterPfad
    ''' and a bare name stays with the game file. A "Starter " or "Sensox " prefix always switches
    ''' the base to ErsteStarterPfad.
    ''' </summary>
    Public Function GetItempath(ByVal itemfile As String, ByVal getrelfromthisfilepath As Boolean) As String
        'wenn relativer Pfad angegeben wir relativ von startpfad zurückgegeben und wenn nötig auch starterdatein
        If itemfile.StartsWith(".\") Then itemfile = itemfile.Remove(0, 2)


        Dim spf As String = System.IO.Path.GetDirectoryName(itemfile)
        Dim startpfad As String = System.IO.Path.GetDirectoryName(Thisfilepath)

        If Not getrelfromthisfilepath Then
            If spf.Trim <> "" Then startpfad = ErsteStarterPfad
        End If


        ' Remove(0, 7) takes "Starter" but leaves its space, and takes "Sensox " with its space;
        ' the Trim below clears what remains, so "Starter klang.wav" becomes klang.wav in
        ' ErsteStarterPfad.
        If itemfile.StartsWith("Starter ", StringComparison.CurrentCultureIgnoreCase) Then
            itemfile = itemfile.Remove(0, 7)
            startpfad = ErsteStarterPfad
        End If


        If itemfile.StartsWith("Sensox ", StringComparison.OrdinalIgnoreCase) Then
            itemfile = itemfile.Remove(0, 7)
            startpfad = ErsteStarterPfad
        End If

        itemfile = itemfile.Trim
        ' A leading "\" is dropped so Path.Combine does not treat the name as rooted and discard
        ' startpfad; a name with a drive letter is still returned as it stands.
        If itemfile.StartsWith("\") Then itemfile = itemfile.Remove(0, 1)
        Return System.IO.Path.Combine(startpfad, itemfile)
    End Function


End Class
