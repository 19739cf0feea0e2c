''' <summary>
''' The log settings that FolderPairs loads and saves: whether to log, and for how many days older
''' logs are kept.
''' </summary>
Public Class LogOptions
    Public Shared Logging_On As Boolean = True
    Public Shared LogRetain As Integer = 30
End Class

''' <summary>
''' The program's log: timestamped lines in a .log file of their own for each session, under the
''' Logs folder of AppDataPath. Nothing is written until logging starts (NoLog set to False).
''' </summary>
Public Class Logger
    Private m_LogPath As String
    Private m_LogFileName As String
    Private m_Writer As IO.StreamWriter
    Private m_Entries As New List(Of String)

    Public Sub New()
        m_LogPath = AppDataPath & IO.Path.DirectorySeparatorChar & "Logs"
        IO.Directory.CreateDirectory(m_LogPath)
        m_LogFileName = m_LogPath & IO.Path.DirectorySeparatorChar & "DirMirror_" & Date.Now.ToString("yyyy-MM-dd_HH-mm-ss") & ".log"
    End Sub

    ''' <summary>
    ''' Adds a timestamped line to the log; does nothing while logging is off.
    ''' </summary>
    Public Sub WriteLine(ByVal Text As String)
        If m_Writer Is Nothing Then Exit Sub
        Dim Line As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & Text
        m_Entries.Add(Line)
        m_Writer.WriteLine(Line)
    End Sub

    ''' <summary>
    ''' The lines written in this session.
    ''' </summary>
    Public Function GetLogEntries() As List(Of String)
        Return New List(Of String)(m_Entries)
    End Function

    ''' <summary>
    ''' Stops logging; the lines written so far stay in the file.
    ''' </summary>
    Public Sub Close()
        If m_Writer Is Nothing Then Exit Sub
        m_Writer.Close()
        m_Writer = Nothing
    End Sub

    ''' <summary>
    ''' True while logging is off. Set to False to start logging, appending to this session's file
    ''' (CRLF line ends), and to True to stop.
    ''' </summary>
    Public Property NoLog() As Boolean
        Get
            Return m_Writer Is Nothing
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Close()
            ElseIf m_Writer Is Nothing Then
                m_Writer = New IO.StreamWriter(m_LogFileName, True)
                m_Writer.NewLine = vbCrLf
                m_Writer.AutoFlush = True
            End If
        End Set
    End Property

    Public ReadOnly Property IsLogging() As Boolean
        Get
            Return Not NoLog
        End Get
    End Property

    ''' <summary>
    ''' Deletes the older .log files last written more than Days days ago.
    ''' </summary>
    Public Sub RemoveOldLogs(ByVal Days As Integer)
        For Each Fi As IO.FileInfo In New IO.DirectoryInfo(m_LogPath).GetFiles("*.log")
            If Fi.FullName <> m_LogFileName AndAlso Fi.LastWriteTime < Date.Now.AddDays(-Days) Then Fi.Delete()
        Next
    End Sub

    Public ReadOnly Property LogFileName() As String
        Get
            Return m_LogFileName
        End Get
    End Property

    Public ReadOnly Property LogPath() As String
        Get
            Return m_LogPath
        End Get
    End Property
End Class
