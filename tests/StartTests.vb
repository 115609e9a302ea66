''' <summary>
''' Tests the start-up path: first reading the licence state, then the starter form building one
''' button per starter entry.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstRunIsADemoWithSevenDays()
        getregistr()
        Assert.Equal(usertype.demouser, actualusertype)
        Assert.Equal(7, daysleft)
    End Sub

    <Fact>
    Public Sub StartbuttonsLoadsOneButtonPerEntry()
        ' The licence state is read first, as at application start-up.
        getregistr()
        Dim st As New Startbuttons
        st.inipath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "starter.ini")
        st.Show()
        Dim buttons = st.Controls.OfType(Of Button).ToList()
        Assert.Equal({"Spiel 1: vier Toene", "Spiel 2: Klavier", "Weitere Spiele", "Beenden"}, buttons.Select(Function(b) b.Text))
        Assert.Equal({"spiel1.snx", "spiel2.snx", "mehr.ini", ""}, buttons.Select(Function(b) CStr(b.Tag)))
        ' Buttons start at 20, and each next one sits 39 lower.
        Assert.Equal({20, 59, 98, 137}, buttons.Select(Function(b) b.Top))
        Assert.Equal("SensoX Beispiele", st.Text)
        Assert.Single(st.Controls.OfType(Of PictureBox))
        st.Close()
    End Sub
End Class
