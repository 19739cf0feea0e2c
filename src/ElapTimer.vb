''' <summary>
''' Measures wall-clock time between a start and a stop and formats it, with the timer's name, as a
''' line of text for logging.
''' </summary>
Public Class ElapTimer
    Private m_start, m_stop As Date
    Private m_name As String
    Private m_HasStarted As Boolean = False
    Private m_HasStopped As Boolean = False


    Sub New(ByVal TimerName As String, Optional ByVal StartNow As Boolean = True)
        m_name = TimerName
        If StartNow Then
            m_start = Date.Now
            m_HasStarted = True
        End If
    End Sub

    Public Sub TimerStart()
        m_start = Date.Now
        m_HasStarted = True
        m_HasStopped = False
    End Sub


    Public Sub TimerStop()
        m_stop = Date.Now
        m_HasStopped = True
    End Sub

    Public Overrides Function ToString() As String
        Dim dt As Date
        ' Before a stop, it measures up to now. For example, 1 minute 5.25 seconds gives "Name -
        ' 00:01:05:250.", and whole days are dropped because only span.Hours is used.
        If Not m_HasStarted Then Throw New ApplicationException("ElapTimer has not been started")

        If m_HasStopped Then
            dt = m_stop
        Else
            dt = Date.Now
        End If
        Dim span As TimeSpan = dt - m_start
        Return String.Format("{4} - {0:D2}:{1:D2}:{2:D2}:{3:D2}.", _
            span.Hours, span.Minutes, span.Seconds, span.Milliseconds, m_name)
    End Function

End Class
