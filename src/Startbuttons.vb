' Builds a launcher window from a starter ini file. Load works out which ini to read and loads it
' into StarterSettings, then creates one button per level, restores the saved window position,
' applies the title and colours, adds logos and starts a sound. Each button's Tag holds a path: a
' click stops the sound and opens a game window for a .snx path or a nested modal Startbuttons for
' an .ini path, handed over through inipath. Every other handler and OnPaint reads
' StarterSettings, so Load must set it first. The window position is kept in My.Settings as
' "X#Y#State" and written back on closing.
Imports SensoX.StarterFileSettings

Public Class Startbuttons

    Private StarterSettings As StarterFileSettings
    ''' <summary>
    ''' Set True only when the form was opened without an inipath, that is, as the first launcher.
    ''' </summary>
    Private StartupWindow As Boolean = False
    Private mysound As PlaySound
    ''' <summary>
    ''' Full path of the ini to load; when left empty, Load takes it from the command line or the
    ''' executable's folder.
    ''' </summary>
    Public inipath As String = ""

    ''' <summary>
    ''' When d_restart is set, the sound plays again each time the window regains activation, for
    ''' example after a nested launcher closes.
    ''' </summary>
    Private Sub Startbuttons_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If StarterSettings.Sound.d_restart Then
            playsound()
        End If
    End Sub

    Private Sub Startbuttons_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        Helper.OpenIniForAdmin(StarterSettings.Thisfilepath, e)
    End Sub

    Private Sub Startbuttons_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveWinpos()
        My.Settings.Save()
    End Sub

    Private Sub Startbuttons_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape, Keys.Enter
                Me.Close()
        End Select
    End Sub

    Private Sub Startbuttons_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' splashwasshown is declared outside this class, so nested launchers skip the splash.
        If splashwasshown = False Then
            SplashScreen1.ShowDialog()
        End If
        splashwasshown = True

        ' A demo user with no days left gets a message, and End stops the process before any ini
        ' is read.
        If actualusertype = usertype.demouser Then
            If daysleft <= 0 Then
                MsgBox("Testzeit ist abgelaufen, keine Lizenz gefunden")
                End
            End If
        End If

        Dim ini As String = "starter.ini"
        Dim dir As String = ""

        ' First launcher: argument 1 comes after the executable path. "C:\x\levels.ini" gives dir
        ' "C:\x" and ini "levels.ini", while "C:\x" gives dir "C:\x" with starter.ini. With no
        ' argument, the executable's folder is used.
        If inipath = "" Then
            StartupWindow = True
            Dim myargs() As String = System.Environment.GetCommandLineArgs()
            If myargs.Length >= 2 Then
                dir = myargs(1)
                If System.IO.Path.GetExtension(dir) = ".ini" Then
                    ini = System.IO.Path.GetFileName(dir)
                    dir = System.IO.Path.GetDirectoryName(dir)
                Else
                    ini = "starter.ini"
                End If
            Else
                dir = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                ini = "starter.ini"
            End If
            ' Only the first launcher records its directory here; nested ones take the else
            ' branch.
            Helper.ErsteStarterPfad = dir
        Else
            dir = System.IO.Path.GetDirectoryName(inipath)
            ini = System.IO.Path.GetFileName(inipath)
        End If

        ' Removes one trailing backslash, so "C:\x\" and "C:\x" reach GetStartpath in the same
        ' form.
        If dir.EndsWith("\") Then
            dir = dir.Remove(dir.Length - 1, 1)
        End If
        Dim MachineStarterpfad As String = GetStartpath(ini, dir)

        StarterSettings = New StarterFileSettings(MachineStarterpfad)

        createbuttons()
        RestoreWinpos()
        SetWindowstyle()

        Showlogo()
        playsound()

    End Sub

    Public Sub RestoreWinpos()
        Try
            ' The expected form is "X#Y#State". Anything without exactly three fields falls back
            ' to 300,100 Normal. A non-numeric part throws when the Point is built; the exception
            ' is swallowed and the position stays unchanged.
            Dim sp() As String = Split(My.Settings.str_windowpos, "#")
            If sp.Length <> 3 Then
                sp = Split("300#100#Normal", "#")
            End If
            Dim mypos As Point = New Point(sp(0), sp(1))
            Me.Location = mypos
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Select Case sp(2)
                Case "Normal"
                    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                Case "Maximized"
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                Case Else
                    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            End Select
            ' The size always comes from the ini and is never saved.
            Me.Size = StarterSettings.FensterSize_init
        Catch ex As Exception
        End Try
    End Sub

    Public Sub SaveWinpos()
        ' Only a Normal window is saved, so after maximizing the last normal position survives,
        ' and the stored state is always "Normal".
        If Me.WindowState = FormWindowState.Normal Then
            Dim str As String = Me.Location.X.ToString()
            str &= "#" & Me.Location.Y.ToString()
            str &= "#" & Me.WindowState.ToString
            My.Settings.str_windowpos = str
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Try
            Dim rec As New Rectangle(0, 0, Me.Width, Me.Height)
            ' Paints a diagonal gradient between the two ini colours over the form's bounds. A
            ' zero-sized bounds rectangle makes the brush constructor throw, which the Catch
            ' absorbs.
            Dim b As System.Drawing.Drawing2D.LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(rec, StarterSettings.HintergrundFarbe_init, StarterSettings.HintergrundFarbe_ende, System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal)
            e.Graphics.FillRectangle(b, rec)
            b.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Private Function SetWindowstyle()
        Me.BackColor = StarterSettings.HintergrundFarbe_init
        Me.Text = StarterSettings.titel_init
    End Function

    ''' <summary>
    ''' A new player is created on each call and replaces the previous one. Nothing plays when no
    ''' sound name is set.
    ''' </summary>
    Private Function playsound()
        If StarterSettings.Sound.d_name <> "" Then
            mysound = New PlaySound
            mysound.PlayWav(StarterSettings.GetItempath(StarterSettings.Sound.d_name), True, StarterSettings.Sound.d_loop)
        End If
    End Function

    Private Function Showlogo()
        ' Each logo has its own Try, so one unreadable image does not stop the rest, and missing
        ' files are skipped.
        For i As Integer = 0 To StarterSettings.Logos.Count - 1
            Try
                Dim o As myimages = StarterSettings.Logos.Item(i)
                If o.d_name.Trim <> "" Then
                    Dim t As String = StarterSettings.GetItempath(StarterSettings.Logos.Item(i).d_name)
                    If System.IO.File.Exists(t) Then
                        Dim p As New PictureBox
                        p.SizeMode = PictureBoxSizeMode.StretchImage
                        p.Location = StarterSettings.Logos.Item(i).d_pos1
                        p.Size = StarterSettings.Logos.Item(i).d_size1
                        p.BackColor = Color.Transparent
                        p.Image = Image.FromFile(t)
                        Me.Controls.Add(p)
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
    End Function

    Private Sub createbuttons()

        ' Buttons stack downward 39 pixels apart (35 high plus a 4 gap); Y=50 gives tops 50, 89
        ' and 128. Left is fixed at 10.
        Dim topnumber As Integer = StarterSettings.ButtonPos_init.Y
        Dim leftpos As Integer = StarterSettings.ButtonPos_init.X
        Dim h As Integer = 4
        For j As Long = 0 To StarterSettings.Levels.Count - 1

            Dim mybutton As New Button
            mybutton.Left = 10
            mybutton.Top = topnumber
            mybutton.Height = 35
            mybutton.UseVisualStyleBackColor = True
            topnumber = topnumber + h + mybutton.Height
            mybutton.Width = StarterSettings.ButtonSize_init.Width

            ' Levels is read from 1, so j from 0 to Count-1 maps to items 1 to Count.
            Dim l As SX_ButtonItem = StarterSettings.Levels(j + 1)

            mybutton.Text = l.d_name
            mybutton.Tag = l.d_pfad
            AddHandler mybutton.Click, AddressOf StarteTest
            Me.Controls.Add(mybutton)
        Next

    End Sub

    Private Sub StarteTest(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' mysound stays Nothing when no sound was configured; the Try absorbs that case.
            mysound.PlayStop()
        Catch ex As Exception
        End Try
        Dim mybutton As Button = CType(sender, Button)
        ' After Close the method continues; a path whose extension is neither .snx nor .ini does
        ' nothing.
        If mybutton.Tag.ToString.Trim = "" Then
            Me.Close()
        End If
        Dim dir As String = StarterSettings.GetItempath(mybutton.Tag)
        ' Lowercasing lets ".SNX" or ".Ini" match too.
        Select Case System.IO.Path.GetExtension(dir).ToLower
            Case ".snx"
                ShowGame(dir)
            Case ".ini"
                ' The nested launcher runs modally with its own ini and is disposed once it
                ' closes.
                Dim st As New Startbuttons
                st.inipath = dir
                st.ShowDialog()
                st.Dispose()
        End Select

    End Sub

    ''' <summary>
    ''' The game window is made in a method of its own, so StarteTest still compiles where the
    ''' game window's WPF board cannot load (Mono), and the other buttons work there.
    ''' </summary>
    Private Sub ShowGame(ByVal dir As String)
        Dim f As New StartGame
        f.inipath = dir
        ' Shown modeless, so the launcher stays open behind the game.
        f.Show()
    End Sub

    ''' <summary>
    ''' End stops the process at once without raising FormClosing, so the window position is not
    ''' saved.
    ''' </summary>
    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub

End Class
