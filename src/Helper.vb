''' <summary>
''' Shared helpers for path resolution and admin access. GetStartpath resolves an item name against
''' a given folder, switching to ErsteStarterPfad for a "Starter " or "Sensox " prefix or a leading
''' ".\". OpenIniForAdmin opens a settings file on a click in the top-left corner once the admin
''' password has been entered, which isadmin remembers for the rest of the run.
''' </summary>
Module Helper
    Friend ErsteStarterPfad As String = ""
    Friend splashwasshown As Boolean
    Public Function GetStartpath(ByVal itemfile As String, ByVal startpfad As String) As String
        If itemfile.StartsWith("Starter ", StringComparison.CurrentCultureIgnoreCase) Then
            itemfile = itemfile.Remove(0, 7)
            startpfad = ErsteStarterPfad

        End If


        If itemfile.StartsWith("Sensox ", StringComparison.OrdinalIgnoreCase) Then
            itemfile = itemfile.Remove(0, 7)
            startpfad = ErsteStarterPfad

        End If

        itemfile = itemfile.Trim
        ' Unlike GetItempath, ".\" here means the starter folder; only the dot is removed and the
        ' next line drops the backslash.
        If itemfile.StartsWith(".\") Then itemfile = itemfile.Remove(0, 1) : startpfad = ErsteStarterPfad
        If itemfile.StartsWith("\") Then itemfile = itemfile.Remove(0, 1)
        Return System.IO.Path.Combine(startpfad, itemfile)


    End Function
    Friend Sensoxadminpasswort As String = My.Settings.Adminpasswort
    Friend isadmin As Boolean = False
    Public Sub OpenIniForAdmin(ByVal filename As String, ByVal e As System.EventArgs)
        ' e must be a MouseEventArgs; any other EventArgs makes this conversion throw.
        Dim evmouse As MouseEventArgs = e
        If evmouse.X < 10 And evmouse.Y < 10 Then

            If isadmin Then
                If System.IO.File.Exists(filename) Then
                    System.Diagnostics.Process.Start(filename)
                End If
                Application.DoEvents()
                System.Diagnostics.Process.Start("explorer.exe", System.IO.Path.GetDirectoryName(filename))
            Else

                Dim eingabe As String = InputBox("Passwort", "Settings öffnen")
                If eingabe = Sensoxadminpasswort Then
                    System.Diagnostics.Process.Start(filename)
                    isadmin = True
                End If

            End If

        End If
    End Sub
End Module
Public Class SX_GameItem

    Public d_name As String
    Public d_pfad As String

    Public Sub New()
        d_name = ""
        d_pfad = ""
    End Sub

End Class
