Imports System.Windows.Media.Imaging
Imports System.Windows.Threading

''' <summary>
''' A picture on the board. It shows the first frame; while animated it runs a GIF's frames,
''' ImageAnimLoop times through (0 runs until StopAnimate).
''' </summary>
Public Class AnimatedGIFControl
    Inherits System.Windows.Controls.Image

    Private decoder As BitmapDecoder
    Private WithEvents frametimer As New DispatcherTimer
    Private frameindex, animloop, loopsleft As Integer

    ''' <summary>
    ''' The animation mode is handled by ButtonFlaechen; only the loop count is kept here.
    ''' </summary>
    Public Sub image(ByVal path As String, ByVal animmodus As Integer, ByVal animloop As Integer)
        decoder = BitmapDecoder.Create(New Uri(IO.Path.GetFullPath(path)), BitmapCreateOptions.None, BitmapCacheOption.OnLoad)
        Me.animloop = animloop
        frameindex = 0
        Source = decoder.Frames(0)
    End Sub

    Public Sub StartAnimate()
        If decoder Is Nothing OrElse decoder.Frames.Count < 2 Then Exit Sub
        loopsleft = animloop
        frametimer.Interval = FrameDelay(frameindex)
        frametimer.Start()
    End Sub

    Public Sub StopAnimate()
        frametimer.Stop()
        If decoder Is Nothing Then Exit Sub
        frameindex = 0
        Source = decoder.Frames(0)
    End Sub

    Private Sub frametimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles frametimer.Tick
        frameindex += 1
        If frameindex >= decoder.Frames.Count Then
            frameindex = 0
            loopsleft -= 1
            If loopsleft = 0 Then StopAnimate() : Exit Sub
        End If
        Source = decoder.Frames(frameindex)
        frametimer.Interval = FrameDelay(frameindex)
    End Sub

    ''' <summary>
    ''' A GIF frame's delay is kept in hundredths of a second; a frame without one shows 100 ms.
    ''' </summary>
    Private Function FrameDelay(ByVal index As Integer) As TimeSpan
        Dim delay As Integer = 10
        Try
            delay = CInt(CType(decoder.Frames(index).Metadata, BitmapMetadata).GetQuery("/grctlext/Delay"))
        Catch ex As Exception
        End Try
        If delay <= 0 Then delay = 10
        Return TimeSpan.FromMilliseconds(delay * 10)
    End Function
End Class
