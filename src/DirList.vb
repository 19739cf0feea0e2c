' Walks a directory tree once through the Windows find-file calls and indexes each subdirectory
' not starting with a dot under a key relative to the base, with a lone separator for the base
' itself. The constructor fixes the base and calls Refresh, which rebuilds the dictionary, reads
' volume and drive facts, and times the recursive GetInfo walk. GetInfo lists one directory,
' attaches its subdirectories and files, pushes its counts to every ancestor, then recurses.
' Lookups use the same keys SubDirKey builds, and Keys returns them in DirNameComparer order.
Imports System.IO
Imports System.IO.Path

Public Class DirList

    ''' <summary>
    ''' Files are not keys here; they hang off their directory's Files list, so GetFileItem finds
    ''' the directory first.
    ''' </summary>
    Private m_Dict As Dictionary(Of String, DirectoryItem)
    Private m_BaseDir As DirectoryItem
    Private m_BaseDirPath As String
    Private m_BaseDirName As String
    Private m_start As Date
    Private m_stop As Date
    Private m_OS As FSOS = FSOS.NotSet
    Private m_VolInfo As WinAPI.VolumeInfo
    ''' <summary>
    ''' Stays Unknown when the path root does not begin with a letter, as for a UNC root starting
    ''' with a separator.
    ''' </summary>
    Private m_DriveType As DriveType = DriveType.Unknown

    Public Sub New(ByVal DirectoryName As String)
        m_BaseDir = New RootItem(DirectoryName)
        ' The same key SubDirKey returns for the base path, so Item and Contains find the base.
        m_BaseDir.Key = DirectorySeparatorChar
        m_BaseDirName = m_BaseDir.Name
        m_BaseDirPath = m_BaseDir.FullName
        Refresh()
    End Sub

    Friend Sub Refresh()
        ' A new dictionary each time, so keys from an earlier walk are dropped.
        m_Dict = New Dictionary(Of String, DirectoryItem)
        m_Dict.Add(DirectorySeparatorChar, m_BaseDir)
        m_VolInfo = WinAPI.GetVolumeInfo(m_BaseDirPath)
        ' A file system name that is not a member name of FSOS leaves m_OS at NotSet, so the
        ' volume counts as not NTFS.
        [Enum].TryParse(m_VolInfo.FileSystemName, m_OS)
        ' Only the root's first character is tested: C:\Data gives C, which DriveInfo accepts.
        Dim DriveLetter As String = Path.GetPathRoot(m_BaseDirPath).Substring(0, 1)
        If DriveLetter Like "[A-Za-z]" Then m_DriveType = New DriveInfo(DriveLetter).DriveType
        m_start = Date.Now
        GetInfo(m_BaseDir)
        m_stop = Date.Now
    End Sub

    Private Sub GetInfo(ByVal BaseDir As DirectoryItem)
        Dim BaseDirPath As String = BaseDir.FullName
        Dim NextItem As New WinAPI.ItemData(BaseDirPath)
        Dim hFF As WinAPI.SafeFindHandle = Nothing
        ' The \* pattern lists only entries directly inside this directory; deeper levels come
        ' from the recursion below.
        hFF = WinAPI.FindFirstFile(BaseDirPath & "\*", NextItem)
        If hFF.IsInvalid Then
            m_stop = Date.Now
            Throw New ApplicationException("Invalid FindFileHandle returned for " & BaseDirPath)
        End If
        Dim Found As Boolean = True
        While Found

            If (NextItem.dwFileAttributes And FileAttributes.Directory) <> 0 Then
                ' Skips . and .. and any directory whose name begins with a dot, together with its
                ' whole subtree.
                If Not NextItem.cFileName.StartsWith(".") Then
                    Dim newItem As New DirectoryItem(BaseDir, NextItem)
                    newItem.Key = SubDirKey(newItem)
                    BaseDir.AddDir(newItem)
                    m_Dict.Add(newItem.Key, newItem)
                End If
            Else
                Dim NewFileItem As New FileItem(BaseDir, NextItem)
                NewFileItem.Key = SubDirKey(NewFileItem)
                BaseDir.AddFile(NewFileItem)
            End If
            NextItem = New WinAPI.ItemData(BaseDirPath)
            Found = WinAPI.FindNextFile(hFF, NextItem)
        End While
        ' Closing before recursing keeps at most one find handle open, however deep the tree.
        hFF.Close()
        ' Runs once per directory, after its own entries are listed and before its children are
        ' walked, so each ancestor receives this directory's counts once.
        AddCountsToParent(BaseDir)
        For Each NextDir As DirectoryItem In BaseDir.Directories
            GetInfo(NextDir)
        Next
    End Sub

    Private Sub AddCountsToParent(ByVal Dir As DirectoryItem)
        ' For \A\B the counts go to \A, then to the base, stopping where Parent is Nothing.
        Dim NextDir As DirectoryItem = Dir.Parent
        While Not NextDir Is Nothing
            NextDir.AddCounts(Dir)
            NextDir = NextDir.Parent
        End While
    End Sub

    ''' <summary>
    ''' Example: base C:\Data and item C:\Data\Pics\2020 give the key \Pics\2020, and the base
    ''' itself gives \. A path only one character longer than the base less any trailing separator,
    ''' such as the base with a trailing separator, is rejected. A base that ends in a separator (a
    ''' root such as /) leaves that separator in the key: base / and item /a give the key /a.
    ''' </summary>
    Friend Function SubDirKey(ByVal DI As Item) As String
        Dim FullName As String = DI.FullName
        Dim BaseLength As Integer = m_BaseDirPath.TrimEnd(DirectorySeparatorChar).Length
        If Not FullName.StartsWith(m_BaseDirPath) Then
            Throw New ArgumentException(FullName & " is Not a SubDirectory of " & m_BaseDirPath)
        ElseIf FullName.Equals(m_BaseDirPath) Then
            Return DirectorySeparatorChar
        ElseIf FullName.Length < BaseLength + 2 Then
            Throw New ArgumentException(FullName & " is Not a SubDirectory of " & m_BaseDirPath)
        End If
        Return FullName.Substring(BaseLength)
    End Function

    Friend Function GetFileItem(ByVal FilePath As String) As FileItem
        Dim dirPath As String
        Dim dirName As String
        Dim fileName As String
        ' With base C:\Data, C:\Data\Pics\a.jpg gives key \Pics and name a.jpg; a file directly in
        ' C:\Data gives key \. Paths outside the base return Nothing instead of throwing as
        ' SubDirKey does.
        dirName = GetDirectoryName(FilePath)
        fileName = GetFileName(FilePath)
        If Not dirName.StartsWith(m_BaseDirPath) Then Return Nothing
        Dim BaseLength As Integer = m_BaseDirPath.TrimEnd(DirectorySeparatorChar).Length
        If dirName.Equals(m_BaseDirPath) Then
            dirPath = DirectorySeparatorChar
        ElseIf dirName.Length < BaseLength + 2 Then
            Return Nothing
        Else
            dirPath = dirName.Substring(BaseLength)
        End If

        If Not m_Dict.ContainsKey(dirPath) Then Return Nothing
        ' Linear scan using case-sensitive ordinal Equals, so A.JPG does not match a.jpg.
        For Each nextFile As FileItem In m_Dict(dirPath).Files
            If nextFile.Name.Equals(fileName) Then Return nextFile
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Keys are relative, such as \Pics, not full paths.
    ''' </summary>
    Public Function Contains(ByVal key As String)
        Return m_Dict.ContainsKey(key)
    End Function

    Friend ReadOnly Property Dict As Dictionary(Of String, DirectoryItem)
        Get
            Return m_Dict
        End Get
    End Property

    Default Friend ReadOnly Property Item(ByVal Key As String) As DirectoryItem
        Get
            ' Dictionary.Item throws KeyNotFoundException for an unknown key.
            Return m_Dict.Item(Key)
        End Get
    End Property

    Public ReadOnly Property Keys As String()
        Get
            Dim lkeys() As String = KeyArray(m_Dict.Keys)
            ' \ sorts first and each directory precedes its subdirectories.
            Array.Sort(lkeys, New DirNameComparer)
            Return lkeys
        End Get
    End Property

    Public ReadOnly Property FullName As String
        Get
            Return m_BaseDir.FullName
        End Get
    End Property

    Public ReadOnly Property IsNTFS As Boolean
        Get
            If m_OS = FSOS.NTFS Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property ElapsedTime As String
        Get
            Dim ET As TimeSpan = m_stop - m_start
            ' Days are left out, and milliseconds can take three digits: 1.5 seconds reads
            ' 00:00:01:500.
            Return String.Format("{0:D2}:{1:D2}:{2:D2}:{3:D2}", ET.Hours, ET.Minutes, ET.Seconds, ET.Milliseconds)
        End Get
    End Property

    Public ReadOnly Property IsFixedDrive As Boolean
        Get
            Return m_DriveType = DriveType.Fixed
        End Get
    End Property

    Private Function IsFlagSet(ByVal FlagBit As WinAPI.VolInf)
        ' True when any bit of FlagBit is set in the flags Refresh read.
        Return (FlagBit And m_VolInfo.Flags) <> 0
    End Function

    Public ReadOnly Property VolIsCompressed As Boolean
        Get
            Return IsFlagSet(WinAPI.VolInf.FILE_VOLUME_IS_COMPRESSED)
        End Get
    End Property
    Public ReadOnly Property SupportsCompression As Boolean
        Get
            Return IsFlagSet(WinAPI.VolInf.FILE_FILE_COMPRESSION)
        End Get
    End Property
    Public ReadOnly Property SupportsEncryption As Boolean
        Get
            Return IsFlagSet(WinAPI.VolInf.FILE_SUPPORTS_ENCRYPTION)
        End Get
    End Property

End Class
