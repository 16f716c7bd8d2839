Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The connection's threads change controls while the UI thread paints them; under Mono a
        ''' paint can then fail once. Such a failure is logged and the program goes on.
        ''' </summary>
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Tracer(e.Exception.ToString, 1)
            e.ExitApplication = False
        End Sub
    End Class
End Namespace
