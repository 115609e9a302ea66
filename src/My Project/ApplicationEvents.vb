Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The licence state is read before the main form loads; Startbuttons_Load ends a demo
        ''' whose days have run out.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            getregistr()
        End Sub
    End Class
End Namespace
