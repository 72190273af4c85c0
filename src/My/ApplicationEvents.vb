Namespace My

    Partial Friend Class MyApplication

        ' libgdiplus frees fonts unsafely when Mono's finalizer thread runs them beside the UI thread. With the large
        ' nursery the README starts the program with, collections come only from here: on the UI thread between its
        ' messages, which waits while the finalizers run (as the tests do before each step).
        Private WithEvents CollectTimer As New System.Windows.Forms.Timer With {.Interval = 5000}

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            CollectTimer.Start()
        End Sub

        Private Sub CollectTimer_Tick(sender As Object, e As EventArgs) Handles CollectTimer.Tick
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Sub

    End Class

End Namespace
