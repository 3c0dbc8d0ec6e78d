' Stand-in for the PC clock, built into the program only off Windows: the program sets the clock
' by assigning the Visual Basic runtime's TimeString, which Mono does not support, and the clock
' of a shared machine is not set here. Assigning TimeString records the time asked for, one line
' each, in the file that the environment variable CLOCK_RECORD names; reading it gives the time.
Module ClockStandIn
    Public Property TimeString As String
        Get
            Return DateTime.Now.ToString("HH:mm:ss")
        End Get
        Set(value As String)
            Dim record As String = Environment.GetEnvironmentVariable("CLOCK_RECORD")
            If record <> "" Then IO.File.AppendAllText(record, value & vbLf)
        End Set
    End Property
End Module
