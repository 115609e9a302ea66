' Builds a WPF user control showing a four-button game board and runs its animations. The layout
' is picked by the look name in the game settings: four rotated quarter slices forming a disc,
' four keys side by side, or four round pads around an optional centre circle. InitialiseButtons
' stores the settings, sizes the board from the control's current size and calls one builder. Each
' builder first releases the previous board through DisposeManual, then creates the shapes, labels
' and pictures, registers one white gradient stop per button under poli1_grad to poli4_grad, and
' creates one storyboard per button. Pressing any shape, label or picture raises ButtonClicked
' with the number held in its Tag. AnimateButton and AnimateAlleButtons flash those stops through
' the storyboards, whose completion raises VisuEnd, and the AnimGif methods start and stop the
' pictures according to the settings' animation mode.
Imports System.Windows.Media.Animation
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes


Partial Public Class ButtonFlaechen
    Inherits System.Windows.Controls.UserControl
    ''' <summary>
    ''' Raised with the button number read from the Tag of the shape, label or picture that was
    ''' pressed; the builders only ever set tags 1 to 4, and Val turns a tag it cannot read into 0.
    ''' </summary>
    Public Event ButtonClicked(ByVal ButtonNumber As Integer)
    ''' <summary>
    ''' Raised once for each storyboard that completes, so a single-button flash gives one event and
    ''' DoAnimateAll gives four.
    ''' </summary>
    Public Event VisuEnd()
    ''' <summary>
    ''' One storyboard per button. Each builder creates new ones and hooks their Completed event,
    ''' and the animate methods replace their children before every run.
    ''' </summary>
    Dim myStoryboard1, myStoryboard2, myStoryboard3, myStoryboard4 As Storyboard
    ''' <summary>
    ''' Set by InitialiseButtons and read by the builders, AddText, AddImage and the AnimGif
    ''' methods, so all of these depend on InitialiseButtons having run.
    ''' </summary>
    Dim xgamesettings As GameFileSettings
    ''' <summary>
    ''' Colour table taken from the settings' GameColors. Dunkel(1) to Dunkel(4) give each button's
    ''' base gradient colour, and hell(1) to hell(4) give the colour a single-button flash runs to.
    ''' </summary>
    Public xcolors As GameFileSettings.myColors
    ''' <summary>
    ''' False until the first board is built. After that every builder calls DisposeManual first, so
    ''' the gradient names can be registered again without clashing with the old ones.
    ''' </summary>
    Dim hasregisterednames As Boolean = False
    ''' <summary>
    ''' The four picture controls outlive board rebuilds, because DisposeManual does not clear them.
    ''' AddImage therefore uses a Tag equal to the button number to recognise a control placed on an
    ''' earlier build and swap in a new one.
    ''' </summary>
    Dim pict1 As New AnimatedGIFControl
    Dim pict2 As New AnimatedGIFControl
    Dim pict3 As New AnimatedGIFControl
    Dim pict4 As New AnimatedGIFControl
    Public ximage1 As Image
    ''' <summary>
    ''' Root of the board. Each builder replaces it with a new grid and assigns it to Content.
    ''' </summary>
    Dim mygrid As New Grid
    ''' <summary>
    ''' Shapes for the slice and key layouts. DisposeManual unhooks them and sets them to Nothing
    ''' before the next build.
    ''' </summary>
    Dim myPolygon1 As Polygon
    Dim myPolygon2 As Polygon
    Dim myPolygon3 As Polygon
    Dim myPolygon4 As Polygon
    ''' <summary>
    ''' Pads for the round layout, created only by createtrommel. Until a round board has been built
    ''' they are Nothing, and DisposeManual's RemoveHandler calls on them then fall into their Catch
    ''' blocks.
    ''' </summary>
    Dim myellipse1 As Ellipse
    Dim myellipse2 As Ellipse
    Dim myellipse3 As Ellipse
    Dim myellipse4 As Ellipse

    ''' <summary>
    ''' The handler is empty, so resizing does not rebuild the board; its size is fixed from
    ''' ActualWidth and ActualHeight at the moment InitialiseButtons runs.
    ''' </summary>
    Private Sub ButtonFlaechen_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged

    End Sub
    ''' <summary>
    ''' Reverses a builder's registrations before the next build: it removes the four gradient
    ''' names, every MouseDown hook on slices, keys and pads, and the storyboard Completed hooks,
    ''' then drops the storyboards and polygons. Each step has its own Try, so a name that was never
    ''' registered or a field that is still Nothing skips only that step and the rest still run.
    ''' </summary>
    Public Sub DisposeManual()
        ' The names must leave this control's name scope, because RegisterName throws when a name
        ' is already present and every builder registers the same four names again.
        Try
            Me.UnregisterName("poli1_grad")
        Catch ex As Exception

        End Try
        Try
            Me.UnregisterName("poli2_grad")
        Catch ex As Exception

        End Try
        Try
            Me.UnregisterName("poli3_grad")
        Catch ex As Exception

        End Try
        Try
            Me.UnregisterName("poli4_grad")
        Catch ex As Exception

        End Try
        Try
            ' Handlers are removed while the fields still point at the old shapes; once the fields
            ' are reassigned there is no reference left through which to unhook them.
            RemoveHandler myPolygon1.MouseDown, AddressOf EllipseButton_MouseDown
        Catch ex As Exception

        End Try
        Try
            RemoveHandler myPolygon2.MouseDown, AddressOf EllipseButton_MouseDown
        Catch ex As Exception

        End Try
        Try
            RemoveHandler myPolygon3.MouseDown, AddressOf EllipseButton_MouseDown
        Catch ex As Exception

        End Try
        Try
            RemoveHandler myPolygon4.MouseDown, AddressOf EllipseButton_MouseDown
        Catch ex As Exception

        End Try
        Try
            RemoveHandler myellipse1.MouseDown, AddressOf EllipseButton_MouseDown
        Catch ex As Exception

        End Try
        Try
            RemoveHandler myellipse2.MouseDown, AddressOf EllipseButton_MouseDown
        Catch ex As Exception

        End Try
        Try
            RemoveHandler myellipse3.MouseDown, AddressOf EllipseButton_MouseDown
        Catch ex As Exception

        End Try
        Try
            RemoveHandler myellipse4.MouseDown, AddressOf EllipseButton_MouseDown
        Catch ex As Exception

        End Try
        Try
            ' Unhooking Completed stops a storyboard that is still running on the old board from
            ' raising VisuEnd after that board has been replaced.
            RemoveHandler myStoryboard1.Completed, AddressOf myStoryboard_Completed
        Catch ex As Exception

        End Try
        Try
            RemoveHandler myStoryboard2.Completed, AddressOf myStoryboard_Completed
        Catch ex As Exception

        End Try
        Try
            RemoveHandler myStoryboard3.Completed, AddressOf myStoryboard_Completed
        Catch ex As Exception

        End Try
        Try
            RemoveHandler myStoryboard4.Completed, AddressOf myStoryboard_Completed
        Catch ex As Exception

        End Try

        Try
            ' Clearing the storyboards means AnimateButton fails until a builder has created new
            ' ones.
            myStoryboard1 = Nothing
        Catch ex As Exception

        End Try
        Try
            myStoryboard2 = Nothing
        Catch ex As Exception

        End Try
        Try
            myStoryboard3 = Nothing
        Catch ex As Exception

        End Try
        Try
            myStoryboard4 = Nothing
        Catch ex As Exception

        End Try
        Try
            myPolygon1 = Nothing
        Catch ex As Exception

        End Try
        Try
            myPolygon2 = Nothing
        Catch ex As Exception

        End Try
        Try
            myPolygon3 = Nothing
        Catch ex As Exception

        End Try
        Try
            myPolygon4 = Nothing
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds the disc layout from four copies of one quarter-disc outline, each size by size,
    ''' rotated about their shared bottom-right corner by 0, 90, 270 and 180 degrees. This puts
    ''' buttons 1, 2, 3 and 4 at the top-left, top-right, bottom-left and bottom-right. The disc
    ''' spans twice size, which is why InitialiseButtons passes half the available size and why
    ''' AddText and AddImage work with gridsize * 2.
    ''' </summary>
    Private Sub creategridandbutton(ByVal size As Integer, ByVal ganzesdreieck As Boolean)
        Dim versatz As Integer
        Dim bWithRandConture As Boolean
        Dim ausserkreis As Integer
        ' On a rebuild the previous registrations are released first. The flag is then set so
        ' every later call does the same.
        If hasregisterednames = True Then
            DisposeManual()
        End If
        hasregisterednames = True

        mygrid = New Grid
        mygrid.Width = size
        mygrid.Height = size
        mygrid.VerticalAlignment = Windows.VerticalAlignment.Stretch
        mygrid.HorizontalAlignment = Windows.HorizontalAlignment.Stretch

        ' Each slice is stretched to fill an ausserkreis square. The outline's points therefore
        ' act as fractions of 150: with size 300 every coordinate doubles, and (76,23) is drawn at
        ' (152,46).
        ausserkreis = size

        ' The outline runs from (150,100) up the right edge to (150,0), curves through (76,23) and
        ' (22,73) to the bottom-left corner (0,150), then runs along the bottom to (100,150). All
        ' four polygons share this one collection.
        Dim mPointCollection As New PointCollection()
        mPointCollection.Add(New Point(150, 100))
        mPointCollection.Add(New Point(150, 0))
        mPointCollection.Add(New Point(76, 23))
        mPointCollection.Add(New Point(22, 73))
        mPointCollection.Add(New Point(0, 150))
        mPointCollection.Add(New Point(100, 150))
        ' With ganzesdreieck the outline is closed through the corner (150,150). Without it, the
        ' inner corner is cut off by the straight edge from (100,150) to (150,100), leaving a gap
        ' at the disc centre.
        If ganzesdreieck = True Then mPointCollection.Add(New Point(150, 150))
        mPointCollection.Add(New Point(150, 100))

        myPolygon1 = New Polygon()
        myPolygon2 = New Polygon()
        myPolygon3 = New Polygon()
        myPolygon4 = New Polygon()
        myPolygon1.Points = mPointCollection
        myPolygon1.Fill = Brushes.Blue
        myPolygon1.Width = ausserkreis
        myPolygon1.Height = ausserkreis
        myPolygon1.Stretch = Stretch.Fill
        myPolygon1.Stroke = Brushes.Silver
        myPolygon1.StrokeThickness = 1
        myPolygon2.Points = mPointCollection
        myPolygon2.Fill = Brushes.Blue
        myPolygon2.Width = ausserkreis
        myPolygon2.Height = ausserkreis
        myPolygon2.Stretch = Stretch.Fill
        myPolygon2.Stroke = Brushes.Silver
        myPolygon2.StrokeThickness = 1
        myPolygon3.Points = mPointCollection
        myPolygon3.Fill = Brushes.Blue
        myPolygon3.Width = ausserkreis
        myPolygon3.Height = ausserkreis
        myPolygon3.Stretch = Stretch.Fill
        myPolygon3.Stroke = Brushes.Silver
        myPolygon3.StrokeThickness = 1
        myPolygon4.Points = mPointCollection
        myPolygon4.Fill = Brushes.Blue
        myPolygon4.Width = ausserkreis
        myPolygon4.Height = ausserkreis
        myPolygon4.Stretch = Stretch.Fill
        myPolygon4.Stroke = Brushes.Silver
        myPolygon4.StrokeThickness = 1
        'add versatz
        versatz = 0
        ' The rotation centre is each polygon's own bottom-right corner. Because all four share
        ' one grid cell, they all turn about the same spot; WPF angles run clockwise, so 90 moves
        ' a slice to the top-right and 270 to the bottom-left.
        Dim myRotateTransform1 As New RotateTransform()
        myRotateTransform1.Angle = 0 + versatz
        myRotateTransform1.CenterX = ausserkreis
        myRotateTransform1.CenterY = ausserkreis
        myPolygon1.RenderTransform = myRotateTransform1
        Dim myRotateTransform2 As New RotateTransform()
        myRotateTransform2.Angle = 90 + versatz
        myRotateTransform2.CenterX = ausserkreis
        myRotateTransform2.CenterY = ausserkreis
        myPolygon2.RenderTransform = myRotateTransform2
        Dim myRotateTransform3 As New RotateTransform()
        myRotateTransform3.Angle = 270 + versatz
        myRotateTransform3.CenterX = ausserkreis
        myRotateTransform3.CenterY = ausserkreis
        myPolygon3.RenderTransform = myRotateTransform3
        Dim myRotateTransform4 As New RotateTransform()
        myRotateTransform4.Angle = 180 + versatz
        myRotateTransform4.CenterX = ausserkreis
        myRotateTransform4.CenterY = ausserkreis
        myPolygon4.RenderTransform = myRotateTransform4

        ' Fixed to False, so the linear-gradient branch runs, and that branch registers the names
        ' the animations target.
        bWithRandConture = False
        If bWithRandConture = True Then
            Dim myRadialGradientBrush As New RadialGradientBrush()
            myRadialGradientBrush.GradientOrigin = New Point(0.5, 0.5)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(Colors.Black, 0.0))
            myRadialGradientBrush.GradientStops.Add(New GradientStop(Colors.Aquamarine, 0.5))
            myRadialGradientBrush.GradientStops.Add(New GradientStop(Colors.Black, 1.0))
            myPolygon1.Fill = myRadialGradientBrush

            myPolygon2.Fill = myRadialGradientBrush

            myPolygon3.Fill = myRadialGradientBrush

            myPolygon4.Fill = myRadialGradientBrush
        Else
            ' Each slice gets its own brush along the default top-left to bottom-right diagonal.
            ' Its Dunkel colour sits at both ends and a white stop sits between them, at 0.45 on
            ' slice 1 and 0.4 on the others. That middle stop is the object registered below, so a
            ' flash recolours only this band.
            Dim myLinearGradientBrush As New LinearGradientBrush()
            Dim myColor As Color = Color.FromArgb(xcolors.Dunkel(1).A, xcolors.Dunkel(1).R, xcolors.Dunkel(1).G, xcolors.Dunkel(1).B)
            myLinearGradientBrush.GradientStops.Add(New GradientStop(myColor, 0.0))
            '''gradientstap der label soll weiß werden, umso heller desto besser
            Dim mygrading1 As GradientStop
            mygrading1 = New GradientStop(Colors.White, 0.45)
            myLinearGradientBrush.GradientStops.Add(mygrading1)
            myLinearGradientBrush.GradientStops.Add(New GradientStop(myColor, 1.0))
            myPolygon1.Fill = myLinearGradientBrush

            Dim myLinearGradientBrush2 As New LinearGradientBrush()
            myColor = Color.FromArgb(xcolors.Dunkel(2).A, xcolors.Dunkel(2).R, xcolors.Dunkel(2).G, xcolors.Dunkel(2).B)
            myLinearGradientBrush2.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygrading2 As GradientStop
            mygrading2 = New GradientStop(Colors.White, 0.4)
            myLinearGradientBrush2.GradientStops.Add(mygrading2)
            myLinearGradientBrush2.GradientStops.Add(New GradientStop(myColor, 1.0))
            myPolygon2.Fill = myLinearGradientBrush2


            Dim myLinearGradientBrush3 As New LinearGradientBrush()
            myColor = Color.FromArgb(xcolors.Dunkel(3).A, xcolors.Dunkel(3).R, xcolors.Dunkel(3).G, xcolors.Dunkel(3).B)
            myLinearGradientBrush3.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygrading3 As GradientStop
            mygrading3 = New GradientStop(Colors.White, 0.4)
            myLinearGradientBrush3.GradientStops.Add(mygrading3)
            myLinearGradientBrush3.GradientStops.Add(New GradientStop(myColor, 1.0))
            myPolygon3.Fill = myLinearGradientBrush3

            Dim myLinearGradientBrush4 As New LinearGradientBrush()
            myColor = Color.FromArgb(xcolors.Dunkel(4).A, xcolors.Dunkel(4).R, xcolors.Dunkel(4).G, xcolors.Dunkel(4).B)
            myLinearGradientBrush4.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygrading4 As GradientStop
            mygrading4 = New GradientStop(Colors.White, 0.4)
            myLinearGradientBrush4.GradientStops.Add(mygrading4)
            myLinearGradientBrush4.GradientStops.Add(New GradientStop(myColor, 1.0))
            myPolygon4.Fill = myLinearGradientBrush4

            ' RegisterName puts the stops into this control's name scope, where
            ' Storyboard.Begin(Me) resolves the names given to SetTargetName.
            Me.RegisterName("poli1_grad", mygrading1)
            Me.RegisterName("poli2_grad", mygrading2)
            Me.RegisterName("poli3_grad", mygrading3)
            Me.RegisterName("poli4_grad", mygrading4)
        End If

        ' The tags carry the button number that EllipseButton_MouseDown turns into the
        ' ButtonClicked argument.
        myPolygon1.Tag = "1"
        myPolygon2.Tag = "2"
        myPolygon3.Tag = "3"
        myPolygon4.Tag = "4"
        AddHandler myPolygon1.MouseDown, AddressOf EllipseButton_MouseDown
        AddHandler myPolygon2.MouseDown, AddressOf EllipseButton_MouseDown
        AddHandler myPolygon3.MouseDown, AddressOf EllipseButton_MouseDown
        AddHandler myPolygon4.MouseDown, AddressOf EllipseButton_MouseDown
        myPolygon1.Name = "poli1"
        myPolygon2.Name = "poli2"
        myPolygon3.Name = "poli3"
        myPolygon4.Name = "poli4"
        ''set margin so it looks like black background
        myPolygon1.Margin = New Thickness(0, 0, 3, 3)
        myPolygon2.Margin = New Thickness(0, 0, 3, 3)
        myPolygon3.Margin = New Thickness(0, 0, 3, 3)
        myPolygon4.Margin = New Thickness(0, 0, 3, 3)


        ''add text to buttons
        Dim textcanv As New Canvas
        ' One canvas laid over the whole grid holds every label and picture. The Rect is left
        ' empty because on the slice looks AddText and AddImage position items from the board size
        ' alone and never read it.
        Dim textRect As New Rect
        AddText(1, textcanv, size, textRect, xgamesettings.GameLook.Name)
        AddText(2, textcanv, size, textRect, xgamesettings.GameLook.Name)
        AddText(3, textcanv, size, textRect, xgamesettings.GameLook.Name)
        AddText(4, textcanv, size, textRect, xgamesettings.GameLook.Name)
        ''add images to button
        AddImage(1, textcanv, size, textRect, xgamesettings.GameLook.Name)
        AddImage(2, textcanv, size, textRect, xgamesettings.GameLook.Name)
        AddImage(3, textcanv, size, textRect, xgamesettings.GameLook.Name)
        AddImage(4, textcanv, size, textRect, xgamesettings.GameLook.Name)

        ''add to grid
        mygrid.Children.Add(myPolygon1)
        mygrid.Children.Add(myPolygon2)
        mygrid.Children.Add(myPolygon3)
        mygrid.Children.Add(myPolygon4)
        ' The canvas is added after the slices, so labels and pictures draw above them and are hit
        ' first where they overlap.
        mygrid.Children.Add(textcanv)


        ' The storyboards only exist from this point on, which is why a flash requested before any
        ' board is built finds them Nothing.
        myStoryboard1 = New Storyboard()
        myStoryboard2 = New Storyboard()
        myStoryboard3 = New Storyboard()
        myStoryboard4 = New Storyboard()

        AddHandler myStoryboard1.Completed, AddressOf myStoryboard_Completed
        AddHandler myStoryboard2.Completed, AddressOf myStoryboard_Completed
        AddHandler myStoryboard3.Completed, AddressOf myStoryboard_Completed
        AddHandler myStoryboard4.Completed, AddressOf myStoryboard_Completed
        ' Assigning Content replaces the old board with the new one in a single step.
        Me.Content = mygrid

    End Sub

    ''' <summary>
    ''' Adds label 1 to 4 to addcanvas, using the settings' text1 to text4 after trimming. The font
    ''' name falls back to Verdana when schriftName is empty, and the text colour comes from the
    ''' settings' farbe. The label hooks the same MouseDown handler as the shapes, so pressing it
    ''' counts as pressing its button.
    ''' </summary>
    Private Function AddText(ByVal number As Integer, ByVal addcanvas As Canvas, ByVal gridsize As Integer, ByVal xrect As Rect, ByVal gamelook As String)
        Dim ellipsebuttonsize As Integer = gridsize * 2
        Dim mysize As Integer = 12
        ' The default font size is 12. When schriftfakt is above 0, the size becomes gridsize * 2
        ' * 1.5 / schriftfakt, rounded by CInt at each step. For example, gridsize 150 gives 300
        ' and then 450, and schriftfakt 30 gives 15.
        If xgamesettings.GameTexte.schriftfakt > 0 Then
            mysize = CInt(ellipsebuttonsize * 1.5)
            mysize = CInt(mysize / xgamesettings.GameTexte.schriftfakt)
        End If
        Dim schriftname As String = "Verdana"

        If Not xgamesettings.GameTexte.schriftName = "" Then
            schriftname = xgamesettings.GameTexte.schriftName
        End If

        Dim ft As New System.Drawing.Font(schriftname, mysize, System.Drawing.FontStyle.Regular)
        Dim mytext As String = ""
        Select Case number
            Case 1
                mytext = xgamesettings.GameTexte.text1.Trim
            Case 2
                mytext = xgamesettings.GameTexte.text2.Trim
            Case 3
                mytext = xgamesettings.GameTexte.text3.Trim
            Case 4
                mytext = xgamesettings.GameTexte.text4.Trim
        End Select

        ' And evaluates both sides; the label is skipped when anzahl is below 1 or the trimmed
        ' text is empty.
        If xgamesettings.GameSet.anzahl >= 1 And Not mytext = "" Then
            Dim tbox As New TextBlock
            ' Only the slice looks and the pad and key looks set an alignment; any other look
            ' keeps the TextBlock defaults.
            Select Case gamelook.ToLower
                Case "lktorte", "lktorteo"
                    tbox.VerticalAlignment = Windows.VerticalAlignment.Center
                    tbox.HorizontalAlignment = Windows.HorizontalAlignment.Center
                    tbox.TextAlignment = Windows.TextAlignment.Center
                Case "lkpkt", "lkkey"
                    tbox.VerticalAlignment = Windows.VerticalAlignment.Center
                    tbox.HorizontalAlignment = Windows.HorizontalAlignment.Left
                    tbox.TextAlignment = Windows.TextAlignment.Left

                Case Else
            End Select

            tbox.Text = mytext
            ' The label is half the disc width wide, so on the slice looks each label covers one
            ' half of the disc from its left offset.
            tbox.MinWidth = ellipsebuttonsize / 2
            tbox.Width = ellipsebuttonsize / 2
            tbox.Height = 100
            tbox.FontSize = mysize
            tbox.FontFamily = New FontFamily(schriftname)
            tbox.Foreground = New SolidColorBrush(Color.FromArgb(xgamesettings.GameTexte.farbe.A, xgamesettings.GameTexte.farbe.R, xgamesettings.GameTexte.farbe.G, xgamesettings.GameTexte.farbe.B))

            ' Lays out a single character at the label's font and size only to get a line height
            ' and a character width, which are used to centre the label on its anchor.
            Dim ff As New Typeface(tbox.FontFamily.Source.ToString)
            Dim myformatext As New FormattedText("§", System.Globalization.CultureInfo.CurrentCulture, FlowDirection.LeftToRight, ff, tbox.FontSize, Brushes.Black)
            Dim posy, posx As Integer
            ' Slice looks: labels 1 and 3 start 10 from the left and labels 2 and 4 at the middle
            ' of the disc. Labels 1 and 2 are centred vertically on a quarter of the disc height,
            ' and labels 3 and 4 on three quarters. With a disc of 300 and a line height of 20,
            ' label 4 lands at (150, 225 - 10 = 215).
            Select Case gamelook.ToLower
                Case "lktorte", "lktorteo"
                    Select Case number
                        Case 1
                            posx = 10
                            posy = CInt(ellipsebuttonsize / 4)
                            posy = CInt(posy - myformatext.Height / 2)
                        Case 2
                            posx = CInt(ellipsebuttonsize / 2)
                            posy = CInt(ellipsebuttonsize / 4)
                            posy = CInt(posy - myformatext.Height / 2)
                        Case 3
                            posx = 10
                            posy = CInt(ellipsebuttonsize - ellipsebuttonsize / 4)
                            posy = CInt(posy - myformatext.Height / 2)
                        Case 4
                            posx = CInt(ellipsebuttonsize / 2)
                            posy = CInt(ellipsebuttonsize - ellipsebuttonsize / 4)
                            posy = CInt(posy - myformatext.Height / 2)
                    End Select
                ' Pad and key looks centre the label on the anchor in xrect. Y moves up by half a
                ' line, but X moves left by only half of one character's width, since the measured
                ' text is that single character.
                Case "lkpkt", "lkkey"

                    posx = CInt(xrect.X - myformatext.Width / 2)
                    posy = CInt(xrect.Y)
                    posy = CInt(posy - myformatext.Height / 2)

                ' Any other look leaves posx and posy at 0, so the label sits at the top-left of
                ' the canvas.
                Case Else
            End Select

            ' Inside a Canvas a child with no Left or Top set is offset from the canvas origin by
            ' its Margin, so the Margin serves as the position.
            tbox.Margin = New Thickness(posx, posy, 0, 0)
            ' Labels get an Integer tag while the shapes carry strings; Val reads both the same
            ' way.
            tbox.Tag = number
            addcanvas.Children.Add(tbox)
            AddHandler tbox.MouseDown, AddressOf EllipseButton_MouseDown
        End If

    End Function
    ''' <summary>
    ''' Places picture 1 to 4 as an AnimatedGIFControl, using the file named by that picture's
    ''' d_name after trimming, when anzahl is at least 1 and the name is not empty. The picture is
    ''' square, centred on an anchor point, and then moved by that picture's X and Y offsets from
    ''' the settings.
    ''' </summary>
    Private Function AddImage(ByVal number As Integer, ByVal xcanvas As Canvas, ByVal gridsize As Integer, ByVal xrect As Rect, ByVal gamelook As String)
        Dim ellipsebuttonsize As Integer = gridsize * 2
        ' The side length is an eighth of gridsize * 2, scaled by imagezoom percent. For example,
        ' gridsize 150 gives 300 / 8 = 37.5, which CInt rounds to the even 38, and imagezoom 200
        ' doubles that to 76.
        Dim defimagesize As Integer = CInt(ellipsebuttonsize / 8)
        defimagesize = CInt(defimagesize * (xgamesettings.GameTexte.imagezoom / 100))
        Dim imagename As String = ""

        Select Case number
            Case 1
                imagename = xgamesettings.GameTexte.image1.d_name.Trim
            Case 2
                imagename = xgamesettings.GameTexte.image2.d_name.Trim
            Case 3
                imagename = xgamesettings.GameTexte.image3.d_name.Trim
            Case 4
                imagename = xgamesettings.GameTexte.image4.d_name.Trim
        End Select

        If xgamesettings.GameSet.anzahl >= 1 And Not imagename = "" Then
            Dim posy, posx As Integer
            Select Case gamelook.ToLower
                ' Slice looks anchor the pictures at the quarter and three-quarter points of the
                ' disc. With a disc of 300 and a 38 picture, picture 1 starts at 75 - 19 = 56 on
                ' both axes before its offsets are added.
                Case "lktorte", "lktorteo"
                    Select Case number
                        Case 1
                            posx = CInt(ellipsebuttonsize / 4)
                            posx = CInt(posx - defimagesize / 2)
                            posy = CInt(ellipsebuttonsize / 4)
                            posy = CInt(posy - defimagesize / 2)

                            posx = posx + xgamesettings.GameTexte.Image1XOffset
                            posy = posy + xgamesettings.GameTexte.Image1YOffset
                        Case 2
                            posx = CInt(ellipsebuttonsize - ellipsebuttonsize / 4)
                            posx = CInt(posx - defimagesize / 2)
                            posy = CInt(ellipsebuttonsize / 4)
                            posy = CInt(posy - defimagesize / 2)

                            posx = posx + xgamesettings.GameTexte.Image2XOffset
                            posy = posy + xgamesettings.GameTexte.Image2YOffset

                        Case 3
                            posx = CInt(ellipsebuttonsize / 4)
                            posx = CInt(posx - defimagesize / 2)
                            posy = CInt(ellipsebuttonsize - ellipsebuttonsize / 4)
                            posy = CInt(posy - defimagesize / 2)

                            posx = posx + xgamesettings.GameTexte.Image3XOffset
                            posy = posy + xgamesettings.GameTexte.Image3YOffset

                        Case 4
                            posx = CInt(ellipsebuttonsize - ellipsebuttonsize / 4)
                            posx = CInt(posx - defimagesize / 2)
                            posy = CInt(ellipsebuttonsize - ellipsebuttonsize / 4)
                            posy = CInt(posy - defimagesize / 2)
                            posx = posx + xgamesettings.GameTexte.Image4XOffset
                            posy = posy + xgamesettings.GameTexte.Image4YOffset

                    End Select
                ' Pad and key looks centre the picture on the anchor in xrect, then add that
                ' picture's offsets.
                Case "lkpkt", "lkkey"
                    posx = CInt(xrect.X)
                    posx = CInt(posx - defimagesize / 2)
                    posy = CInt(xrect.Y)
                    posy = CInt(posy - defimagesize / 2)

                    Select Case number
                        Case 1
                            posx = posx + xgamesettings.GameTexte.Image1XOffset
                            posy = posy + xgamesettings.GameTexte.Image1YOffset
                        Case 2
                            posx = posx + xgamesettings.GameTexte.Image2XOffset
                            posy = posy + xgamesettings.GameTexte.Image2YOffset
                        Case 3
                            posx = posx + xgamesettings.GameTexte.Image3XOffset
                            posy = posy + xgamesettings.GameTexte.Image3YOffset
                        Case 4
                            posx = posx + xgamesettings.GameTexte.Image4XOffset
                            posy = posy + xgamesettings.GameTexte.Image4YOffset
                    End Select
                ' Any other look leaves the position at 0 and adds no offsets.
                Case Else
            End Select



            ''get picturepath
            Dim path As String = xgamesettings.GetItempath(imagename, True)
            ' Failures while replacing or loading a picture are swallowed, so a picture that
            ' cannot be shown leaves that button without one and the build continues.
            Try
                Select Case number
                    Case 1
                        Try
                            ' A Tag equal to the number marks a control placed on an earlier
                            ' build. It is unhooked, removed from the given canvas and replaced by
                            ' a new control. A fresh control has no Tag, so it does not match and
                            ' is used as it is.
                            If pict1.Tag = 1 Then
                                RemoveHandler pict1.MouseDown, AddressOf EllipseButton_MouseDown
                                xcanvas.Children.Remove(pict1)
                                pict1 = New AnimatedGIFControl
                            End If
                        Catch ex As Exception

                        End Try
                        Try
                            ' image receives the path together with the settings' animation mode
                            ' and loop value. In mode 1 the picture starts animating at once,
                            ' matching AnimGifStart, which starts every picture in that mode.
                            pict1.image(path, xgamesettings.GameTexte.ImageAnimModus, xgamesettings.GameTexte.ImageAnimLoop)
                            pict1.Width = defimagesize
                            pict1.Height = defimagesize
                            pict1.Margin = New Thickness(posx, posy, 0, 0)
                            pict1.Tag = number
                            AddHandler pict1.MouseDown, AddressOf EllipseButton_MouseDown
                            xcanvas.Children.Add(pict1)
                            If xgamesettings.GameTexte.ImageAnimModus = 1 Then
                                pict1.StartAnimate()
                            End If
                        Catch ex As Exception

                        End Try


                    Case 2
                        Try
                            ' Same replacement as picture 1, for the control kept in pict2.
                            If pict2.Tag = 2 Then
                                RemoveHandler pict2.MouseDown, AddressOf EllipseButton_MouseDown
                                xcanvas.Children.Remove(pict2)
                                pict2 = New AnimatedGIFControl
                            End If
                        Catch ex As Exception

                        End Try
                        Try
                            pict2.image(path, xgamesettings.GameTexte.ImageAnimModus, xgamesettings.GameTexte.ImageAnimLoop)
                            pict2.Width = defimagesize
                            pict2.Height = defimagesize
                            pict2.Margin = New Thickness(posx, posy, 0, 0)
                            pict2.Tag = number
                            AddHandler pict2.MouseDown, AddressOf EllipseButton_MouseDown
                            xcanvas.Children.Add(pict2)
                            If xgamesettings.GameTexte.ImageAnimModus = 1 Then
                                pict2.StartAnimate()
                            End If
                        Catch ex As Exception

                        End Try


                    Case 3
                        Try
                            ' Same replacement as picture 1, for the control kept in pict3.
                            If pict3.Tag = 3 Then
                                RemoveHandler pict3.MouseDown, AddressOf EllipseButton_MouseDown
                                xcanvas.Children.Remove(pict3)
                                pict3 = New AnimatedGIFControl
                            End If
                        Catch ex As Exception

                        End Try
                        Try
                            pict3.image(path, xgamesettings.GameTexte.ImageAnimModus, xgamesettings.GameTexte.ImageAnimLoop)
                            pict3.Width = defimagesize
                            pict3.Height = defimagesize
                            pict3.Margin = New Thickness(posx, posy, 0, 0)
                            ' Pictures 3 and 4 are only tagged, hooked and added while their Tag
                            ' is not yet the number. After the replacement above the new control
                            ' has no Tag, so this branch runs for it.
                            If Not pict3.Tag = 3 Then
                                pict3.Tag = number
                                AddHandler pict3.MouseDown, AddressOf EllipseButton_MouseDown
                                xcanvas.Children.Add(pict3)
                            End If

                            If xgamesettings.GameTexte.ImageAnimModus = 1 Then
                                pict3.StartAnimate()
                            End If
                        Catch ex As Exception

                        End Try

                    Case 4
                        Try
                            ' Same replacement as picture 1, for the control kept in pict4.
                            If pict4.Tag = 4 Then
                                RemoveHandler pict4.MouseDown, AddressOf EllipseButton_MouseDown
                                xcanvas.Children.Remove(pict4)
                                pict4 = New AnimatedGIFControl
                            End If
                        Catch ex As Exception

                        End Try
                        Try
                            pict4.image(path, xgamesettings.GameTexte.ImageAnimModus, xgamesettings.GameTexte.ImageAnimLoop)
                            pict4.Width = defimagesize
                            pict4.Height = defimagesize
                            pict4.Margin = New Thickness(posx, posy, 0, 0)
                            ' As for picture 3, a control that has just been replaced has no Tag,
                            ' so it is tagged, hooked and added here.
                            If Not pict4.Tag = 4 Then
                                pict4.Tag = number
                                AddHandler pict4.MouseDown, AddressOf EllipseButton_MouseDown
                                xcanvas.Children.Add(pict4)
                            End If
                            If xgamesettings.GameTexte.ImageAnimModus = 1 Then
                                pict4.StartAnimate()
                            End If
                        Catch ex As Exception

                        End Try
                End Select

            Catch ex As Exception

            End Try
        End If

    End Function
    ''' <summary>
    ''' Gives a handler taking Windows Forms mouse arguments the same mapping as
    ''' EllipseButton_MouseDown: the sender's Tag becomes the ButtonClicked number.
    ''' </summary>
    Private Sub PBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim buttonnumber As Integer = 0
        buttonnumber = CInt(Val(sender.tag))
        RaiseEvent ButtonClicked(buttonnumber)
    End Sub
    ''' <summary>
    ''' Builds the key layout: four equal rectangles side by side, each a quarter of the reduced
    ''' size wide and 80% of it tall. With size 300, size becomes 290, tastenbreite is CInt(72.5) =
    ''' 72 because CInt rounds halves to even, and tastenhoehe is 232. Every rotation angle is 0, so
    ''' the keys are not turned.
    ''' </summary>
    Private Sub createklavier(ByVal size As Integer)
        Dim versatz As Integer
        Dim bWithRandConture As Boolean
        If hasregisterednames = True Then
            DisposeManual()
        End If
        hasregisterednames = True

        mygrid = New Grid
        mygrid.Width = size
        mygrid.Height = size
        mygrid.VerticalAlignment = Windows.VerticalAlignment.Stretch
        mygrid.HorizontalAlignment = Windows.HorizontalAlignment.Stretch

        ' Subtracted after the grid has been sized, so the keys leave a margin inside it. From
        ' here on, size is also the value AddText and AddImage receive as gridsize.
        size = size - 10


        Dim breite, tastenbreite As Integer
        breite = size
        tastenbreite = CInt(size / 4)
        Dim tastenhoehe As Integer = CInt(size * 0.8)
        ' A 50 by 50 square, stretched to each key's width and height.
        Dim mPointCollection As New PointCollection()
        mPointCollection.Add(New Point(50, 50))
        mPointCollection.Add(New Point(50, 0))
        mPointCollection.Add(New Point(0, 0))
        mPointCollection.Add(New Point(0, 50))
        myPolygon1 = New Polygon()
        myPolygon2 = New Polygon()
        myPolygon3 = New Polygon()
        myPolygon4 = New Polygon()
        myPolygon1.Points = mPointCollection
        myPolygon1.Fill = Brushes.Blue
        myPolygon1.Width = tastenbreite
        myPolygon1.Height = tastenhoehe
        myPolygon1.Stretch = Stretch.Fill
        myPolygon1.Stroke = Brushes.Silver
        myPolygon1.StrokeThickness = 1
        myPolygon2.Points = mPointCollection
        myPolygon2.Fill = Brushes.Blue
        myPolygon2.Width = tastenbreite
        myPolygon2.Height = tastenhoehe
        myPolygon2.Stretch = Stretch.Fill
        myPolygon2.Stroke = Brushes.Silver
        myPolygon2.StrokeThickness = 1
        myPolygon3.Points = mPointCollection
        myPolygon3.Fill = Brushes.Blue
        myPolygon3.Width = tastenbreite
        myPolygon3.Height = tastenhoehe
        myPolygon3.Stretch = Stretch.Fill
        myPolygon3.Stroke = Brushes.Silver
        myPolygon3.StrokeThickness = 1
        myPolygon4.Points = mPointCollection
        myPolygon4.Fill = Brushes.Blue
        myPolygon4.Width = tastenbreite
        myPolygon4.Height = tastenhoehe
        myPolygon4.Stretch = Stretch.Fill
        myPolygon4.Stroke = Brushes.Silver
        myPolygon4.StrokeThickness = 1
        'add versatz
        versatz = 0
        Dim myRotateTransform1 As New RotateTransform()
        myRotateTransform1.Angle = 0 + versatz
        myRotateTransform1.CenterX = breite
        myRotateTransform1.CenterY = breite
        myPolygon1.RenderTransform = myRotateTransform1
        Dim myRotateTransform2 As New RotateTransform()
        myRotateTransform2.Angle = 0 + versatz
        myRotateTransform2.CenterX = breite
        myRotateTransform2.CenterY = breite
        myPolygon2.RenderTransform = myRotateTransform2
        Dim myRotateTransform3 As New RotateTransform()
        myRotateTransform3.Angle = 0 + versatz
        myRotateTransform3.CenterX = breite
        myRotateTransform3.CenterY = breite
        myPolygon3.RenderTransform = myRotateTransform3
        Dim myRotateTransform4 As New RotateTransform()
        myRotateTransform4.Angle = 0 + versatz
        myRotateTransform4.CenterX = breite
        myRotateTransform4.CenterY = breite
        myPolygon4.RenderTransform = myRotateTransform4

        bWithRandConture = False
        If bWithRandConture = True Then
            Dim myRadialGradientBrush As New RadialGradientBrush()
            myRadialGradientBrush.GradientOrigin = New Point(0.5, 0.5)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(Colors.Black, 0.0))
            myRadialGradientBrush.GradientStops.Add(New GradientStop(Colors.Aquamarine, 0.5))
            myRadialGradientBrush.GradientStops.Add(New GradientStop(Colors.Black, 1.0))
            myPolygon1.Fill = myRadialGradientBrush

            myPolygon2.Fill = myRadialGradientBrush

            myPolygon3.Fill = myRadialGradientBrush

            myPolygon4.Fill = myRadialGradientBrush
        Else
            ' Each key fades along the default diagonal from its Dunkel colour to white at the far
            ' corner. That white end stop is the one registered and flashed.
            Dim myLinearGradientBrush As New LinearGradientBrush()
            Dim myColor As Color = Color.FromArgb(xcolors.Dunkel(1).A, xcolors.Dunkel(1).R, xcolors.Dunkel(1).G, xcolors.Dunkel(1).B)
            myLinearGradientBrush.GradientStops.Add(New GradientStop(myColor, 0.0))
            '''gradientstap der label soll weiß werden, umso heller desto besser
            Dim mygrading1 As GradientStop
            mygrading1 = New GradientStop(Colors.White, 1.0)
            myLinearGradientBrush.GradientStops.Add(mygrading1)
            myPolygon1.Fill = myLinearGradientBrush

            Dim myLinearGradientBrush2 As New LinearGradientBrush()
            myColor = Color.FromArgb(xcolors.Dunkel(2).A, xcolors.Dunkel(2).R, xcolors.Dunkel(2).G, xcolors.Dunkel(2).B)
            myLinearGradientBrush2.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygrading2 As GradientStop
            mygrading2 = New GradientStop(Colors.White, 1.0)
            myLinearGradientBrush2.GradientStops.Add(mygrading2)
            myPolygon2.Fill = myLinearGradientBrush2


            Dim myLinearGradientBrush3 As New LinearGradientBrush()
            myColor = Color.FromArgb(xcolors.Dunkel(3).A, xcolors.Dunkel(3).R, xcolors.Dunkel(3).G, xcolors.Dunkel(3).B)
            myLinearGradientBrush3.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygrading3 As GradientStop
            mygrading3 = New GradientStop(Colors.White, 1.0)
            myLinearGradientBrush3.GradientStops.Add(mygrading3)
            myPolygon3.Fill = myLinearGradientBrush3

            Dim myLinearGradientBrush4 As New LinearGradientBrush()
            myColor = Color.FromArgb(xcolors.Dunkel(4).A, xcolors.Dunkel(4).R, xcolors.Dunkel(4).G, xcolors.Dunkel(4).B)
            myLinearGradientBrush4.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygrading4 As GradientStop
            mygrading4 = New GradientStop(Colors.White, 1.0)
            myLinearGradientBrush4.GradientStops.Add(mygrading4)
            myPolygon4.Fill = myLinearGradientBrush4

            Me.RegisterName("poli1_grad", mygrading1)
            Me.RegisterName("poli2_grad", mygrading2)
            Me.RegisterName("poli3_grad", mygrading3)
            Me.RegisterName("poli4_grad", mygrading4)
        End If

        myPolygon1.Tag = "1"
        myPolygon2.Tag = "2"
        myPolygon3.Tag = "3"
        myPolygon4.Tag = "4"
        AddHandler myPolygon1.MouseDown, AddressOf EllipseButton_MouseDown
        AddHandler myPolygon2.MouseDown, AddressOf EllipseButton_MouseDown
        AddHandler myPolygon3.MouseDown, AddressOf EllipseButton_MouseDown
        AddHandler myPolygon4.MouseDown, AddressOf EllipseButton_MouseDown
        myPolygon1.Name = "poli1"
        myPolygon2.Name = "poli2"
        myPolygon3.Name = "poli3"
        myPolygon4.Name = "poli4"
        myPolygon1.Margin = New Thickness(0, 0, 3, 3)
        myPolygon2.Margin = New Thickness(0, 0, 3, 3)
        myPolygon3.Margin = New Thickness(0, 0, 3, 3)
        myPolygon4.Margin = New Thickness(0, 0, 3, 3)

        ' The StackPanel lays the keys out from left to right, each taking its width plus the
        ' right margin of 3. Key n therefore starts at (n - 1) * (tastenbreite + 3): 0, 75, 150
        ' and 225 for a width of 72.
        Dim fourellips As New StackPanel
        fourellips.Orientation = Orientation.Horizontal
        fourellips.Children.Add(myPolygon1)
        fourellips.Children.Add(myPolygon2)
        fourellips.Children.Add(myPolygon3)
        fourellips.Children.Add(myPolygon4)
        mygrid.Children.Add(fourellips)

        ''add text to buttons
        Dim textcanv As New Canvas
        Dim textRect As New Rect
        ' Label anchors step by tastenbreite + 3 to follow the keys, starting 5 past the middle of
        ' key 1. With tastenbreite 72 the X values are 41, 116, 191 and 266, and Y is 30 above the
        ' key bottom, at 202.
        textRect.X = 5 + tastenbreite / 2
        textRect.Y = tastenhoehe - 30
        ' Each key's text and picture are added right after its anchor is set, because textRect is
        ' overwritten for the next key.
        AddText(1, textcanv, size, textRect, xgamesettings.GameLook.Name)
        AddImage(1, textcanv, size, textRect, xgamesettings.GameLook.Name)
        textRect.X = 8 + tastenbreite / 2 + tastenbreite
        textRect.Y = tastenhoehe - 30
        AddText(2, textcanv, size, textRect, xgamesettings.GameLook.Name)
        AddImage(2, textcanv, size, textRect, xgamesettings.GameLook.Name)
        textRect.X = 11 + tastenbreite / 2 + tastenbreite + tastenbreite
        textRect.Y = tastenhoehe - 30
        AddText(3, textcanv, size, textRect, xgamesettings.GameLook.Name)
        AddImage(3, textcanv, size, textRect, xgamesettings.GameLook.Name)
        textRect.X = 14 + tastenbreite / 2 + tastenbreite + tastenbreite + tastenbreite
        textRect.Y = tastenhoehe - 30
        AddText(4, textcanv, size, textRect, xgamesettings.GameLook.Name)
        AddImage(4, textcanv, size, textRect, xgamesettings.GameLook.Name)
        ' Added after the StackPanel, so labels and pictures draw on top of the keys.
        mygrid.Children.Add(textcanv)
        myStoryboard1 = New Storyboard()
        myStoryboard2 = New Storyboard()
        myStoryboard3 = New Storyboard()
        myStoryboard4 = New Storyboard()

        AddHandler myStoryboard1.Completed, AddressOf myStoryboard_Completed
        AddHandler myStoryboard2.Completed, AddressOf myStoryboard_Completed
        AddHandler myStoryboard3.Completed, AddressOf myStoryboard_Completed
        AddHandler myStoryboard4.Completed, AddressOf myStoryboard_Completed
        Me.Content = mygrid

    End Sub
    ''' <summary>
    ''' Builds the pad layout: four equal circles centred on the quarter points of the square, plus
    ''' an optional centre circle. Both diameters are percentages of size capped at 50, and neither
    ''' goes below 10. With size 300, aussenkreise 40 and innenkreis 20, the pads are 120 across
    ''' with centres at (75,75), (225,75), (75,225) and (225,225), and the centre circle is 60
    ''' across at (120,120).
    ''' </summary>
    Private Sub createtrommel(ByVal size As Integer, ByVal aussenkreise As Integer, ByVal innenkreis As Integer)
        Dim kreisgroesse As Integer
        Dim bWithRandConture As Boolean

        If hasregisterednames = True Then
            DisposeManual()
        End If
        hasregisterednames = True

        mygrid = New Grid
        mygrid.Width = size
        mygrid.Height = size
        mygrid.VerticalAlignment = Windows.VerticalAlignment.Stretch
        mygrid.HorizontalAlignment = Windows.HorizontalAlignment.Stretch

        ' Capping at 50 keeps each pad inside its quarter of the square; a percentage of zero or
        ' below gives the minimum of 10.
        If aussenkreise > 50 Then aussenkreise = 50
        kreisgroesse = CInt(size * aussenkreise / 100)
        If kreisgroesse < 10 Then kreisgroesse = 10

        If innenkreis > 50 Then innenkreis = 50
        Dim innerkreis As Integer = CInt(size * innenkreis / 100)
        If innerkreis < 10 Then innerkreis = 10

        myellipse1 = New Ellipse()
        myellipse2 = New Ellipse()
        myellipse3 = New Ellipse()

        myellipse4 = New Ellipse()
        ' The centre circle gets no Tag and no MouseDown handler, and its gradient stop is not
        ' registered. Pressing it raises nothing, and no animation changes it.
        Dim myinnerellipse As New Ellipse
        myinnerellipse.Fill = Brushes.Blue
        myinnerellipse.Width = innerkreis
        myinnerellipse.Height = innerkreis
        myinnerellipse.Stretch = Stretch.Fill
        myinnerellipse.Stroke = Brushes.Silver
        myinnerellipse.StrokeThickness = 1
        myellipse1.Fill = Brushes.Blue
        myellipse1.Width = kreisgroesse
        myellipse1.Height = kreisgroesse

        myellipse1.Stretch = Stretch.Fill
        myellipse1.Stroke = Brushes.Silver
        myellipse1.StrokeThickness = 1


        myellipse2.Fill = Brushes.Blue
        myellipse2.Width = kreisgroesse
        myellipse2.Height = kreisgroesse
        myellipse2.Stretch = Stretch.Fill
        myellipse2.Stroke = Brushes.Silver
        myellipse2.StrokeThickness = 1


        myellipse3.Fill = Brushes.Blue
        myellipse3.Width = kreisgroesse
        myellipse3.Height = kreisgroesse
        myellipse3.Stretch = Stretch.Fill
        myellipse3.Stroke = Brushes.Silver
        myellipse3.StrokeThickness = 1


        myellipse4.Fill = Brushes.Blue
        myellipse4.Width = kreisgroesse
        myellipse4.Height = kreisgroesse
        myellipse4.Stretch = Stretch.Fill
        myellipse4.Stroke = Brushes.Silver
        myellipse4.StrokeThickness = 1


        ' Fixed to False, so each pad receives its own radial brush in the branch below.
        bWithRandConture = False
        If bWithRandConture = True Then
            Dim myRadialGradientBrush As New RadialGradientBrush()
            myRadialGradientBrush.GradientOrigin = New Point(0.5, 0.5)

            myRadialGradientBrush.GradientStops.Add(New GradientStop(Colors.Black, 0.0))
            myRadialGradientBrush.GradientStops.Add(New GradientStop(Colors.Aquamarine, 0.5))
            myRadialGradientBrush.GradientStops.Add(New GradientStop(Colors.Black, 1.0))
            myPolygon1.Fill = myRadialGradientBrush

            myPolygon2.Fill = myRadialGradientBrush

            myPolygon3.Fill = myRadialGradientBrush

            myPolygon4.Fill = myRadialGradientBrush
        Else
            ' Each pad runs from its Dunkel colour at the centre, through a white ring at half the
            ' radius, back to the same colour at the rim. That white ring stop is the one
            ' registered and flashed.
            Dim myRadialGradientBrush As New RadialGradientBrush()
            ''eigentlich muss hier rein dass der mittlere s fleck heller ist
            myRadialGradientBrush.GradientOrigin = New Point(0.5, 0.5)
            Dim myColor As Color = Color.FromArgb(xcolors.Dunkel(1).A, xcolors.Dunkel(1).R, xcolors.Dunkel(1).G, xcolors.Dunkel(1).B)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygrading1 As GradientStop = New GradientStop(Colors.White, 0.5)
            myRadialGradientBrush.GradientStops.Add(mygrading1)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(myColor, 1.0))
            myellipse1.Fill = myRadialGradientBrush
            myRadialGradientBrush = New RadialGradientBrush()
            myRadialGradientBrush.GradientOrigin = New Point(0.5, 0.5)
            myColor = Color.FromArgb(xcolors.Dunkel(2).A, xcolors.Dunkel(2).R, xcolors.Dunkel(2).G, xcolors.Dunkel(2).B)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygrading2 As GradientStop = New GradientStop(Colors.White, 0.5)
            myRadialGradientBrush.GradientStops.Add(mygrading2)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(myColor, 1.0))
            myellipse2.Fill = myRadialGradientBrush

            myRadialGradientBrush = New RadialGradientBrush()
            myRadialGradientBrush.GradientOrigin = New Point(0.5, 0.5)
            myColor = Color.FromArgb(xcolors.Dunkel(3).A, xcolors.Dunkel(3).R, xcolors.Dunkel(3).G, xcolors.Dunkel(3).B)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygrading3 As GradientStop = New GradientStop(Colors.White, 0.5)
            myRadialGradientBrush.GradientStops.Add(mygrading3)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(myColor, 1.0))
            myellipse3.Fill = myRadialGradientBrush

            myRadialGradientBrush = New RadialGradientBrush()
            myRadialGradientBrush.GradientOrigin = New Point(0.5, 0.5)
            myColor = Color.FromArgb(xcolors.Dunkel(4).A, xcolors.Dunkel(4).R, xcolors.Dunkel(4).G, xcolors.Dunkel(4).B)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygrading4 As GradientStop = New GradientStop(Colors.White, 0.5)
            myRadialGradientBrush.GradientStops.Add(mygrading4)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(myColor, 1.0))
            myellipse4.Fill = myRadialGradientBrush

            ' The centre circle blends from Dunkel(1) in the middle, through white, to Dunkel(2)
            ' at the rim.
            myRadialGradientBrush = New RadialGradientBrush()
            myRadialGradientBrush.GradientOrigin = New Point(0.5, 0.5)
            myColor = Color.FromArgb(xcolors.Dunkel(1).A, xcolors.Dunkel(1).R, xcolors.Dunkel(1).G, xcolors.Dunkel(1).B)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(myColor, 0.0))
            Dim mygradingin As GradientStop = New GradientStop(Colors.White, 0.5)
            myRadialGradientBrush.GradientStops.Add(mygradingin)
            myColor = Color.FromArgb(xcolors.Dunkel(2).A, xcolors.Dunkel(2).R, xcolors.Dunkel(2).G, xcolors.Dunkel(2).B)
            myRadialGradientBrush.GradientStops.Add(New GradientStop(myColor, 1.0))
            myinnerellipse.Fill = myRadialGradientBrush

            Me.RegisterName("poli1_grad", mygrading1)
            Me.RegisterName("poli2_grad", mygrading2)
            Me.RegisterName("poli3_grad", mygrading3)
            Me.RegisterName("poli4_grad", mygrading4)
        End If

        ' As on the other layouts, the tags carry the number reported by ButtonClicked.
        myellipse1.Tag = "1"
        myellipse2.Tag = "2"
        myellipse3.Tag = "3"
        myellipse4.Tag = "4"
        AddHandler myellipse1.MouseDown, AddressOf EllipseButton_MouseDown
        AddHandler myellipse2.MouseDown, AddressOf EllipseButton_MouseDown
        AddHandler myellipse3.MouseDown, AddressOf EllipseButton_MouseDown
        AddHandler myellipse4.MouseDown, AddressOf EllipseButton_MouseDown
        myellipse1.Name = "poli1"
        myellipse2.Name = "poli2"
        myellipse3.Name = "poli3"
        myellipse4.Name = "poli4"

        myellipse1.Margin = New Thickness(0, 0, 3, 3)
        myellipse2.Margin = New Thickness(0, 0, 3, 3)
        myellipse3.Margin = New Thickness(0, 0, 3, 3)
        myellipse4.Margin = New Thickness(0, 0, 3, 3)

        Dim padcanvas As New Canvas
        Dim Left1, left2ohneinnerellinsen, top2 As Integer

        ' Left1 and top2 place the left and top pads so that their centre lies a quarter of size
        ' in. Subtracting left2ohneinnerellinsen and topohneinnerellinsen from size mirrors this,
        ' so the right and bottom pads are centred at three quarters. With size 300 and pads of
        ' 120, this gives 15 and 165.
        Left1 = CInt(size / 4 - kreisgroesse / 2)
        left2ohneinnerellinsen = CInt(size / 4 + kreisgroesse / 2)
        top2 = CInt(size / 4 - kreisgroesse / 2)
        Dim topohneinnerellinsen As Integer = CInt(size / 4 + kreisgroesse / 2)
        Canvas.SetLeft(myellipse1, Left1)
        Canvas.SetLeft(myellipse2, size - left2ohneinnerellinsen)
        Canvas.SetTop(myellipse1, top2)
        Canvas.SetTop(myellipse2, top2)
        Canvas.SetLeft(myellipse3, Left1)
        Canvas.SetLeft(myellipse4, size - left2ohneinnerellinsen)
        Canvas.SetTop(myellipse3, size - topohneinnerellinsen)
        Canvas.SetTop(myellipse4, size - topohneinnerellinsen)


        Canvas.SetLeft(myinnerellipse, size / 2 - innerkreis / 2)
        Canvas.SetTop(myinnerellipse, size / 2 - innerkreis / 2)
        padcanvas.Children.Add(myellipse1)
        padcanvas.Children.Add(myellipse2)
        padcanvas.Children.Add(myellipse3)
        padcanvas.Children.Add(myellipse4)
        ' The centre circle is added only when the requested percentage is above 0. Its size was
        ' raised to at least 10 above, but that only takes effect when it is shown.
        If innenkreis > 0 Then padcanvas.Children.Add(myinnerellipse)
        mygrid.Children.Add(padcanvas)

        ''add text to buttons

        Dim textRect As New Rect
        ' The anchors are the pad centres. Labels and pictures go into the same canvas as the
        ' pads, after them, so they draw on top.
        textRect.X = Left1 + kreisgroesse / 2
        textRect.Y = top2 + kreisgroesse / 2
        ' size is passed as gridsize, so AddText and AddImage scale fonts and pictures from twice
        ' the full board here.
        AddText(1, padcanvas, size, textRect, xgamesettings.GameLook.Name)
        AddImage(1, padcanvas, size, textRect, xgamesettings.GameLook.Name)
        textRect.X = size - left2ohneinnerellinsen + kreisgroesse / 2
        textRect.Y = top2 + kreisgroesse / 2
        AddText(2, padcanvas, size, textRect, xgamesettings.GameLook.Name)
        AddImage(2, padcanvas, size, textRect, xgamesettings.GameLook.Name)
        textRect.X = Left1 + kreisgroesse / 2
        textRect.Y = size - topohneinnerellinsen + kreisgroesse / 2
        AddText(3, padcanvas, size, textRect, xgamesettings.GameLook.Name)
        AddImage(3, padcanvas, size, textRect, xgamesettings.GameLook.Name)
        textRect.X = size - left2ohneinnerellinsen + kreisgroesse / 2
        textRect.Y = size - topohneinnerellinsen + kreisgroesse / 2
        AddText(4, padcanvas, size, textRect, xgamesettings.GameLook.Name)
        AddImage(4, padcanvas, size, textRect, xgamesettings.GameLook.Name)

        myStoryboard1 = New Storyboard()
        myStoryboard2 = New Storyboard()
        myStoryboard3 = New Storyboard()
        myStoryboard4 = New Storyboard()

        AddHandler myStoryboard1.Completed, AddressOf myStoryboard_Completed
        AddHandler myStoryboard2.Completed, AddressOf myStoryboard_Completed
        AddHandler myStoryboard3.Completed, AddressOf myStoryboard_Completed
        AddHandler myStoryboard4.Completed, AddressOf myStoryboard_Completed
        ' The new board replaces the old one as the control's content.
        Me.Content = mygrid

    End Sub
    ''' <summary>
    ''' A button counts as pressed when the mouse goes down. Slices, pads, keys, labels and pictures
    ''' all use this handler.
    ''' </summary>
    Private Sub EllipseButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

        ' Val turns the Tag into the number. The Tag is a string on shapes and an Integer on
        ' labels and pictures; a Tag that is not numeric would give 0.
        Dim buttonnumber As Integer = 0

        buttonnumber = CInt(Val(sender.tag))
        RaiseEvent ButtonClicked(buttonnumber)

    End Sub
    ''' <summary>
    ''' All four storyboards share this handler, so VisuEnd does not say which button finished.
    ''' </summary>
    Private Sub myStoryboard_Completed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent VisuEnd()
    End Sub
    ''' <summary>
    ''' Builds the board from the given settings and keeps them for later calls. The board size is
    ''' the smaller of the control's current width and height. Before the control has been laid out,
    ''' both are 0, so this needs the control to already have a size. With 400 by 300 the size is
    ''' 300, and the slice looks receive 150 because their disc spans twice the size passed.
    ''' </summary>
    Public Function InitialiseButtons(ByVal allsettings As GameFileSettings)
        xgamesettings = allsettings

        xcolors = allsettings.GameColors
        ''get size of button c1,2,3,4
        Dim buttonsize As Integer = CInt(Me.ActualWidth)
        If Me.ActualHeight < buttonsize Then
            buttonsize = CInt(Me.ActualHeight)
        End If
        ' Look names are compared in lower case. lktorteo builds the disc with the open centre,
        ' and any unknown name builds the closed disc.
        Select Case allsettings.GameLook.Name.ToLower

            Case "lktorte"
                creategridandbutton(CInt(buttonsize / 2), True)
            Case "lktorteo"
                creategridandbutton(CInt(buttonsize / 2), False)
            Case "lkpkt"
                createtrommel(buttonsize, allsettings.GameLook.punkteradius1, allsettings.GameLook.punkteradius2)
            Case "lkkey"
                createklavier(buttonsize)
            Case Else
                creategridandbutton(CInt(buttonsize / 2), True)
        End Select

    End Function
    ''' <summary>
    ''' Public entry for a single-button flash. It takes speed first and the button second, the
    ''' reverse of AnimateButton.
    ''' </summary>
    Public Function DoAnimate(ByVal speed As Double, ByVal ButtonNumber As Integer)

        AnimateButton(ButtonNumber, speed)
    End Function
    ''' <summary>
    ''' Public entry that flashes all four buttons, green when AnimateOK is True and red otherwise.
    ''' </summary>
    Public Function DoAnimateAll(ByVal speed As Double, ByVal AnimateOK As Boolean)

        AnimateAlleButtons(speed, AnimateOK)
    End Function
    ''' <summary>
    ''' Flashes one button by animating its registered white stop from white to that button's hell
    ''' colour and, with AutoReverse, back again. One run therefore lasts twice speed seconds: speed
    ''' 0.5 takes 1 second before the storyboard completes and VisuEnd is raised. Numbers other than
    ''' 1 to 4 and 99 do nothing and raise no VisuEnd.
    ''' </summary>
    Private Function AnimateButton(ByVal ButtonNumber As Integer, ByVal speed As Double)
        Dim myColorAnimation As New ColorAnimation
        Dim tempcolor As Color
        Select Case ButtonNumber
            ' 99 runs board 1 from white to white. Nothing visibly changes, but the storyboard
            ' still takes twice speed seconds and then raises VisuEnd, so it works as a timed
            ' pause.
            Case 99
                myColorAnimation.From = Colors.White
                myColorAnimation.To = Colors.White

                myColorAnimation.Duration = New Duration(TimeSpan.FromSeconds(speed))
                myColorAnimation.AutoReverse = True
                ' Clearing first leaves only the new animation on the storyboard, whatever the
                ' previous run added.
                myStoryboard1.Children.Clear()
                myStoryboard1.Children.Add(myColorAnimation)
                Storyboard.SetTargetName(myColorAnimation, "poli1_grad")
                Storyboard.SetTargetProperty(myColorAnimation, New PropertyPath(GradientStop.ColorProperty))
                ' Begin(Me) looks up the target names in this control's name scope. The names and
                ' storyboards exist only after a board has been built, so InitialiseButtons must
                ' run first.
                myStoryboard1.Begin(Me)
            Case 1
                ' From is set explicitly to white, so each flash starts from white even if an
                ' earlier flash on this button is still running when Begin is called again.
                tempcolor = Color.FromArgb(xcolors.hell(1).A, xcolors.hell(1).R, xcolors.hell(1).G, xcolors.hell(1).B)
                myColorAnimation.From = Colors.White
                myColorAnimation.To = tempcolor

                myColorAnimation.Duration = New Duration(TimeSpan.FromSeconds(speed))
                myColorAnimation.AutoReverse = True
                myStoryboard1.Children.Clear()
                myStoryboard1.Children.Add(myColorAnimation)
                Storyboard.SetTargetName(myColorAnimation, "poli1_grad")
                Storyboard.SetTargetProperty(myColorAnimation, New PropertyPath(GradientStop.ColorProperty))
                myStoryboard1.Begin(Me)
            Case 2
                Dim tempcolor2 As Color = Color.FromArgb(xcolors.hell(2).A, xcolors.hell(2).R, xcolors.hell(2).G, xcolors.hell(2).B)
                myColorAnimation.From = Colors.White
                myColorAnimation.To = tempcolor2
                myColorAnimation.Duration = New Duration(TimeSpan.FromSeconds(speed))
                myColorAnimation.AutoReverse = True
                myStoryboard2.Children.Clear()
                myStoryboard2.Children.Add(myColorAnimation)
                Storyboard.SetTargetName(myColorAnimation, "poli2_grad")
                Storyboard.SetTargetProperty(myColorAnimation, New PropertyPath(GradientStop.ColorProperty))
                myStoryboard2.Begin(Me)
            Case 3
                Dim tempcolor3 As Color = Color.FromArgb(xcolors.hell(3).A, xcolors.hell(3).R, xcolors.hell(3).G, xcolors.hell(3).B)
                myColorAnimation.From = Colors.White
                myColorAnimation.To = tempcolor3
                myColorAnimation.Duration = New Duration(TimeSpan.FromSeconds(speed))
                myColorAnimation.AutoReverse = True
                myStoryboard3.Children.Clear()
                myStoryboard3.Children.Add(myColorAnimation)
                Storyboard.SetTargetName(myColorAnimation, "poli3_grad")
                Storyboard.SetTargetProperty(myColorAnimation, New PropertyPath(GradientStop.ColorProperty))
                myStoryboard3.Begin(Me)
            Case 4
                Dim tempcolor4 As Color = Color.FromArgb(xcolors.hell(4).A, xcolors.hell(4).R, xcolors.hell(4).G, xcolors.hell(4).B)
                myColorAnimation.From = Colors.White
                myColorAnimation.To = tempcolor4
                myColorAnimation.Duration = New Duration(TimeSpan.FromSeconds(speed))
                myColorAnimation.AutoReverse = True
                myStoryboard4.Children.Clear()
                myStoryboard4.Children.Add(myColorAnimation)
                Storyboard.SetTargetName(myColorAnimation, "poli4_grad")
                Storyboard.SetTargetProperty(myColorAnimation, New PropertyPath(GradientStop.ColorProperty))
                myStoryboard4.Begin(Me)
        End Select
    End Function
    ''' <summary>
    ''' Builds the same reversing white-to-green or white-to-red animation for each of the four
    ''' stops, each on its own storyboard. Every completion raises VisuEnd, four in all.
    ''' </summary>
    Private Function AnimateAlleButtons(ByVal speed As Double, ByVal animateok As Boolean)
        Dim myColorAnimation2, myColorAnimation3, myColorAnimation4 As ColorAnimation
        Dim myColorAnimation As New ColorAnimation
        myColorAnimation.From = Colors.White
        If animateok = True Then
            myColorAnimation.To = Colors.Green
        Else
            myColorAnimation.To = Colors.Red
        End If

        myColorAnimation.Duration = New Duration(TimeSpan.FromSeconds(speed))
        myColorAnimation.AutoReverse = True
        myStoryboard1.Children.Clear()
        myStoryboard1.Children.Add(myColorAnimation)
        Storyboard.SetTargetName(myColorAnimation, "poli1_grad")
        Storyboard.SetTargetProperty(myColorAnimation, New PropertyPath(GradientStop.ColorProperty))

        myColorAnimation2 = New ColorAnimation()
        myColorAnimation2.From = Colors.White
        If animateok = True Then
            myColorAnimation2.To = Colors.Green
        Else
            myColorAnimation2.To = Colors.Red
        End If
        myColorAnimation2.Duration = New Duration(TimeSpan.FromSeconds(speed))
        myColorAnimation2.AutoReverse = True
        myStoryboard2.Children.Clear()
        myStoryboard2.Children.Add(myColorAnimation2)
        Storyboard.SetTargetName(myColorAnimation2, "poli2_grad")
        Storyboard.SetTargetProperty(myColorAnimation2, New PropertyPath(GradientStop.ColorProperty))

        myColorAnimation3 = New ColorAnimation()
        myColorAnimation3.From = Colors.White
        If animateok = True Then
            myColorAnimation3.To = Colors.Green
        Else
            myColorAnimation3.To = Colors.Red
        End If
        myColorAnimation3.Duration = New Duration(TimeSpan.FromSeconds(speed))
        myColorAnimation3.AutoReverse = True
        myStoryboard3.Children.Clear()
        myStoryboard3.Children.Add(myColorAnimation3)
        Storyboard.SetTargetName(myColorAnimation3, "poli3_grad")
        Storyboard.SetTargetProperty(myColorAnimation3, New PropertyPath(GradientStop.ColorProperty))

        myColorAnimation4 = New ColorAnimation()
        myColorAnimation4.From = Colors.White
        If animateok = True Then
            myColorAnimation4.To = Colors.Green
        Else
            myColorAnimation4.To = Colors.Red
        End If
        myColorAnimation4.Duration = New Duration(TimeSpan.FromSeconds(speed))
        myColorAnimation4.AutoReverse = True
        myStoryboard4.Children.Clear()
        myStoryboard4.Children.Add(myColorAnimation4)
        Storyboard.SetTargetName(myColorAnimation4, "poli4_grad")
        Storyboard.SetTargetProperty(myColorAnimation4, New PropertyPath(GradientStop.ColorProperty))

        ' All four boards are begun only after they are all set up, so the flashes start back to
        ' back and run together.
        myStoryboard1.Begin(Me)
        myStoryboard2.Begin(Me)
        myStoryboard3.Begin(Me)
        myStoryboard4.Begin(Me)
    End Function
    ''' <summary>
    ''' Mode 0 ignores the request, and mode 1 starts all four pictures. Mode 2 stops all four and
    ''' then starts only the given one, so that picture is the only one left playing. Any other
    ''' non-zero mode starts the given picture and leaves the others as they are; numbers outside 1
    ''' to 4 start nothing.
    ''' </summary>
    Public Sub AnimGifStart(ByVal imgnumber As Integer)
        If xgamesettings.GameTexte.ImageAnimModus = 0 Then
        Else
            If xgamesettings.GameTexte.ImageAnimModus = 2 Then
                AnimGifStopAll()
            End If
            If xgamesettings.GameTexte.ImageAnimModus = 1 Then
                AnimGifStartAll()
            Else
                Select Case imgnumber
                    Case 1
                        pict1.StartAnimate()
                    Case 2
                        pict2.StartAnimate()
                    Case 3
                        pict3.StartAnimate()
                    Case 4
                        pict4.StartAnimate()
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Starts all four picture controls whatever the mode, including any that were never given a
    ''' picture.
    ''' </summary>
    Public Sub AnimGifStartAll()
        pict1.StartAnimate()
        pict2.StartAnimate()
        pict3.StartAnimate()
        pict4.StartAnimate()
    End Sub
    ''' <summary>
    ''' In mode 1 all pictures keep running, so stop requests are ignored; in any other mode only
    ''' the given picture stops.
    ''' </summary>
    Public Sub AnimGifStop(ByVal imgnumber As Integer)
        If xgamesettings.GameTexte.ImageAnimModus = 1 Then
            'mache nichts der alles startmodus
        Else
            Select Case imgnumber
                Case 1
                    pict1.StopAnimate()
                Case 2
                    pict2.StopAnimate()
                Case 3
                    pict3.StopAnimate()
                Case 4
                    pict4.StopAnimate()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Skipped in mode 1 for the same reason. AnimGifStart calls this in mode 2 before starting a
    ''' single picture.
    ''' </summary>
    Public Sub AnimGifStopAll()
        If xgamesettings.GameTexte.ImageAnimModus = 1 Then
            'mache nichts der alles startmodus
        Else
            pict1.StopAnimate()
            pict2.StopAnimate()
            pict3.StopAnimate()
            pict4.StopAnimate()
        End If
    End Sub
End Class
