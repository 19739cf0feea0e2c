Option Explicit On
Option Strict On
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' All state is Shared, so the class holds one analysis at a time, and each AnalyzePair call
''' replaces the previous lists and settings.
''' </summary>
Public Class Analysis
#Region "Class Variable Declarations"
    Private Shared SrcDir As DirList
    Private Shared TgtDir As DirList
    Private Shared FPair As FolderPair
    Private Shared OverWr As OverwriteOption

    ' Context for this object (copy of flattened list for this instantiation)
    ' These lists contain the situations in the respective lists that are neither excluded nor ignored
    Private Shared SrcDict As Dictionary(Of String, DirectoryItem)
    Private Shared TgtKeys() As String
    Private Shared TgtDict As Dictionary(Of String, DirectoryItem)
    Private Shared SrcKeys() As String

    ' Return the root directories for the two halves of this screen
    Private Shared SrcRoot As DirectoryItem
    Private Shared TgtRoot As DirectoryItem

    ' These are shared variables for local use
    Private Shared DirExcludeList As List(Of String)
    Private Shared FileExcludeList As List(Of String)
    Private Shared DirIgnoreList As List(Of String)
    Private Shared FileIgnoreList As List(Of String)
    Private Shared HasFx As Boolean
    Private Shared HasFIg As Boolean
    Private Shared HasDx As Boolean
    Private Shared HasDIg As Boolean
    Private Shared Etime As ElapTimer
    Friend Shared YesNoStatus As YNStatus
#End Region

    Private Enum FileResult
        Equal
        NotEqual
        Newer
    End Enum
    Friend Enum YNStatus
        Unset
        No
        NoToAll
        Yes
        YesToAll
    End Enum

    Private Shared STimer As ElapTimer

#Region "Shared Utility routines for Analysis"
    Private Shared Function InList(S As String, FList As IList(Of String)) As Boolean
        ' Detects if a file or directory MatchName is included in a particular list designating exclusion or inclusion
        S = S.ToLower
        For Each M As String In FList
            ' Like honours the wildcards *, ? and # and [ ] ranges. Both sides are lowercased, so
            ' matching ignores case. The first matching pattern ends the scan, and an empty list
            ' never matches.
            If S Like M.ToLower Then Return True
        Next
        Return False
    End Function

    Private Shared Function SkipSubDirs(i As Integer, List As IList(Of String), Optional SaveList As List(Of String) = Nothing) As Integer
        ' This skips sub directories of the current entry in the list but saves the subdirectories in case they have been changed in some way
        ' Clearly, this is done when a directory is deleted or is slotted for copying
        With List
            Dim Leader As String = List(i) & Path.DirectorySeparatorChar
            ' Relies on List being sorted with DirNameComparer, so every descendant directly
            ' follows its parent. The separator added to both sides keeps "\A" from claiming
            ' "\AB". Starting at "\A" in {"\A", "\A\B", "\AB"}, the result is 2. Entry i matches
            ' its own leader, so an index in range always advances at least one step, and SaveList
            ' also receives entry i.
            Do While i < .Count AndAlso (.Item(i) & Path.DirectorySeparatorChar).StartsWith(Leader)
                If SaveList IsNot Nothing Then SaveList.Add(.Item(i))
                i += 1
            Loop
            Return i
        End With
    End Function

    Private Shared Sub AddUnique(Dict As Dictionary(Of String, Item), ToAdd As Item)
        ' Method used by analyze to add an item to a keyed list only if it is not already there
        ' Could be that the operation is overkill and a simple add suffices
        If Not Dict.ContainsKey(ToAdd.Key) Then Dict.Add(ToAdd.Key, ToAdd)
    End Sub

    Private Shared Sub AddandMarkSubDirsToList(List As Dictionary(Of String, Item), Dir As DirectoryItem, State As DirectoryItem.DirState)
        ' Method used to add all subdirectories of the current directory to a list
        ' Also marks subdirectories with a state since the parent is in the same state
        ' Recursive operation
        For Each D As DirectoryItem In Dir.Directories
            ' Overwrites whatever state FlagOnlyScan or an earlier pass gave each descendant, so
            ' the whole subtree takes the parent's state.
            D.DirAction = State
            AddUnique(List, D)
            AddandMarkSubDirsToList(List, D, State)
        Next
    End Sub

    Private Shared Sub RefineRetained(RDir As DirectoryItem)
        ' Called from place in code where a directory is to be retained on a target
        ' Allows for processing of includes by marking a Retained directory for Delete if it no includes
        ' and by adding any uninteresting files in a retained directory to the FilesToDelete dictionary
        ' Since the current dir is already in the deletionlist, delete any subdirs not excluded or ignored

        For Each F As FileItem In RDir.Files
            ' Files flagged Ignore or Exclude stay; only unflagged files are deleted.
            If F.FileAction = FileItem.FileState.None Then
                F.FileAction = FileItem.FileState.Delete
                AddUnique(Results.FilesToDelete, F)
            End If
        Next
        For Each D As DirectoryItem In RDir.Directories
            ' An ignored subdirectory, or an excluded one that the pair does not delete, stays as
            ' it is. Otherwise only a subdirectory holding ignored content is kept and refined
            ' further; everything else under the retained directory is deleted.
            If D.DirAction = DirectoryItem.DirState.Ignore OrElse _
                (D.DirAction = DirectoryItem.DirState.Exclude AndAlso Not FPair.DeleteExcluded) Then Continue For
            If D.HasIgnored Then        ' Allows processing of the include option
                D.DirAction = DirectoryItem.DirState.Retain
                AddUnique(Results.DirsRetained, D)
            Else
                D.DirAction = DirectoryItem.DirState.Delete
                AddUnique(Results.DirsToDelete, D)
                ' A deleted subdirectory is not descended, so its own files and subdirectories
                ' receive no state of their own.
                Continue For
            End If
            RefineRetained(D)
        Next
    End Sub

    Private Shared Sub RefineCopy(CDir As DirectoryItem)
        ' Called from place in code where a source directory is to be copied
        ' Allows processing of include or exclude options for current source directory
        ' Checks if target contains current directory.  If not, copy entire source directory to target.
        ' If target does contain current directory, selectively copy stuff in the directory to prevent overwrite
        ' by skipping selected contents

        ' An excluded directory (ScanSrc marks an ignored one Exclude too) is never copied.
        If CDir.DirAction = DirectoryItem.DirState.Exclude Then Return
        If Not (CDir.HasExcluded Or CDir.HasIgnored) Then
            ' This directory and its parents are not already in the target.  Note that if the current directory IS in the dictionary then all
            ' its parents will already have been added.  So this is the only chance to put parents in dictionary.
            ' Also, all subdirs will also be copies without future analysis (first half of If)
            CDir.DirAction = DirectoryItem.DirState.Copy
            AddUnique(Results.DirsToCopy, CDir)
            AddandMarkSubDirsToList(Results.SubDirUpdate, CDir, DirectoryItem.DirState.Copy)
        Else
            ' Copy only those elements that are NOT already present in the target.  Only files and directories in the
            ' current directory will be analyzed further.
            If Not TgtDir.Dict.ContainsKey(CDir.Key) AndAlso CDir.DirAction = DirectoryItem.DirState.None Then
                ' The current source directory is not found in the target, so just ADD those elements that are not excluded

                ' Copy all files that are not excluded to target via FilesToCreate dictionary
                ' Retain parent directories of files to be copied that are not excluded
                ' We avoid making parent directories to excluded files since they should have returned "copy" earlier
                AddUnique(Results.SubDirUpdate, CDir)        ' Allow parent to be created for files, if necessary.
                For Each F As FileItem In CDir.Files
                    If F.FileAction = FileItem.FileState.None Then
                        F.FileAction = FileItem.FileState.Copy
                        Results.FilesToCreate.Add(F.Key, F) ' Context could already have loaded file into FilesToCreate (lost Copy dir)
                    End If
                    ' files with action state of EXCLUDED are not copied
                Next
                For Each D As DirectoryItem In CDir.Directories
                    RefineCopy(D)
                    ' Note that subdirectories with subdirectories must be checked in complete consideration even though PARENT is marked for Copy
                    ' e.g., FolderA(Untouched) contains FolderAA(copy) which contains FolderAAA(exclude) and FolderAAB(ignore) 
                    '       FolderAAA(Exclude) has one child FolderAAAA(None)
                Next
            End If
        End If
    End Sub
#End Region

#Region "Major Analysis Operations"
    Private Shared Sub Initialize(p_SrcDir As DirList, p_TgtDir As DirList, p_FPair As FolderPair)
        ' Being run against the initial Master lists---copy of both src and targ within context
        SrcDir = p_SrcDir
        TgtDir = p_TgtDir
        FPair = p_FPair
        Results.ResetLists()

        ' Create the lists used to decide and flag files and directories
        ' Uses data preset when setting up the current folder pair but shared to all similar active screens in application
        DirExcludeList = New List(Of String)
        FileExcludeList = New List(Of String)
        If FPair.UseGlobalExcludes Then
            DirExcludeList.AddRange(FolderPairs.DirExclude)
            FileExcludeList.AddRange(FolderPairs.FileExclude)
        End If
        DirExcludeList.AddRange(FPair.DirExclude)
        FileExcludeList.AddRange(FPair.FileExclude)

        DirIgnoreList = New List(Of String)
        FileIgnoreList = New List(Of String)
        If FPair.UseGlobalIgnores Then
            DirIgnoreList.AddRange(FolderPairs.DirIgnore)
            FileIgnoreList.AddRange(FolderPairs.FileIgnore)
        End If
        DirIgnoreList.AddRange(FPair.DirIgnore)
        FileIgnoreList.AddRange(FPair.FileIgnore)

        ' Patterns are lowercased once here so InList can compare them against lowercased names.
        For Each AL As List(Of String) In New List(Of String)() {DirExcludeList, DirIgnoreList, FileExcludeList, FileIgnoreList}
            For i As Integer = 0 To AL.Count - 1
                AL(i) = AL(i).ToLower
            Next
        Next
        ' These flags let FlagOnlyScan skip matching for empty lists, and AnalyzePair skips
        ' HandleOptions when all four are false.
        HasFx = FileExcludeList.Count > 0
        HasFIg = FileIgnoreList.Count > 0
        HasDx = DirExcludeList.Count > 0
        HasDIg = DirIgnoreList.Count > 0

        ' Load this variable for easy reference
        OverWr = FPair.Overwrite
        ' Ask starts as Unset so the first newer target prompts. Any other OverwriteOption value
        ' leaves YesNoStatus as the previous run left it.
        If OverWr = OverwriteOption.Ask Then
            YesNoStatus = YNStatus.Unset
        ElseIf OverWr = OverwriteOption.Always Then
            YesNoStatus = YNStatus.YesToAll
        ElseIf OverWr = OverwriteOption.Never Then
            YesNoStatus = YNStatus.NoToAll
        End If
        Etime = Nothing

        ' Create copies of master lists that we can adjust in the process of maniuplating contents
        SrcDict = New Dictionary(Of String, DirectoryItem)(SrcDir.Dict)
        TgtDict = New Dictionary(Of String, DirectoryItem)(TgtDir.Dict)

        ' Set the trees up to receive the analysis
        SrcRoot = SrcDir.Dict(Path.DirectorySeparatorChar)
        DirectoryItem.ResetState(SrcRoot)
        TgtRoot = TgtDir.Dict(Path.DirectorySeparatorChar)
        DirectoryItem.ResetState(TgtRoot)
    End Sub

    Public Shared Sub AnalyzePair(p_SrcDir As DirList, p_TgtDir As DirList, p_FPair As FolderPair)
        ' Source and Target dirs are passed into the system by calling synchronization routine
        ' Function code uses source dir info to modify target dir and files (but never source dir)
        Dim SDir As DirectoryItem
        Dim Key As String
        Dim TgtFi As FileItem
        Dim SrcFi As FileItem

        Initialize(p_SrcDir, p_TgtDir, p_FPair)
        If HasFIg OrElse HasFx OrElse HasDx OrElse HasDIg Then
            ' Added logic to handle excludes issue
            ' First, take care of all filters operations (excludes and ignores).
            Etime = New ElapTimer("AnalyzePair:Handling Options", True)
            HandleOptions()
            Etime.TimerStop()
            MyLog.WriteLine(Etime.ToString)
        End If

        ' Next, take care of the middle of the road
        Etime = New ElapTimer("AnalyzePair:Analyze Dirs", True)
        ' Sorting puts each parent before its descendants, which SkipSubDirs depends on.
        SrcKeys = Globals.KeyArray(SrcDict.Keys)
        Array.Sort(SrcKeys, New DirNameComparer)
        Dim i As Integer = 0
        Do While i < SrcKeys.Length
            Key = SrcKeys(i)
            SDir = SrcDir(Key)
            ' A matched key is removed from TgtDict, so after this loop TgtDict holds only
            ' directories that exist on the target alone.
            If TgtDict.ContainsKey(Key) Then
                SDir.DirAction = DirectoryItem.DirState.None
                Results.DirsUnchanged.Add(Key, TgtDict(Key))
                TgtDict.Remove(Key)
                i += 1
            Else        ' The current source directory is not yet present in the target
                RefineCopy(SDir)     ' Figures out (un)changed stuff, first level of directories to copy, and exclusions
                ' RefineCopy has already settled this directory's whole subtree, so its
                ' descendants are skipped here rather than matched one by one.
                i = SkipSubDirs(i, SrcKeys)
            End If
        Loop

        ' IF there is more left in the destination directory then the (non-excluded and/or non-ignored) directories need analysis
        If TgtDict.Count > 0 Then
            TgtKeys = Globals.KeyArray(TgtDict.Keys)
            Array.Sort(TgtKeys, New DirNameComparer)
            i = 0
            Do While i < TgtKeys.Length
                Key = TgtKeys(i)
                If TgtDict(Key).HasIgnored OrElse TgtDict(Key).HasExcluded Then
                    ' Adjust target state but keep it there and (possibly) clean out the stuff not ignored or excluded
                    TgtDict(Key).DirAction = DirectoryItem.DirState.Retain
                    AddUnique(Results.DirsRetained, TgtDict(Key))
                    RefineRetained(TgtDict(Key))
                    ' A retained or deleted directory is handled as a unit here, so its
                    ' descendants are skipped.
                    i = SkipSubDirs(i, TgtKeys)
                Else
                    TgtDict(Key).DirAction = DirectoryItem.DirState.Delete
                    AddUnique(Results.DirsToDelete, TgtDict(Key))
                    i = SkipSubDirs(i, TgtKeys)
                End If
            Loop
        End If
        Etime.TimerStop()
        MyLog.WriteLine(Etime.ToString)

        ' Finally, analyze all remaining files in the unchanged directories
        Dim TgtFiLookUp As Dictionary(Of String, FileItem)
        Dim FKey As String
        Etime = New ElapTimer("AnalyzePair:Analyze Files", True)
        ' Only directories present on both sides reach the file comparison; files under copied,
        ' deleted or retained directories were settled above.
        For Each Dir As String In Results.DirsUnchanged.Keys
            ' Create the dictionaries for the target and source directories
            SDir = SrcDir(Dir)
            TgtFiLookUp = MakeFileLookup(TgtDir(Dir))

            ' Compare every src file with a like file in the destination
            For Each SrcFi In SDir.Files
                FKey = SrcFi.Key
                ' SrcFi adjustment will be made through this reference so DO NOT get accidents here
                If TgtFiLookUp.ContainsKey(FKey) Then             ' File found in both directories
                    TgtFi = TgtFiLookUp(FKey)                     ' Get target copy
                    TgtFiLookUp.Remove(FKey)                      ' And remove from target copy

                    ' Any state already set on either side keeps the pair out of every result
                    ' list. The target entry was just removed from the lookup, so it is not
                    ' deleted below either.
                    If TgtFi.FileAction <> FileItem.FileState.None OrElse SrcFi.FileAction <> FileItem.FileState.None Then
                        ' Nothing else must be done with Ignored file!  Could stick with Attribute variable
                        Continue For
                    Else
                        ' No need to process files already tagged for skipping.  Leftover operations loses this data!!

                        Select Case FilesEqual(SrcFi, TgtFi)
                            Case FileResult.Equal
                                Results.FilesUnchanged.Add(FKey, SrcFi)

                            Case FileResult.Newer
                                ' File must be analyzed with the YesNoSttatus.
                                If HandleNewer(SrcFi, TgtFi) = FileItem.FileState.Overwrite Then
                                    Results.FilesToOverWrite.Add(FKey, SrcFi)
                                    SrcFi.FileAction = FileItem.FileState.Overwrite
                                Else
                                    Results.FilesSkipped.Add(FKey, SrcFi)
                                    SrcFi.FileAction = FileItem.FileState.Skip
                                End If

                            ' NotEqual means the target is not later than the source, or the times
                            ' match but the length or the compared attributes differ. The source
                            ' replaces the target without asking.
                            Case Else
                                ' If its not EQUAL and NOT NEWER It must be OLDER
                                SrcFi.FileAction = FileItem.FileState.Overwrite
                                Results.FilesToOverWrite.Add(FKey, SrcFi)
                        End Select

                    End If
                ElseIf SrcFi.FileAction = FileItem.FileState.None Then
                    SrcFi.FileAction = FileItem.FileState.Copy
                    Results.FilesToCreate.Add(FKey, SrcFi)
                End If

                ' Do the following on every loop to avoid losing copy all or deny all status
                If YesNoStatus = YNStatus.No OrElse YesNoStatus = YNStatus.Yes Then
                    YesNoStatus = YNStatus.Unset
                End If
            Next

            ' Analyze what remains of the target directory---the stuff that is not in the source
            For Each Key In TgtFiLookUp.Keys
                TgtFi = TgtFiLookUp(Key)
                ' Target-only files flagged Ignore or Exclude stay in place; only unflagged files
                ' are deleted.
                If TgtFi.FileAction = FileItem.FileState.None Then
                    ' Mark file for delete, but otherwise keep it.
                    TgtFi.FileAction = FileItem.FileState.Delete
                    Results.FilesToDelete.Add(Key, TgtFi)
                End If
            Next
        Next
        Etime.TimerStop()
        MyLog.WriteLine(Etime.ToString)
    End Sub

    Private Shared Function MakeFileLookup(Dir As DirectoryItem) As Dictionary(Of String, FileItem)
        ' Take a directory object and create a dictionary list of files in the directory keyed
        ' by relative file name
        Dim FiDict = New Dictionary(Of String, FileItem)
        For Each FI As FileItem In Dir.Files
            FiDict.Add(FI.Key, FI)
        Next
        Return FiDict
    End Function

    Private Shared Function FilesEqual(SrcFi As FileItem, TgtFi As FileItem) As FileResult
        ' True = Files equal, False = Files not Equal and taking action against the target may be necessary

        Dim TimeEqual As Boolean
        Dim Result As FileResult = FileResult.NotEqual
        If SrcDir.IsNTFS AndAlso TgtDir.IsNTFS Then
            TimeEqual = SrcFi.LastWriteTimeUTC = TgtFi.LastWriteTimeUTC
        Else
            ' Off NTFS, write times only need to agree within 2 seconds, the resolution FAT keeps.
            ' For example, 10:00:01 and 10:00:03 count as equal.
            TimeEqual = Math.Abs(DateDiff(DateInterval.Second, SrcFi.LastWriteTimeUTC, TgtFi.LastWriteTimeUTC)) <= 2
        End If
        If TimeEqual AndAlso SrcFi.Length = TgtFi.Length AndAlso AttrMatch(SrcFi, TgtFi) Then
            Result = FileResult.Equal
        ElseIf SrcFi.LastWriteTimeUTC < TgtFi.LastWriteTimeUTC Then
            Result = FileResult.Newer
        End If
        Return Result
    End Function

    Private Shared Function AttrMatch(F1 As FileItem, F2 As FileItem) As Boolean
        ' Used in FilesEqual to determine if the subset of attributes is the same in both files.
        Dim A As FileAttributes
        Static SubSet As FileAttributes = FileAttributes.ReadOnly Or FileAttributes.Hidden Or _
                                        FileAttributes.System Or FileAttributes.Encrypted
        A = CType(F1.Attributes Xor F2.Attributes, FileAttributes)
        If A = 0 Then
            Return True
        End If
        ' Only ReadOnly, Hidden, System and Encrypted count. A difference in Archive alone leaves
        ' A at zero here, and the files match.
        A = A And SubSet
        If A <> 0 Then
            Return False
        End If
        Return True
    End Function

    Private Shared Function HandleNewer(SrcFi As FileItem, TgtFi As FileItem) As FileItem.FileState
        ' Called when a case of Target file is newer than the source is identified
        ' Asks if overwrite should proceed and sets the individual file state accordingly
        ' Can pass files tagged as skipped as they should never get here

        Dim Result As FileItem.FileState
        If YesNoStatus = YNStatus.Unset Then
            Dim AskFrm As New frmAskForOverwrite()
            With AskFrm
                .laSrcFile.Text = SrcFi.FullName
                .laTgtFile.Text = TgtFi.FullName
                .laSrcModified.Text = CStr(SrcFi.LastWriteTime)
                .laTgtModified.Text = CStr(TgtFi.LastWriteTime)
                .ShowDialog()    ' Does not return until the user selects YES/NO or timeout.

                YesNoStatus = .Response
                .Dispose()
            End With
        End If

        ' Any response other than Yes or YesToAll skips the file. Source and target are given the
        ' same state.
        If YesNoStatus = YNStatus.Yes OrElse YesNoStatus = YNStatus.YesToAll Then
            Result = FileItem.FileState.Overwrite
        Else
            Result = FileItem.FileState.Skip
        End If
        SrcFi.FileAction = Result
        TgtFi.FileAction = Result
        Return Result
    End Function

    Friend Shared Sub PrintTree(Dict As Dictionary(Of String, DirectoryItem))
        ' Prints out the directory tree from every non-excluded or non-ignored directory (both src and targ) as a check
        ' Allows user to visualize the underlying flattened lists that describe the process in analysis

        Dim OutFile As String
        ' A null or empty dictionary writes nothing and shows no dialog.
        If Dict Is Nothing OrElse Dict.Count < 1 Then Exit Sub
        Dim DInfo As DirectoryItem = Dict.Item(Path.DirectorySeparatorChar)
        Dim Startdir As String = DInfo.FullName

        ' Prompt the user to supply a path and file name for the tree view
        Dim Ofd As New SaveFileDialog
        With Ofd
            .AddExtension = True
            .CheckPathExists = True
            .DefaultExt = "txt"
            .InitialDirectory = Startdir
            .RestoreDirectory = True
            .OverwritePrompt = True
            .ValidateNames = True
            .Title = "Name file to Receive Tree view"
            If .ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If
            OutFile = .FileName
            Dim SW As New StreamWriter(.FileName)
            .Dispose()
            WriteTree(SW, DInfo, 0)
            SW.Close()
            ' Opens the report with the program registered for its extension.
            OpenDocument(OutFile)
        End With
    End Sub

    Private Shared Sub WriteTree(SW As StreamWriter, Dir As DirectoryItem, TLev As Integer)
        ' Called only by PrintTree routine
        ' Writes out the stream in a form that allows visualization of the tree structures for analysis

        Dim i As Integer
        Dim J As Integer
        Dim Sp As New System.Text.StringBuilder(128)
        ' Each level adds one "|---"; a directory at TLev 2 is written as "|---|---Name --
        ' (Copy)".
        If TLev > 0 Then
            For J = 1 To TLev
                Sp.Append("|---")
            Next J
            SW.Write(Sp.ToString & Dir.Name)
        Else
            SW.Write(Dir.FullName)
        End If
        With SW
            .Write(" -- (")
            .Write(Dir.DirAction.ToString)
            If Dir.HasIgnored Then .Write(", HasIgnore")
            If Dir.HasExcluded Then .Write(", HasExclude")
            .WriteLine(")")

            For Each F As FileItem In Dir.Files
                ' Files with state None are left out, so only flagged or decided files appear.
                If F.FileAction <> FileItem.FileState.None Then
                    For i = 0 To TLev
                        .Write("|   ")
                    Next i
                    .Write(" >>")
                    .Write(F.Name)
                    .Write(" -- (")
                    .Write((F.FileAction).ToString)
                    .WriteLine(")")
                End If
            Next

        End With
        For Each D As DirectoryItem In Dir.Directories
            WriteTree(SW, D, TLev + 1)
        Next
    End Sub

    Friend Shared Sub ShowState(SW As StreamWriter, OpDone As Boolean)
        ' Write the current state out for every list in the most informative form and order
        ShowList(SW, "DirsToCopy", Results.DirsToCopy)
        If OpDone Then ShowList(SW, "DirsCopied", Results.DirsCreated)
        ShowList(SW, "DirsToDelete", Results.DirsToDelete)
        If OpDone Then ShowList(SW, "DirsDeleted", Results.DirsDeleted)
        ShowList(SW, "DirExcluded", Results.DirsExcluded)
        ShowList(SW, "DirIgnored", Results.DirsIgnored)
        ShowList(SW, "DirRetained", Results.DirsRetained)
        ShowList(SW, "DirsUnchanged", Results.DirsUnchanged)
        ShowList(SW, "DirsSkipped", Results.DirsSkipped)
        ShowList(SW, "SubDirUpdate", Results.SubDirUpdate)

        ShowList(SW, "FilesToCreate", Results.FilesToCreate)
        If OpDone Then ShowList(SW, "FilesCreated", Results.FilesCreated)
        ShowList(SW, "FilesToOverWrite", Results.FilesToOverWrite)
        If OpDone Then
            ' Detect and save all of the file attributes prior to overwriting in the target
            Dim S As String
            ' Attributes are read from the file currently at FullName before the list is written.
            For Each S In Globals.KeyArray(Results.FilesOverWritten.Keys)
                ' Data usually exists in Results.FilesOverWritten!!
                Results.FilesOverWritten(S).Attributes = CType(New FileInfo(Results.FilesOverWritten(S).FullName).Attributes, FileAttribute)
            Next
            ShowList(SW, "FilesOverwritten", Results.FilesOverWritten)
        End If

        ShowList(SW, "FilesToDelete", Results.FilesToDelete)
        If OpDone Then ShowList(SW, "FilesDeleted", Results.FilesDeleted)
        SW.WriteLine("")
        ' Only the count of unchanged files is written, not their names.
        SW.WriteLine("FilesUnchanged -- (" & CStr(Results.FilesUnchanged.Count) & ")")
        ShowList(SW, "FilesExcluded", Results.FilesExcluded)
        ShowList(SW, "FilesIgnored", Results.FilesIgnored)
        ShowList(SW, "FilesSkipped", Results.FilesSkipped)
    End Sub

    Friend Shared Sub ShowList(SW As StreamWriter, Title As String, DList As Dictionary(Of String, Item))
        ' Open the designated stream and write out the various components of the lists.
        ' Accumulates in the form of a stream

        SW.WriteLine("")
        SW.WriteLine(Title & " -- (" & CStr(DList.Count) & ")")
        Dim S As String
        Dim Sb As System.Text.StringBuilder
        Dim Dr As DirectoryItem
        Dim Fi As FileItem

        For Each S In DList.Keys
            Sb = New System.Text.StringBuilder(" -- (", 128)
            ' Any entry that is not a DirectoryItem is cast to FileItem, and attributes print as
            ' WinAPI.FILE_ATTRIBUTE names.
            If TypeOf DList(S) Is DirectoryItem Then
                Dr = CType(DList(S), DirectoryItem)
                Sb.Append(Dr.DirAction.ToString)
                Sb.Append(", HasIgnore = " & CStr(Dr.HasIgnored))
                Sb.Append(", HasExclude = " & CStr(Dr.HasExcluded))
                Sb.Append(", " & CType(Dr.Attributes, WinAPI.FILE_ATTRIBUTE).ToString)
            Else
                Fi = CType(DList(S), FileItem)
                Sb.Append(Fi.FileAction.ToString)
                Sb.Append(", " & CType(Fi.Attributes, WinAPI.FILE_ATTRIBUTE).ToString)
            End If
            Sb.Append(")")
            SW.WriteLine(ControlChars.Tab & DList(S).FullName & Sb.ToString)
        Next
    End Sub
#End Region

#Region "Alternate means of evaluating directory target selection and removing subdirectories from list"
    Private Shared Sub HandleOptions()
        ' This routine sets exclude and ignore states in both source and target, and trims out entries that are subdirectories of an immediate higher state
        ' This is an error to next stage of processing.

        ' Flag ops for Source and Target
        STimer = New ElapTimer("Source FlagScan", True)
        ' Flags must be set before the scans read them. The source is flagged and scanned before
        ' the target.
        FlagOnlyScan(SrcRoot)
        STimer.TimerStop()
        MyLog.WriteLine(STimer.ToString)

        ScanSrc(SrcRoot)
        STimer = New ElapTimer("Target FlagScan", True)
        FlagOnlyScan(TgtRoot)
        STimer.TimerStop()
        MyLog.WriteLine(STimer.ToString)

        ScanTgt(TgtRoot)

        ' Clean out sub directories
        Dim ODicts() As Dictionary(Of String, Item) = {Results.DirsIgnored, Results.DirsExcluded, _
                                        Results.DirsToDelete, Results.DirsRetained}
        ' Keys placed in these result lists leave the working dictionaries, so the main pass never
        ' revisits them.
        For Each D As Dictionary(Of String, Item) In ODicts
            For Each S As String In D.Keys
                SrcDict.Remove(S)
                TgtDict.Remove(S)
            Next
        Next
        ' Last step. Clean out subdirectories of Ignored, Excluded, or ToDelete directories
        ODicts = {Results.DirsIgnored, Results.DirsExcluded, Results.DirsToDelete}
        For Each D As Dictionary(Of String, Item) In ODicts
            ' Keys are copied to a sorted array because entries are removed from D during the
            ' walk. Only the topmost directory of each subtree remains, and DirsRetained is not
            ' pruned.
            Dim S() As String = Globals.KeyArray(D.Keys)
            Array.Sort(S, New DirNameComparer)
            Dim i As Integer = 0
            Do While i < S.Length
                Dim Leader As String = S(i) & Path.DirectorySeparatorChar
                i += 1
                Do While i < S.Length AndAlso (S(i) & Path.DirectorySeparatorChar).StartsWith(Leader)
                    D.Remove(S(i))
                    i += 1
                Loop
            Loop
        Next
    End Sub

    Private Shared Sub ScanSrc(DirItem As DirectoryItem)
        ' Scan the source directory object to find and trim out any excludes and define parent or child excludes

        ' Loop through all files looking for matching name
        For Each Fi As FileItem In DirItem.Files
            ' On the source side an ignored file is treated like an excluded one and listed in
            ' FilesExcluded.
            If Fi.FileAction = FileItem.FileState.Ignore OrElse Fi.FileAction = FileItem.FileState.Exclude Then
                AddUnique(Results.FilesExcluded, Fi)
            End If
        Next

        ' Loop through all dirs looking for matching name
        For Each Di As DirectoryItem In DirItem.Directories
            ' An ignored source directory is turned into Exclude; its subtree is marked Exclude
            ' and is not scanned further.
            If Di.DirAction = DirectoryItem.DirState.Ignore Or Di.DirAction = DirectoryItem.DirState.Exclude Then
                ' Mark this as excluded and pass down in tree to mark all dirs therein as excluded
                Di.DirAction = DirectoryItem.DirState.Exclude
                AddUnique(Results.DirsExcluded, Di)
                AddandMarkSubDirsToList(Results.DirsExcluded, Di, DirectoryItem.DirState.Exclude)
            Else
                ScanSrc(Di)     ' Descend the tree to find further excludes
            End If
        Next
    End Sub

    Private Shared Sub ScanTgt(DirItem As DirectoryItem)
        ' First, refine the ignores by putting in dirs to delete if target directory has excluded component
        For Each Fi As FileItem In DirItem.Files
            If Fi.FileAction = FileItem.FileState.Ignore Then
                ' Leave file alone but add to Ignore list to satisfy FileFlow()
                AddUnique(Results.FilesIgnored, Fi)

            ElseIf Fi.FileAction = FileItem.FileState.Exclude AndAlso FPair.DeleteExcluded _
                Then ' The current directory must not be copied over on itself; Delete this file
                AddUnique(Results.FilesToDelete, Fi)

            End If
        Next

        ' Loop through all dirs looking for matching name
        For Each Di As DirectoryItem In DirItem.Directories
            If Di.DirAction = DirectoryItem.DirState.Ignore Then
                ' Mark this as retained and pass down in tree to mark all dirs therein as retained
                AddUnique(Results.DirsIgnored, Di)
                AddandMarkSubDirsToList(Results.DirsIgnored, Di, DirectoryItem.DirState.Ignore)

            ElseIf Di.DirAction = DirectoryItem.DirState.Exclude Then
                ' Without DeleteExcluded the excluded directory is kept. With it, a directory
                ' holding ignored content is retained and cleaned, and otherwise the whole subtree
                ' is deleted.
                If Not FPair.DeleteExcluded Then
                    AddUnique(Results.DirsExcluded, Di)
                    AddandMarkSubDirsToList(Results.DirsExcluded, Di, DirectoryItem.DirState.Exclude)

                ElseIf Di.HasIgnored Then
                    Di.DirAction = DirectoryItem.DirState.Retain
                    AddUnique(Results.DirsRetained, Di)
                    RefineRetained(Di)
                Else
                    AddUnique(Results.DirsToDelete, Di)
                    AddandMarkSubDirsToList(Results.DirsToDelete, Di, DirectoryItem.DirState.Exclude)
                End If

            Else    ' Set the Default
                ' Any state other than Ignore or Exclude is reset to None before descending.
                Di.DirAction = DirectoryItem.DirState.None
                ScanTgt(Di)
            End If
        Next
    End Sub

    Private Shared Sub FlagOnlyScan(DirItem As DirectoryItem)
        ' MUST DO an initialization before calling this routine each time a directory is walked.

        For Each Fi As FileItem In DirItem.Files
            ' Ignore wins over exclude when a file matches both lists.
            If HasFIg AndAlso InList(Fi.MatchName, FileIgnoreList) Then
                Fi.FileAction = FileItem.FileState.Ignore
            ElseIf HasFx AndAlso InList(Fi.MatchName, FileExcludeList) Then
                Fi.FileAction = FileItem.FileState.Exclude
            End If
        Next

        For Each Dr As DirectoryItem In DirItem.Directories
            ' An ignored directory is not descended, so nothing below it gets flagged. An excluded
            ' one is descended, so deeper ignore patterns still apply.
            If HasDIg AndAlso InList(Dr.MatchName, DirIgnoreList) Then
                Dr.DirAction = DirectoryItem.DirState.Ignore
            Else
                If HasDx AndAlso InList(Dr.MatchName, DirExcludeList) Then
                    Dr.DirAction = DirectoryItem.DirState.Exclude
                End If
                FlagOnlyScan(Dr)
            End If
        Next
    End Sub

#End Region

End Class
