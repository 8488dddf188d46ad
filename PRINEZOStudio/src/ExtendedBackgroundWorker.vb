''' <summary>
''' The worker that runs a model operation (check, optimize, convert) off the UI thread.
''' </summary>
Public Class ExtendedBackgroundWorker
    Inherits System.ComponentModel.BackgroundWorker
End Class
