' Reads an INI-style settings file once, from the constructor, and keeps its values in fields that
' the properties expose. Bracketed lines switch the current section, and key=value lines are
' routed by section and key. Sections with a positive number become "item" sections, and their
' name/pfad pairs turn into SX_ButtonItem entries keyed by that number. In "init", logos and the
' sound are built over several keys in a row, so the order of keys in the file matters. Unknown
' keys and sections only raise a message box, and GetItempath later resolves item paths against
' this file's folder.
Imports System.IO

Public Class StarterFileSettings

    ''' <summary>
    ''' Thisfilepath is set before parsing because IniFileMessage reads it. The Boolean result is
    ''' discarded, so after an error the object keeps whatever was parsed before the error.
    ''' </summary>
    Public Sub New(ByVal filename As String)
        Thisfilepath = filename
        importini(filename)
    End Sub

    ''' <summary>
    ''' Returns True after reading to the end of the file. Returns False if the file is missing or
    ''' any exception occurs.
    ''' </summary>
    Private Function importini(ByVal filename As String) As Boolean
        Dim templine() As String
        Dim sitem As SX_ButtonItem
        Dim myimage As myimages
        Dim fsini As System.IO.FileStream
        Dim sinir As System.IO.StreamReader
        Dim sline As String
        Dim level As Integer
        ' Holds the lower-case section name. It stays "" until the first bracket line, so key
        ' lines above any section land in Case Else and are reported.
        Dim xlevel As String = ""                 'Level name

        level = 0

        Try
            ' Starting these empty means an early exit still leaves usable, non-null lists and
            ' sound.
            d_Levels = New Collection
            Logos = New List(Of myimages)
            Sound = New mysound
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Try
            ' These are the default logo placement and size; each logoname resets to them.
            Dim position_tmp_init As New Point(400, 10)
            Dim size_tmp_init As New Size(260, 120)

            If Not File.Exists(filename) Then
                MsgBox(filename & " Nicht gefunden")
                Return False
            End If
            'INI-File gefunden
            fsini = New FileStream(filename, FileMode.Open, FileAccess.Read)
            sinir = New StreamReader(fsini, System.Text.Encoding.Default)

            'lese ganze Datei Line by Line
            Do
                sline = sinir.ReadLine
                If Not IsNothing(sline) Then
                    ' Any line containing "[" opens a section. For example, "[Init]" becomes
                    ' "init". "[3]" gives Val 3, so it becomes "item" with level 3. "[Key]" gives
                    ' Val 0 and stays "key".
                    If sline.Contains("[") Then
                        'Neuer Level
                        xlevel = sline.ToLower
                        xlevel = xlevel.Replace("[", "")
                        xlevel = xlevel.Replace("]", "")
                        level = CInt(Val(xlevel))
                        If level > 0 Then xlevel = "item"
                    End If

                    If sline.Contains("=") Then
                        ' Only the first two pieces are used, so "pfad=a=b" yields the value "a".
                        templine = Split(sline, "=")
                        Select Case xlevel
                            Case "key"
                                Select Case templine(0).Trim.ToLower
                                    Case "www1541@", "@"
                                        ' Val returns a number that is stored as text, e.g. "1".
                                        ' IsInimanipulated later converts that text with CBool, so
                                        ' "0" reads as False and any other number reads as True.
                                        d_www1541_key = Val(templine(1).Trim)
                                    Case Else
                                        IniFileMessage(xlevel, templine(0).Trim)
                                End Select
                            Case "item"
                                Select Case templine(0).Trim.ToLower
                                    Case "name"
                                        ' A name line starts a new item. The item is only stored
                                        ' when its pfad line follows.
                                        sitem = New SX_ButtonItem
                                        sitem.d_name = templine(1).Trim
                                    Case "pfad"
                                        sitem.d_pfad = templine(1).Trim
                                        ' The key is the section number, e.g. [2] gives "2".
                                        ' Reusing a key makes Collection.Add throw, which ends
                                        ' parsing through the Catch.
                                        d_Levels.Add(sitem, level.ToString)
                                    Case Else
                                        IniFileMessage(xlevel, templine(0).Trim)
                                End Select
                            Case "text"
                                Select Case templine(0).Trim.ToLower
                                    Case "demoinfo"
                                        Demoinfo = templine(1).Trim
                                    Case Else
                                        IniFileMessage(xlevel, templine(0).Trim)
                                End Select
                            Case "init"
                                Select Case templine(0).Trim.ToLower
                                    Case "titel"
                                        titel_init = templine(1).Trim
                                    Case "fensterbreite"
                                        d_FensterSize_init.Width = CInt(Val(templine(1).Trim))
                                    Case "fensterhoehe"
                                        d_FensterSize_init.Height = CInt(Val(templine(1).Trim))
                                    Case "hintergrundfarbe"
                                        ' The value is hex without "#", e.g. "FF0000" gives red.
                                        ' The gradient end is set to the same colour, so the fill
                                        ' is plain unless hintergrundfarbeverlauf comes later in
                                        ' the file.
                                        d_HintergrundFarbe_init = ColorTranslator.FromHtml("#" & templine(1).Trim)
                                        d_HintergrundFarbe_ende = d_HintergrundFarbe_init
                                    Case "hintergrundfarbeverlauf"
                                        d_HintergrundFarbe_ende = ColorTranslator.FromHtml("#" & templine(1).Trim)
                                    Case "buttonx"
                                        d_ButtonPos_init.X = CInt(Val(templine(1).Trim))
                                    Case "buttony"
                                        d_ButtonPos_init.Y = CInt(Val(templine(1).Trim))
                                    Case "buttonbreite"
                                        d_ButtonSize_init.Width = CInt(Val(templine(1).Trim))
                                    Case "logoname"
                                        ' A new logo starts here with the default placement.
                                        ' logox, logoy and logob then override parts of it.
                                        myimage = New myimages(templine(1).Trim)
                                        position_tmp_init = New Point(400, 10)
                                        size_tmp_init = New Size(260, 120)
                                    Case "logox"
                                        position_tmp_init.X = CInt(Val(templine(1).Trim))
                                    Case "logoy"
                                        position_tmp_init.Y = CInt(Val(templine(1).Trim))
                                    Case "logob"
                                        size_tmp_init.Width = CInt(Val(templine(1).Trim))
                                    Case "logoh"
                                        ' logoh completes and adds the logo, so a logo whose logoh
                                        ' line is absent is never added.
                                        size_tmp_init.Height = CInt(Val(templine(1).Trim))
                                        myimage.d_pos1 = position_tmp_init
                                        myimage.d_size1 = size_tmp_init
                                        Logos.Add(myimage)
                                    Case "color"
                                        d_color_init = CInt(Val(templine(1).Trim))
                                    Case "sound"
                                        ' Each sound line replaces the previous sound, so only the
                                        ' last one is kept. sound_loop and sound_restart apply to
                                        ' whichever sound is current.
                                        Sound = New mysound
                                        Sound.d_name = templine(1).Trim
                                    Case "sound_loop"
                                        ' The comparison ignores case, and any text other than
                                        ' "true" gives False.
                                        Sound.d_loop = (templine(1).Trim.ToLower = "true")
                                    Case "sound_restart"
                                        Sound.d_restart = (templine(1).Trim.ToLower = "true")
                                    Case Else
                                        IniFileMessage(xlevel, templine(0).Trim)
                                End Select
                            Case Else
                                ' A section that is not recognised is reported once for every key
                                ' line inside it.
                                IniFileMessage(xlevel, "")
                        End Select
                    End If

                End If
            Loop Until sline Is Nothing
            sinir.Close()
            fsini.Close()
            Return True
        Catch ex As Exception
            If sinir IsNot Nothing Then sinir.Close()
            ' templine holds the last key line split so far. If no key line was split before the
            ' error, only the section name is reported.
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
    ''' Warns about a parameter name that the current section does not accept. parname is empty when
    ''' the whole section is unknown.
    ''' </summary>
    Private Sub IniFileMessage(ByVal xlevel As String, ByVal parname As String)
        MsgBox("In der " & IO.Path.GetFileName(Thisfilepath) & " wurde ein Parameter im Level " & xlevel & " mit dem Namen " & parname & _
               "angegeben. Es scheint sich um einen ungültigen Parameter zu handeln. Bitte prüfen.")
    End Sub

    Private d_titel_init As String
    Private d_FensterSize_init As Size
    Private d_HintergrundFarbe_init As Color
    Private d_HintergrundFarbe_ende As Color
    Private d_ButtonPos_init As Point
    Private d_ButtonSize_init As Size
    Dim d_color_init As Integer
    Dim d_Levels As Collection
    ''' <summary>
    ''' The default "0" makes IsInimanipulated False when the file has no key section.
    ''' </summary>
    Private d_www1541_key As String = "0"
    ''' <summary>
    ''' Set only by the demoinfo key in the text section; stays Nothing if absent.
    ''' </summary>
    Public Demoinfo As String
    Public Sound As mysound
    Public Thisfilepath As String
    ''' <summary>
    ''' Logos are added in file order, one per completed logoname…logoh group.
    ''' </summary>
    Public Logos As IList(Of myimages)

    Public Property titel_init As String
        Get
            Return d_titel_init
        End Get
        Set(ByVal value As String)
            d_titel_init = value
        End Set
    End Property

    Public Property FensterSize_init As Size
        Get
            Return d_FensterSize_init
        End Get
        Set(ByVal value As Size)
            d_FensterSize_init = value
        End Set
    End Property
    Public Property HintergrundFarbe_init As Color
        Get
            Return d_HintergrundFarbe_init
        End Get
        Set(ByVal value As Color)
            d_HintergrundFarbe_init = value
        End Set
    End Property
    Public Property HintergrundFarbe_ende As Color
        Get
            Return d_HintergrundFarbe_ende
        End Get
        Set(ByVal value As Color)
            d_HintergrundFarbe_ende = value
        End Set
    End Property

    Public Property ButtonPos_init As Point
        Get
            Return d_ButtonPos_init
        End Get
        Set(ByVal value As Point)
            d_ButtonPos_init = value
        End Set
    End Property

    Public Property ButtonSize_init As Size
        Get
            Return d_ButtonSize_init
        End Get
        Set(ByVal value As Size)
            d_ButtonSize_init = value
        End Set
    End Property

    Public Property color_init As Integer
        Get
            Return d_color_init
        End Get
        Set(ByVal value As Integer)
            d_color_init = value
        End Set
    End Property

    ''' <summary>
    ''' Items can be looked up by the section number as a string key, e.g. Levels("2").
    ''' </summary>
    Public Property Levels As Collection
        Get
            Return d_Levels
        End Get
        Set(ByVal value As Collection)
            d_Levels = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores "True" or "False", which CBool in the getter reads back unchanged.
    ''' </summary>
    Public Property IsInimanipulated As Boolean
        Get
            Return CBool(d_www1541_key)
        End Get
        Set(ByVal value As Boolean)
            d_www1541_key = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' Relative names resolve against the settings file's folder. For example, "C:\x\start.ini"
    ''' with "sub\a.exe" gives "C:\x\sub\a.exe".
    ''' </summary>
    Public Function GetItempath(ByVal itemfile As String) As String
        Dim Itempath As String

        Itempath = IO.Path.GetDirectoryName(Thisfilepath)

        ' Removing 7 characters from "Starter " leaves the space, and the Trim below removes it.
        ' This check compares using the current culture.
        If itemfile.StartsWith("Starter ", StringComparison.CurrentCultureIgnoreCase) Then
            itemfile = itemfile.Remove(0, 7)
            Itempath = Helper.ErsteStarterPfad
        End If

        ' Here the 7 characters cover "Sensox " including the space. This check compares
        ' ordinally.
        If itemfile.StartsWith("Sensox ", StringComparison.OrdinalIgnoreCase) Then
            itemfile = itemfile.Remove(0, 7)
            Itempath = Helper.ErsteStarterPfad
        End If

        itemfile = itemfile.Trim

        ' ".\a.exe" first becomes "\a.exe" and then "a.exe". This matters because Path.Combine
        ' returns a rooted second argument such as "\a.exe" on its own and drops the folder.
        If itemfile.StartsWith(".\") Then itemfile = itemfile.Remove(0, 1)
        If itemfile.StartsWith("\") Then itemfile = itemfile.Remove(0, 1)

        Return IO.Path.Combine(Itempath, itemfile)
    End Function

    ''' <summary>
    ''' A Dim field in a structure is public. importini creates this structure without the
    ''' constructor, so every field starts at its default.
    ''' </summary>
    Public Structure mysound
        Dim d_name As String
        Public d_loop As Boolean
        Public d_restart As Boolean

        Public Sub New(ByVal name As Object)
            d_name = CStr(name)
            d_loop = False
            d_restart = False
        End Sub
    End Structure

    ''' <summary>
    ''' The constructor sets only the name. Position and size stay empty until importini fills them
    ''' on logoh.
    ''' </summary>
    Public Structure myimages
        Public d_name As String
        Public d_pos1 As Point
        Public d_size1 As Size

        Public Sub New(ByVal name As String)
            d_name = name
        End Sub
    End Structure

End Class
