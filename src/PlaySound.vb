' Wraps a System.Media SoundPlayer to play WAV files synchronously, asynchronously or looping. Two
' flags shared across the methods steer the LoadCompleted handler: playloop chooses between Play
' and PlayLooping, and AutostartWhenloaded decides whether a finished load starts playback at all.
' The parameterless constructor leaves autostart on, so PlayWav with asynchron true loads in the
' background and then plays. The filename constructor turns autostart off and loads at once,
' leaving playback to PlaySynchron or PlayASynchron.
Imports System.Media

Public Class PlaySound
    Dim player As SoundPlayer
    Dim playloop As Boolean = False
    Dim AutostartWhenloaded As Boolean = True
    Sub New()
        player = New SoundPlayer()
        AddHandler player.LoadCompleted, AddressOf player_LoadCompleted
    End Sub


    Sub New(ByVal filename As String)
        player = New SoundPlayer()
        AutostartWhenloaded = False
        AddHandler player.LoadCompleted, AddressOf player_LoadCompleted
        playloop = False
        player.SoundLocation = filename
        player.Load()
    End Sub
    Public Function PlaySynchron() As Boolean

        Try
            player.PlaySync()

            Return True
        Catch ex As Exception

        End Try
        Return False
    End Function
    Public Function PlayASynchron() As Boolean

        Try
            player.Play()

            Return True
        Catch ex As Exception

        End Try
        Return False
    End Function
    Public Function PlayStop() As Boolean

        Try
            player.Stop()

            Return True
        Catch ex As Exception

        End Try

    End Function
    Public Function PlayWav(ByVal filename As String, ByVal asynchron As Boolean, ByVal doloop As Boolean) As Boolean

        Try
            playloop = doloop
            player.SoundLocation = filename
            ' In the asynchronous case nothing plays here; playback starts in player_LoadCompleted
            ' only if AutostartWhenloaded is set.
            If asynchron Then
                player.LoadAsync()
            Else
                player.Load()
                If Not playloop Then
                    ' PlaySync blocks until the sound ends, while PlayLooping returns at once and
                    ' keeps playing.
                    player.PlaySync()
                Else
                    player.PlayLooping()
                End If
            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Fehler beim abspielen der WAV")
        End Try

    End Function
    Private Sub player_LoadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If (AutostartWhenloaded) Then
            If Not playloop Then
                player.Play()
            Else
                player.PlayLooping()
            End If

        End If
    End Sub
End Class
