' Holds the application's named folder pairs together with the global exclude and ignore lists,
' and stores or exports them. FolderPairs keeps everything in shared fields: a SortedList of
' FolderPair keyed by pair name, plus four global string lists. Load and Save move the two logging
' options, the four lists and the pair list through one BinaryFormatter stream, in a fixed order
' that both must keep. ExportAll writes the same values as a run of XML documents. FolderPair
' carries one pair's source, target, own lists and options for a property grid, and its Global
' properties read and write the shared FolderPairs lists.
Imports System.Xml.Serialization
Imports System.ComponentModel


Public Class FolderPairs

	''' <summary>
	''' Shared for the whole process. Load assigns new instances to these fields, so references
	''' taken before a Load still point to the old objects.
	''' </summary>
	Private Shared PairList As New SortedList(Of String, FolderPair)
	Private Shared m_DirExclude As New List(Of String)
	Private Shared m_FileExclude As New List(Of String)
	Private Shared m_DirIgnore As New List(Of String)
	Private Shared m_FileIgnore As New List(Of String)

	''' <summary>
	''' Keyed by the pair's Name at the time of adding; changing that Name later leaves the key as
	''' it was. A duplicate name throws and leaves the list unchanged.
	''' </summary>
	Public Shared Function Add(ByVal Fld As FolderPair) As FolderPair
		If PairList.ContainsKey(Fld.Name) Then Throw New ArgumentException(Fld.Name & " Already Exists in PairList")
		PairList.Add(Fld.Name, Fld)
		Return Fld
	End Function

	''' <summary>
	''' Returns False when no pair has this key.
	''' </summary>
	Public Shared Function Remove(ByVal Key As String) As Boolean
		Return PairList.Remove(Key)
	End Function

	''' <summary>
	''' Returns the number of pairs loaded. It also returns 0 when no file exists and when reading
	''' fails, so 0 alone does not tell these cases apart.
	''' </summary>
	Public Shared Function Load() As Integer
		' Load the settings from disk

		Dim AppInfoFile As String = AppDataPath & IO.Path.DirectorySeparatorChar & "FolderPairs.bin"

		MyLog.WriteLine("Loading App Data from: " & AppInfoFile)

		' A missing folder or file is treated as a first run: the current values are kept and
		' nothing is shown to the user.
		If Not IO.Directory.Exists(AppDataPath) OrElse _
			Not IO.File.Exists(AppInfoFile) Then

			MyLog.WriteLine("No App Data Found")
			Return 0
		End If

		Try
			' Opened inside the Try, so a locked or unreadable file is reported through the same
			' message box and log as a bad stream.
			Dim strmIn As New IO.FileStream(AppInfoFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
			Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
			Using strmIn
				' Reads must match Save's write order exactly: two log values, then DirExclude,
				' FileExclude, DirIgnore, FileIgnore, then the pairs. Each value is assigned as
				' soon as it is read, so a failure partway leaves the earlier values replaced and
				' the later ones unchanged.
				LogOptions.Logging_On = CBool(bf.Deserialize(strmIn))
				LogOptions.LogRetain = CInt(bf.Deserialize(strmIn))
				m_DirExclude = CType(bf.Deserialize(strmIn), List(Of String))
				m_FileExclude = CType(bf.Deserialize(strmIn), List(Of String))
				m_DirIgnore = CType(bf.Deserialize(strmIn), List(Of String))
				m_FileIgnore = CType(bf.Deserialize(strmIn), List(Of String))
				PairList = CType(bf.Deserialize(strmIn), SortedList(Of String, FolderPair))
			End Using
		Catch ex As Exception
			MsgBox("An error occurred while Loading FolderPair Information" & vbCrLf & _
				"Error Details:" & vbCrLf & ex.ToString, MsgBoxStyle.Critical, "Error on Load")
			MyLog.WriteLine("Error Loading App Data")
			MyLog.WriteLine(ex.ToString)
			Return 0
		End Try

		Return PairList.Count
	End Function
	''' <summary>
	''' Returns True only when all seven values were written.
	''' </summary>
	Public Shared Function Save() As Boolean
		' Save the settings to disk
		Dim AppInfoFile As String = AppDataPath & IO.Path.DirectorySeparatorChar & "FolderPairs.bin"

		MyLog.WriteLine("Saving App Data to: " & AppInfoFile)

		' Creates the folder on the first save so that the FileStream below can open its file.
		If Not IO.Directory.Exists(AppDataPath) Then IO.Directory.CreateDirectory(AppDataPath)

		Try
			' FileMode.Create replaces any existing file and writes from the start.
			Dim strmOut As New IO.FileStream(AppInfoFile, IO.FileMode.Create)
			Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
			Using strmOut
				' This order is the one Load reads back; reordering or adding a value here needs
				' the same change there.
				bf.Serialize(strmOut, LogOptions.Logging_On)
				bf.Serialize(strmOut, LogOptions.LogRetain)
				bf.Serialize(strmOut, m_DirExclude)
				bf.Serialize(strmOut, m_FileExclude)
				bf.Serialize(strmOut, m_DirIgnore)
				bf.Serialize(strmOut, m_FileIgnore)
				bf.Serialize(strmOut, PairList)
			End Using
		Catch ex As Exception
			MsgBox("An error occurred while Saving FolderPair Information" & vbCrLf & _
			"Error Details:" & vbCrLf & ex.ToString, MsgBoxStyle.Critical, "Directory Info Save Error")
			MyLog.WriteLine("Error Saving App Data")
			MyLog.WriteLine(ex.ToString)
			Return False
		End Try
		Return True
	End Function
	''' <summary>
	''' Writes one XML document per object into a single file: two log values, four global lists,
	''' then every pair. The result is several documents in sequence, not one well-formed document.
	''' Returns False when writing fails. An exception while opening the file is not caught here.
	''' </summary>
	Public Shared Function ExportAll(ByVal appExportData As String) As Boolean
		Using tw As New IO.StreamWriter(appExportData, False)
			' XmlSerializer writes the writer's NewLine; the importer parses CRLF lines.
			tw.NewLine = vbCrLf
			Try
				' The same value order as Save, one XML document per element.
				Dim ExportList() As Object = {LogOptions.Logging_On, LogOptions.LogRetain, m_DirExclude, m_FileExclude, m_DirIgnore, m_FileIgnore}

				Dim xmls As XmlSerializer
				For I As Integer = 0 To ExportList.Length - 1
					' A new serializer for each value, chosen from the element's runtime type,
					' because the elements are not all of one type.
					xmls = New XmlSerializer(ExportList(I).GetType)
					xmls.Serialize(tw, ExportList(I))
				Next
				' One serializer serves every pair, and the pairs come out in key order. The
				' Global properties carry XmlIgnore, so each pair's document holds only its own
				' lists.
				Dim xmlp = New XmlSerializer(GetType(FolderPair))
				For Each myPair As FolderPair In PairList.Values
					xmlp.Serialize(tw, myPair)
				Next
			Catch ex As Exception
				' Only the message is logged here; the caller just gets False.
				MyLog.WriteLine("Error: Exporting All Pairs -- " & ex.Message)
				Return False
			End Try
		End Using
		Return True
	End Function

	Public Shared Function Contains(ByVal Key As String) As Boolean
		Return PairList.ContainsKey(Key)
	End Function
	''' <summary>
	''' The getter throws KeyNotFoundException for an unknown key. The setter adds or replaces the
	''' entry under Key without checking that Key equals the pair's Name.
	''' </summary>
	Public Shared Property Item(ByVal Key As String) As FolderPair
		Get
			Return PairList(Key)
		End Get
		Set(ByVal value As FolderPair)
			PairList(Key) = value
		End Set
	End Property
	''' <summary>
	''' Hands out the live shared list, so changes made through it, including through any
	''' FolderPair's GlobalDirExclude, are what Save and ExportAll write. The setter swaps the whole
	''' list.
	''' </summary>
	Public Shared Property DirExclude() As List(Of String)
		Get
			Return m_DirExclude
		End Get
		Set(ByVal value As List(Of String))
			m_DirExclude = value
		End Set
	End Property
	Public Shared Property FileExclude() As List(Of String)
		Get
			Return m_FileExclude
		End Get
		Set(ByVal value As List(Of String))
			m_FileExclude = value
		End Set
	End Property
	Public Shared Property DirIgnore() As List(Of String)
		Get
			Return m_DirIgnore
		End Get
		Set(ByVal value As List(Of String))
			m_DirIgnore = value
		End Set
	End Property
	Public Shared Property FileIgnore() As List(Of String)
		Get
			Return m_FileIgnore
		End Get
		Set(ByVal value As List(Of String))
			m_FileIgnore = value
		End Set
	End Property
	Public Shared ReadOnly Property Keys() As String()
		Get
			Return KeyArray(PairList.Keys)
		End Get
	End Property
	Public Shared ReadOnly Property Values() As FolderPair()
		Get
			' With no pairs the upper bound is -1, which gives an empty array.
			Dim tmparr(PairList.Count - 1) As FolderPair
			PairList.Values.CopyTo(tmparr, 0)
			' Sorts with FolderPair.CompareTo, that is, by Name.
			Array.Sort(tmparr)
			Return tmparr
		End Get
	End Property


End Class


''' <summary>
''' Serializable lets BinaryFormatter store pairs inside PairList. The parameterless constructor
''' below is the one XmlSerializer needs to create pairs.
''' </summary>
<Serializable()> _
  Public Class FolderPair
	Implements IComparable(Of FolderPair)
	Private m_Name As String
	Private m_Source As String
	Private m_Target As String
	Private m_DirExclude As New List(Of String)
	Private m_FileExclude As New List(Of String)
	Private m_UseGlobalExcludes As Boolean = False
	Private m_UseGlobalIgnores As Boolean = False
	Private m_DeleteExcluded As Boolean = True
	Private m_DirIgnore As New List(Of String)
	Private m_FileIgnore As New List(Of String)
	''' <summary>
	''' New pairs start with Overwrite set to Ask, DeleteExcluded True and both UseGlobal flags
	''' False.
	''' </summary>
	Private m_OverWrite As OverwriteOption = OverwriteOption.Ask


	''' <summary>
	''' Compares by Name with String.CompareTo, which is culture-sensitive; Values relies on it for
	''' sorting.
	''' </summary>
	Public Function CompareTo(ByVal other As FolderPair) As Integer Implements System.IComparable(Of FolderPair).CompareTo
		Return m_Name.CompareTo(other.Name)
	End Function

	Public Sub New(ByVal Name As String, ByVal Source As String, ByVal Target As String)
		m_Name = Name
		m_Source = Source
		m_Target = Target
	End Sub
	Public Sub New()
		m_Name = ""
		m_Source = ""
		m_Target = ""
	End Sub

	<Category("Status"), _
	 Description("Does this Folder Pair represent Directories that are currently Available. Will be False for currently non-reachable Network locations or dismounted drives")> _
		Public ReadOnly Property IsValid() As Boolean
		Get
			' Checked against the file system on every read, so the result can change between
			' reads, for example when a drive is dismounted.
			If IO.Directory.Exists(m_Source) AndAlso IO.Directory.Exists(m_Target) Then Return True
			Return False
		End Get
	End Property
	<Category("Action"), _
	 Description("True to use the Global File and Directory Exclude Lists in addition to the Lists specific to this Pair")> _
	   Public Property UseGlobalExcludes() As Boolean
		Get
			Return m_UseGlobalExcludes
		End Get
		Set(ByVal value As Boolean)
			m_UseGlobalExcludes = value
		End Set
	End Property
	<Category("Action"), _
	   Description("True to use the Global File and Directory Ignore Lists in addition to the Lists specific to this Pair")> _
	   Public Property UseGlobalIgnores() As Boolean
		Get
			Return m_UseGlobalIgnores
		End Get
		Set(ByVal value As Boolean)
			m_UseGlobalIgnores = value
		End Set
	End Property
	<Category("Action"), _
	Description("If True, Delete Excluded Files and Directories from the Target")> _
	Public Property DeleteExcluded() As Boolean
		Get
			Return m_DeleteExcluded
		End Get
		Set(ByVal value As Boolean)
			m_DeleteExcluded = value
		End Set
	End Property
	<Category("Action"), _
	 Description("How newer files in the Target are to be treated during copy operations. Choices are:Ask, Never Overwrite, or Always Overwrite")> _
	Public Property Overwrite() As OverwriteOption
		Get
			Return m_OverWrite
		End Get
		Set(ByVal value As OverwriteOption)
			m_OverWrite = value
		End Set
	End Property

	''' <summary>
	''' Hidden from the property grid. It is also the key that FolderPairs.Add used, so changing it
	''' here does not rename the stored entry.
	''' </summary>
	<Browsable(False)> Public Property Name() As String
		Get
			Return m_Name
		End Get
		Set(ByVal value As String)
			m_Name = value
		End Set
	End Property
	<Category("Directories"),
	Description("The Directory that is the Source of Copied Files and Directories. The master Directory to be Mirrored to the Target.")> _
	Public Property Source() As String
		Get
			Return m_Source
		End Get
		Set(ByVal value As String)
			m_Source = value
		End Set
	End Property

	<Category("Directories"),
	   Description("The Directory that is the destination of Copied Files and Directories, and from which non-matching Files and Directories will be Deleted.")> _
		Public Property Target() As String
		Get
			Return m_Target
		End Get
		Set(ByVal value As String)
			m_Target = value
		End Set
	End Property
	<Category("Pair Specific Lists"),
	Description("A List of Directories (wildcards OK) that will not be Copied from the Source to the Target. See Also: DeleteExcluded and UseGlobal"), _
	Editor("DirMirror.StringListCollectionEditor, DirSync, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null", GetType(System.Drawing.Design.UITypeEditor))> _
		Public Property DirExclude() As List(Of String)
		Get
			' Replaces a Nothing list with an empty one, so callers always get a list; the other
			' list getters do the same.
			If m_DirExclude Is Nothing Then m_DirExclude = New List(Of String)
			Return m_DirExclude
		End Get
		Set(ByVal value As List(Of String))
			' Adds a leading "*" to each entry that lacks one, editing the caller's list in place
			' before keeping it. Example: {"bin", "*obj"} becomes {"*bin", "*obj"}, and an empty
			' entry becomes "*".
			For i As Integer = 0 To value.Count - 1
					If Not value(i).StartsWith("*") Then value(i) = "*" & value(i)
			Next
			m_DirExclude = value
		End Set
	End Property
	<Category("Pair Specific Lists"), _
	Description("A List of Files (wildcards OK) that will not be Copied from the Source to the Target. See Also: DeleteExcluded and UseGlobal"), _
	Editor("DirMirror.StringListCollectionEditor, DirSync, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null", GetType(System.Drawing.Design.UITypeEditor))> _
	   Public Property FileExclude() As List(Of String)
		Get
			If m_FileExclude Is Nothing Then m_FileExclude = New List(Of String)
			Return m_FileExclude
		End Get
		Set(ByVal value As List(Of String))
			' Unlike the directory lists, file entries are stored as given, with no "*" added.
			m_FileExclude = value
		End Set
	End Property
	<Category("Pair Specific Lists"),
	   Description( "A List of Directories (wildcards OK) to be ignored (protected) during any Delete operation on the Target."), _
	   Editor("DirMirror.StringListCollectionEditor, DirSync, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null", GetType(System.Drawing.Design.UITypeEditor))> _
	   Public Property DirIgnore() As List(Of String)
		Get
			If m_DirIgnore Is Nothing Then m_DirIgnore = New List(Of String)
			Return m_DirIgnore
		End Get
		Set(ByVal value As List(Of String))
			' Adds the same "*" prefix as DirExclude.
			For i As Integer = 0 To value.Count - 1
				If Not value(i).StartsWith("*") Then value(i) = "*" & value(i)
			Next
			m_DirIgnore = value
		End Set
	End Property
	<Category("Pair Specific Lists"), _
	   Description("A List of Files (wildcards OK) to be ignored (protected) during any Delete operation on the Target."), _
	   Editor("DirMirror.StringListCollectionEditor, DirSync, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null", GetType(System.Drawing.Design.UITypeEditor))> _
	   Public Property FileIgnore() As List(Of String)
		Get
			If m_FileIgnore Is Nothing Then m_FileIgnore = New List(Of String)
			Return m_FileIgnore
		End Get
		Set(ByVal value As List(Of String))
			m_FileIgnore = value
		End Set
	End Property

	<Category("Global Lists"), _
		   Description("The Global List of Directories (wildcards OK) that will not be Copied from the Source to the Target. See Also: DeleteExcluded and UseGlobal"), _
		   Editor("DirMirror.StringListCollectionEditor, DirSync, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null", GetType(System.Drawing.Design.UITypeEditor)), XmlIgnore()> _
	Public Property GlobalDirExclude() As List(Of String)
		Get
			' Returns the shared FolderPairs list, so every pair shows the same list. ExportAll
			' writes the global lists once, on their own.
			Return FolderPairs.DirExclude
		End Get
		Set(ByVal value As List(Of String))
			' Replacing the list here replaces it for all pairs at once.
			FolderPairs.DirExclude = value
		End Set
	End Property
	<Category("Global Lists"), XmlIgnore(), _
   Description("The Global List of Directories (wildcards OK) to be ignored (protected) during any operation on the Target. See Also: UseGlobal"), _
   Editor("DirMirror.StringListCollectionEditor, DirSync, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null", GetType(System.Drawing.Design.UITypeEditor))> _
	Public Property GlobalDirIgnore() As List(Of String)
		Get
			Return FolderPairs.DirIgnore
		End Get
		Set(ByVal value As List(Of String))
			FolderPairs.DirIgnore = value
		End Set
	End Property
	<Category("Global Lists"), XmlIgnore(), _
	 Description("The Global List of Files (wildcards OK) that will not be Copied from the Source to the Target. See Also: DeleteExcluded and UseGlobal"), _
	 Editor("DirMirror.StringListCollectionEditor, DirSync, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null", GetType(System.Drawing.Design.UITypeEditor))> _
	Public Property GlobalFileExclude() As List(Of String)
		Get
			Return FolderPairs.FileExclude
		End Get
		Set(ByVal value As List(Of String))
			FolderPairs.FileExclude = value
		End Set
	End Property
	<Category("Global Lists"), XmlIgnore(), _
   Description("The Global List of Files (wildcards OK) to be ignored (protected) during any operation on the Target. See Also: UseGlobal"), _
   Editor("DirMirror.StringListCollectionEditor, DirSync, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null", GetType(System.Drawing.Design.UITypeEditor))> _
Public Property GlobalFileIgnore() As List(Of String)
		Get
			Return FolderPairs.FileIgnore
		End Get
		Set(ByVal value As List(Of String))
			' Like the other Global setters, this changes the shared list that Save writes.
			FolderPairs.FileIgnore = value
		End Set
	End Property

End Class

''' <summary>
''' How a newer file in the Target is treated: ask for each, always overwrite it, or never.
''' </summary>
Public Enum OverwriteOption
	Ask
	Always
	Never
End Enum
