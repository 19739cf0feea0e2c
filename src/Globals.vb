''' <summary>
''' What every form reads: the running main window, the pair being worked on, the log, the
''' application data folder, and the program's start.
''' </summary>
Module Globals
    Public MainForm As frmMain
    Public ActiveFP As FolderPair
    Public PairCount As Integer
    ''' <summary>
    ''' The user's local application data folder plus DirMirror. Under Mono it follows HOME.
    ''' </summary>
    Public AppDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & _
        IO.Path.DirectorySeparatorChar & "DirMirror"
    Public MyLog As Logger
    ''' <summary>
    ''' The errors of the last mirror, shown in the error window when it ends.
    ''' </summary>
    Public ErrorList As New List(Of ErrorItem)

    ''' <summary>
    ''' Loads the pairs, sets logging as the loaded options say, runs the main window and saves the
    ''' pairs and options once it closes.
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        MyLog = New Logger
        PairCount = FolderPairs.Load()
        MyLog.NoLog = Not LogOptions.Logging_On
        MyLog.RemoveOldLogs(LogOptions.LogRetain)
        MainForm = New frmMain
        Application.Run(MainForm)
        FolderPairs.Save()
        MyLog.Close()
    End Sub

    ''' <summary>
    ''' Opens a written report with the program registered for its type. Where none can be started
    ''' (Mono hands no document to the desktop) the failure is logged and the report stays written.
    ''' </summary>
    Public Sub OpenDocument(ByVal FileName As String)
        Try
            Process.Start(FileName)
        Catch ex As ComponentModel.Win32Exception
            MyLog.WriteLine("Error: Cannot open " & FileName & " -- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a key collection into an array, so the caller may change the dictionary while it
    ''' walks the keys.
    ''' </summary>
    Public Function KeyArray(ByVal Keys As ICollection(Of String)) As String()
        Dim Arr(Keys.Count - 1) As String
        Keys.CopyTo(Arr, 0)
        Return Arr
    End Function
End Module

''' <summary>
''' One error reported during a mirror: its message and the item and list it concerns.
''' </summary>
Public Class ErrorItem
    Private m_Title As String
    Private m_Key As String
    Private m_List As Dictionary(Of String, Item)

    Public Sub New(ByVal Title As String, ByVal Key As String, ByVal Lst As Dictionary(Of String, Item))
        m_Title = Title
        m_Key = Key
        m_List = Lst
    End Sub

    ''' <summary>
    ''' The line shown in the error window.
    ''' </summary>
    Public ReadOnly Property Text() As String
        Get
            Return m_Title
        End Get
    End Property
End Class
