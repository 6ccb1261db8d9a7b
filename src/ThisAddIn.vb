''' <summary>
''' Hooks the add-in's startup and shutdown events with handlers that run no code.
''' </summary>
Public NotInheritable Class ThisAddIn
    Private Sub ThisAddIn_Startup() Handles Me.Startup

    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown

    End Sub

End Class
