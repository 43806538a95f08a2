Namespace Global.Starter.DataAccessXMLFile

    ' schreibt Trace-Ausgaben nach {StartDirectory}\Logfile.txt
    Public Class LogfileWriter
        ''' <summary>
        ''' The ByRef argument is overwritten with the new listener, so the caller gets it back; any
        ''' value passed in is discarded.
        ''' </summary>
        Public Sub New(ByRef listener As TextWriterTraceListener)
            listener = New TextWriterTraceListener(IO.Path.Combine(AppContext.BaseDirectory, "Logfile.txt"))
            Trace.Listeners.Add(listener)
            ' Each Trace write reaches the file at once, without a Flush call.
            Trace.AutoFlush = True
        End Sub
    End Class

End Namespace
