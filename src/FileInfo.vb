' Builds an in-memory tree of directories and files from WinAPI.ItemData records and carries a
' sync decision on each node. Item wraps the record and reads the name, attributes and times
' straight from it. FileItem and DirectoryItem each add an action; setting Ignore or Exclude on
' either walks up the Parent chain and flags every ancestor. DirectoryItem owns its child lists,
' keeps a direct byte count as files are added, and gathers subtree totals through AddCounts.
' RootItem builds the top node from a path string, filling the record from DirectoryInfo.
Imports System.IO


''' <summary>
''' Name, FullName, the attributes and all six times are read from m_data on each call and never
''' cached, so a subclass that edits m_data, as RootItem does, changes what they return.
''' </summary>
Public MustInherit Class Item
	Protected m_data As WinAPI.ItemData
	Protected m_FullName As String
	Protected m_parent As DirectoryItem
	''' <summary>
	''' Starts False, but the only constructor sets it True, so every constructed item reports True.
	''' </summary>
	Protected m_IsValid As Boolean = False
	Protected m_Key As String

	''' <summary>
	''' Parent is Nothing only for the root, and the upward walks in the action setters stop there.
	''' </summary>
	Public Sub New(ByVal Parent As Item, ByVal data As WinAPI.ItemData)
		m_parent = Parent
		m_data = data
		m_IsValid = True
	End Sub
	''' <summary>
	''' Overridable so that DirectoryItem can derive its MatchName whenever the key is assigned; on
	''' a FileItem the key is only stored.
	''' </summary>
	Public Overridable Property Key() As String
		Get
			Return m_Key
		End Get
		Set(ByVal value As String)
			m_Key = value
		End Set
	End Property
	Public ReadOnly Property IsValid() As Boolean
		Get
			Return m_IsValid
		End Get
	End Property
	Public ReadOnly Property Name() As String
		Get
			Return m_data.Name
		End Get
	End Property
	Public ReadOnly Property FullName() As String
		Get
			Return m_data.FullName
		End Get
	End Property
	Public ReadOnly Property Parent() As DirectoryItem
		Get
			Return m_parent
		End Get
	End Property
	Public Property Attributes() As FileAttribute
		Get
			Return m_data.Attributes
		End Get
		Set(ByVal value As FileAttribute)
			m_data.Attributes = value
		End Set
	End Property
	Public ReadOnly Property IsCompressed() As Boolean
		Get
			Return m_data.IsCompressed
		End Get
	End Property
	Public ReadOnly Property IsEncrypted() As Boolean
		Get
			Return m_data.IsEncrypted
		End Get
	End Property
	Public ReadOnly Property CreationTimeUTC() As DateTime
		Get
			Return m_data.CreationTimeUTC
		End Get
	End Property
	Public ReadOnly Property CreationTime() As DateTime
		Get
			Return m_data.CreationTime
		End Get
	End Property
	Public ReadOnly Property LastWriteTimeUTC() As DateTime
		Get
			Return m_data.LastWriteTimeUTC
		End Get
	End Property
	Public ReadOnly Property LastWriteTime() As DateTime
		Get
			Return m_data.LastWriteTime
		End Get
	End Property
	Public ReadOnly Property LastAccessTimeUTC() As DateTime
		Get
			Return m_data.LastAccessTimeUTC
		End Get
	End Property
	Public ReadOnly Property LastAccessTime() As DateTime
		Get
			Return m_data.LastAccessTime
		End Get
	End Property
End Class

Public Class FileItem
	Inherits Item

	''' <summary>
	''' Only Ignore and Exclude have a side effect on ancestors; every other value is just stored.
	''' </summary>
	Public Enum FileState As Integer
		None = 0
		Exclude = 1
		Ignore = 2
		Skip = 3
		Overwrite = 4
		Copy = 5
		Delete = 6
		DoNothing = 7
	End Enum
	Private m_FileAction As FileState = FileState.None
	Private m_MatchName As String
	Public Sub New(ByVal Parent As Item, ByVal data As WinAPI.ItemData)
		MyBase.New(Parent, data)
		' Lowercased once from Name at construction and not refreshed later.
		m_MatchName = Name.ToLower
	End Sub
	Public ReadOnly Property Length() As Long
		Get
			Return m_data.Length
		End Get
	End Property
	Public ReadOnly Property MatchName() As String
		Get
			Return m_MatchName
		End Get
	End Property
	Public Property FileAction() As FileState
		Get
			Return m_FileAction
		End Get
		Set(ByVal value As FileState)
			m_FileAction = value
			' Ignore and Exclude mark every ancestor up to the root. Example: a file in Root\A\B
			' set to Ignore sets HasIgnored on B, then A, then Root. No later value clears these
			' flags; only ResetState does.
			If value = FileState.Ignore OrElse value = FileState.Exclude Then
				Dim ParentDir As DirectoryItem = Parent
				Do Until ParentDir Is Nothing
					If value = FileState.Ignore Then
						ParentDir.HasIgnored = True
					ElseIf value = FileState.Exclude Then
						ParentDir.HasExcluded = True
					End If
					ParentDir = ParentDir.Parent
				Loop
			End If
		End Set
	End Property
End Class

Public Class DirectoryItem
	Inherits Item

	Public Enum DirState As Integer
		None = 0
		Exclude = 1
		Ignore = 2
		Copy = 3
		Delete = 4
		Retain = 5
	End Enum
	Private m_DirAction As DirState = DirState.None
	Private m_HasIgnored As Boolean = False
	Private m_HasExcluded As Boolean = False
	Private m_Files As New List(Of FileItem)
	Private m_Directories As New List(Of DirectoryItem)
	''' <summary>
	''' Bytes of files added directly here. m_TotDirs, m_TotFiles and m_TotBytes hold only what
	''' AddCounts has added, and the Tot getters add this directory's direct counts on top.
	''' </summary>
	Private m_NrBytes As Decimal
	Private m_TotDirs As Integer
	Private m_TotFiles As Integer
	Private m_TotBytes As Decimal
	Private m_MatchName As String

	Public Sub New(ByVal Parent As Item, ByVal data As WinAPI.ItemData)
		MyBase.New(Parent, data)
	End Sub
	''' <summary>
	''' Clears the flags first, then sets each file to None, which does not propagate, then
	''' recurses, so the recursion is as deep as the subtree.
	''' </summary>
	Public Shared Sub ResetState(ByVal DirItem As DirectoryItem)
		With DirItem
			.DirAction = DirectoryItem.DirState.None
			.HasIgnored = False
			.HasExcluded = False
			For Each Item As FileItem In .Files
				Item.FileAction = FileItem.FileState.None
			Next
			For Each Dir As DirectoryItem In .Directories
				ResetState(Dir)
			Next
		End With
	End Sub
	''' <summary>
	''' Returns the child count after adding, which is the one-based position of the new child.
	''' </summary>
	Public Function AddDir(ByVal DItem As DirectoryItem) As Integer
		m_Directories.Add(DItem)
		Return m_Directories.Count
	End Function
	''' <summary>
	''' Adds the file's Length to the direct byte count, so a file added twice is counted twice.
	''' </summary>
	Public Function AddFile(ByVal FItem As FileItem) As Integer
		m_Files.Add(FItem)
		m_NrBytes += FItem.Length
		Return m_Files.Count
	End Function
	''' <summary>
	''' Takes only the subdirectory's direct counts, not its accumulated totals. Example: a child
	''' with 2 files of 100 bytes and 1 subfolder adds 100, 1 and 2 here; deeper levels count only
	''' if their own counts are added too.
	''' </summary>
	Public Sub AddCounts(ByVal SubDir As DirectoryItem)
		m_TotBytes += SubDir.m_NrBytes
		m_TotDirs += SubDir.m_Directories.Count
		m_TotFiles += SubDir.m_Files.Count
	End Sub
	Public Overrides Property Key() As String
		Get
			Return m_Key
		End Get
		Set(ByVal value As String)
			m_Key = value
			' Example: the key "Src\Sub" gives "src\sub\" when the separator is a backslash.
			' Assigning Nothing throws at ToLower.
			m_MatchName = m_Key.ToLower & IO.Path.DirectorySeparatorChar
		End Set
	End Property
	Public Property DirAction() As DirState
		Get
			Return m_DirAction
		End Get
		Set(ByVal value As DirState)
			m_DirAction = value
			If value = DirState.Ignore OrElse value = DirState.Exclude Then
				Dim ParentDir As DirectoryItem = Parent
				Do Until ParentDir Is Nothing
					If value = DirState.Ignore Then
						ParentDir.HasIgnored = True
					ElseIf value = DirState.Exclude Then
						ParentDir.HasExcluded = True
					End If
					ParentDir = ParentDir.Parent
				Loop
			End If
		End Set
	End Property
	Public Property HasIgnored() As Boolean
		Get
			Return m_HasIgnored
		End Get
		Set(ByVal value As Boolean)
			m_HasIgnored = value
		End Set
	End Property
	Public Property HasExcluded() As Boolean
		Get
			Return m_HasExcluded
		End Get
		Set(ByVal value As Boolean)
			m_HasExcluded = value
		End Set
	End Property
	Public ReadOnly Property NrFiles() As Integer
		Get
			Return m_Files.Count
		End Get
	End Property
	Public ReadOnly Property NrDirectories() As Integer
		Get
			Return m_Directories.Count
		End Get
	End Property
	Public Property NrBytes() As Decimal
		Get
			Return m_NrBytes
		End Get
		Set(ByVal value As Decimal)
			m_NrBytes = value
		End Set
	End Property
	''' <summary>
	''' The getter adds the direct child count to the stored value. Example: after setting 0, a
	''' directory with 3 subfolders reads 3.
	''' </summary>
	Public Property TotDirs() As Integer
		Get
			Return m_TotDirs + m_Directories.Count
		End Get
		Set(ByVal value As Integer)
			m_TotDirs = value
		End Set
	End Property
	Public Property TotFiles() As Integer
		Get
			Return m_TotFiles + m_Files.Count
		End Get
		Set(ByVal value As Integer)
			m_TotFiles = value
		End Set
	End Property
	Public Property TotBytes() As Decimal
		Get
			Return m_TotBytes + m_NrBytes
		End Get
		Set(ByVal value As Decimal)
			m_TotBytes = value
		End Set
	End Property
	''' <summary>
	''' Nothing until Key is first assigned.
	''' </summary>
	Public ReadOnly Property MatchName() As String
		Get
			Return m_MatchName
		End Get
	End Property

	''' <summary>
	''' Returns the live list; adding to it directly bypasses AddFile, so NrBytes does not change.
	''' </summary>
	Public ReadOnly Property Files() As List(Of FileItem)
		Get
			Return m_Files
		End Get
	End Property
	Public ReadOnly Property Directories() As List(Of DirectoryItem)
		Get
			Return m_Directories
		End Get
	End Property

End Class

''' <summary>
''' The path is cut at its last separator. Example: "C:\Data\Src" passes "C:\Data" as the
''' containing folder, and "/data" passes "/".
''' </summary>
Public Class RootItem
	Inherits DirectoryItem

	Public Sub New(ByVal DirectoryName As String)
		' The base record is built from the path's parent folder. A drive root has no parent, and
		' the branch below then sets DirectoryName to empty.
		MyBase.New(Nothing, New WinAPI.ItemData(Path.GetDirectoryName(DirectoryName)))
		Dim DirInfo As New DirectoryInfo(DirectoryName)
		' DirectoryInfo names a drive root such as "C:\" with its separator, which matches the
		' pattern, so the name is cut to "C:". Any other folder keeps its last path segment.
		If DirInfo.Name.ToUpper Like "[A-Z]:" & Path.DirectorySeparatorChar Then
			m_data.DirectoryName = ""
			m_data.cFileName = DirInfo.Name.Substring(0, 2)
		Else
			m_data.cFileName = DirInfo.Name
		End If
		' Each time becomes a FILETIME count split into two halves: high takes bits 63 to 32 and
		' low takes bits 31 to 0. Example: 0x01D2000012345678 gives high 0x01D20000 and low
		' 0x12345678.
		Dim Ticks As Int64 = DirInfo.CreationTimeUtc.ToFileTimeUtc
		m_data.ftCreationTimeHigh = CType((Ticks >> 32) And &HFFFFFFFFL, UInteger)
		m_data.ftCreationTimeLow = CType(Ticks And &HFFFFFFFFL, UInteger)
		Dim wTicks As Int64 = DirInfo.LastWriteTimeUtc.ToFileTimeUtc
		m_data.ftLastWriteTimeHigh = CType((wTicks >> 32) And &HFFFFFFFFL, UInteger)
		m_data.ftLastWriteTimeLow = CType(wTicks And &HFFFFFFFFL, UInteger)
		Dim aTicks As Int64 = DirInfo.LastAccessTimeUtc.ToFileTimeUtc
		m_data.ftLastAccessTimeHigh = CType((aTicks >> 32) And &HFFFFFFFFL, UInteger)
		m_data.ftLastAccessTimeLow = CType(aTicks And &HFFFFFFFFL, UInteger)
		m_data.dwFileAttributes = DirInfo.Attributes
	End Sub
End Class
