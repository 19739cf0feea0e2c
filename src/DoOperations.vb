''' <summary>
''' Applies a plan already held in the shared Results object to a target directory tree, and records
''' the outcome of each item in Results. Execute runs fixed phases: delete directories, copy
''' directories, delete files, create files, overwrite files, then copy directory times and
''' attributes, then SetAdvanced. Each planned item is added to a done or a skipped dictionary under
''' its relative key. A cancelled shell dialog jumps straight to the time update, so that pass and
''' SetAdvanced still run. SetAdvanced rebuilds compression and encryption on the target by writing
''' Compact and Cipher commands to a batch file and running it.
''' </summary>
Public Class DoOperations
    ''' <summary>
    ''' Execute creates a new timer on each call, then stops it and logs it at the end of the run.
    ''' </summary>
    Public Shared ProcessTime As ElapTimer

    ''' <summary>
    ''' Resets a target file's attributes to Normal so a read-only, hidden or system flag cannot
    ''' block the delete or overwrite that follows. A missing file returns True so the caller still
    ''' tries the operation. A failure is logged and returns False, and the callers record that as a
    ''' skip.
    ''' </summary>
    Private Shared Function ClearFileAttr(ByVal FileName As String) As Boolean

        If Not IO.File.Exists(FileName) Then Return True

        Try
            Dim FI As New IO.FileInfo(FileName)
            FI.Attributes = IO.FileAttributes.Normal
        Catch ex As Exception
            MyLog.WriteLine("Error Clearing Attributes of: " & FileName & " -- " & ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Clears attributes on a directory, on every file in it and, recursively, on every
    ''' subdirectory, so the recycle-bin delete is not refused part way through. It returns False if
    ''' any single item failed, and Execute then skips the whole directory.
    ''' </summary>
    Private Shared Function ClearAllAttr(ByVal DI As IO.DirectoryInfo) As Boolean
        Dim Result As Boolean = ClearDirAttr(DI)
        For Each F As IO.FileInfo In DI.GetFiles
            Try
                F.Attributes = IO.FileAttributes.Normal
            Catch ex As Exception
                MyLog.WriteLine("Error Clearing Attributes of: " & F.FullName & " -- " & ex.Message)
                Result = False
            End Try

        Next

        For Each D As IO.DirectoryInfo In DI.GetDirectories
            ' The recursive call comes before And, and VB's And does not short-circuit, so every
            ' subdirectory is still cleared after an earlier failure and the False is simply
            ' carried along.
            Result = ClearAllAttr(D) And Result
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Works like ClearFileAttr but on the directory entry itself; a missing directory counts as
    ''' success.
    ''' </summary>
    Private Shared Function ClearDirAttr(ByVal DI As IO.DirectoryInfo) As Boolean
        If Not DI.Exists Then Return True

        Try
            DI.Attributes = IO.FileAttributes.Normal
            Return True
        Catch ex As Exception
            MyLog.WriteLine("Error Clearing Attributes of: " & DI.FullName & " -- " & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Keys in the Results dictionaries are relative paths, appended directly to SrcDir.FullName or
    ''' TgtDir.FullName with no separator inserted. Directory deletes run before any copy, and file
    ''' deletes run before file creation.
    ''' </summary>
    Public Shared Sub Execute(ByVal SrcDir As DirList, ByVal TgtDir As DirList, ByVal ReportProgress As ProgressReport)
        ProcessTime = New ElapTimer("Processing " & ActiveFP.Name, True)
        'delete directories
        For Each I As String In Results.DirsToDelete.Keys
            Dim FP As String = TgtDir.FullName & I
            ReportProgress("Deleting Dir: " & FP, I, Results.DirsToDelete)
            Dim DI As New IO.DirectoryInfo(FP)
            If ClearAllAttr(DI) Then
                Try
                    ' ThrowException makes cancelling the recycle-bin dialog raise
                    ' OperationCanceledException, which is caught below and ends all remaining
                    ' phases.
                    My.Computer.FileSystem.DeleteDirectory(FP, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.ThrowException)
                    Results.DirsDeleted.Add(I, Results.DirsToDelete(I))
                Catch Ex As OperationCanceledException
                    Results.DirsSkipped.Add(Results.DirsToDelete(I).Key, Results.DirsToDelete(I))
                    ReportProgress("Error: Directory Delete: User Cancelled " & FP & " and remaining.", I, Results.DirsToDelete)
                    ' A cancel skips every later phase, but the jump still reaches the directory
                    ' time update and SetAdvanced.
                    GoTo UpdateSubDirs
                Catch ex As Exception
                    Results.DirsSkipped.Add(Results.DirsToDelete(I).Key, Results.DirsToDelete(I))
                    ReportProgress("Error:Directory Delete: " & ex.GetType.ToString & " -- " & FP, I, Results.DirsToDelete)
                End Try
            Else
                Results.DirsSkipped.Add(Results.DirsToDelete(I).Key, Results.DirsToDelete(I))
            End If
        Next
        For Each I As String In Results.DirsToCopy.Keys
            Dim DI As DirectoryItem = SrcDir(I)
            Dim FP As String = TgtDir.FullName & I
            Try
                ReportProgress("Copying Dir: " & FP, I, Results.DirsToCopy)
                ' CopyDirectory is called without overwrite and copies the whole subtree. When
                ' only some files fail, it raises an IOException whose Data maps each failed
                ' source path to a message, and that case is handled below.
                My.Computer.FileSystem.CopyDirectory(DI.FullName, FP)
                Results.DirsCreated.Add(I, DI)

                ' The directory is queued for the time and attribute pass, since the copy gives
                ' the new directory fresh times.
                Results.SubDirUpdate.Add(I, DI)
            Catch ex As OperationCanceledException
                ReportProgress("Error: Directory Copy: User Cancelled " & FP & " and remaining.", I, Results.DirsToCopy)
                Results.DirsSkipped.Add(I, DI)
                GoTo UpdateSubDirs
            Catch ex As Exception
                ' An IOException with Data entries means the directory was copied except for the
                ' listed files. Only those files are marked skipped, and the directory still
                ' counts as created and is still queued for the time update.
                If TypeOf ex Is IO.IOException AndAlso ex.Data.Count > 0 Then
                    For Each DE As DictionaryEntry In ex.Data
                        Dim FI As FileItem = SrcDir.GetFileItem(CStr(DE.Key))
                        Dim FileKey As String = SrcDir.SubDirKey(FI)
                        Results.FilesSkipped.Add(FileKey, FI)
                        Dim S As String = DirectCast(DE.Value, String).Substring(0, DirectCast(DE.Value, String).Length - 2)  ' remove the last 2 characters of the message for outstanding bug in .Net framework  
                        ReportProgress("Error: Dir Copy - " & FI.FullName & " -- " & S, FileKey, Results.FilesSkipped)

                    Next
                    Results.DirsCreated.Add(I, DI)
                    Results.SubDirUpdate.Add(I, DI)
                Else
                    ' Any other failure skips the whole directory, and it is not queued for the
                    ' time update.
                    ReportProgress("Error: Directory Copy:" & ex.GetType.Name & " " & ex.Message & " " & DI.FullName & " --> " & FP, I, Results.DirsToCopy)
                    Results.DirsSkipped.Add(I, DI)
                End If
            End Try
        Next
        'delete files
        For Each I As String In Results.FilesToDelete.Keys
            Dim FP As String = TgtDir.FullName & I
            ReportProgress("Delete File: " & FP, I, Results.FilesToDelete)
            ' Attributes are cleared first; if that fails, the file is skipped without trying the
            ' delete.
            If ClearFileAttr(FP) Then
                Try
                    ' With no cancel option given, cancelling the dialog throws
                    ' OperationCanceledException, which is caught below.
                    FileIO.FileSystem.DeleteFile(FP, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                    Results.FilesDeleted.Add(I, Results.FilesToDelete(I))
                Catch ex As OperationCanceledException
                    Results.FilesSkipped.Add(I, Results.FilesToDelete(I))
                    ReportProgress("Error: File Delete: User Cancelled " & FP & " and remaining.", I, Results.FilesToDelete)
                    GoTo UpdateSubDirs
                Catch ex As Exception
                    Results.FilesSkipped.Add(I, Results.FilesToDelete(I))
                    ReportProgress("Error:File Delete: " & ex.GetType.ToString & " -- " & FP, I, Results.FilesToDelete)
                End Try
            Else
                Results.FilesSkipped.Add(I, Results.FilesToDelete(I))
            End If
        Next

        'create any files
        For Each I As String In Results.FilesToCreate.Keys
            ' The source path is built from the same relative key as the target path.
            Dim SFP As String = SrcDir.FullName & I
            Dim FP As String = TgtDir.FullName & I
            ReportProgress("Copy File: " & SFP, I, Results.FilesToCreate)
            Try
                ' Overwrite is False, so a file already present at the target makes the copy
                ' throw, and the item is recorded as skipped rather than replaced.
                My.Computer.FileSystem.CopyFile(SFP, FP, False)
                Results.FilesCreated.Add(I, Results.FilesToCreate(I))
            Catch ex As OperationCanceledException
                Results.FilesSkipped.Add(I, Results.FilesToCreate(I))
                ReportProgress("Error: File Copy: User Cancelled " & FP & " and remaining.", I, Results.FilesToCreate)
                GoTo UpdateSubDirs
            Catch ex As Exception
                Results.FilesSkipped.Add(I, Results.FilesToCreate(I))
                ReportProgress("Error:File Copy: " & SFP & " " & ex.GetType.ToString, I, Results.FilesToCreate)
            End Try
        Next

        'Overwrite any files
        For Each I As String In Results.FilesToOverWrite.Keys
            Dim SFP As String = SrcDir.FullName & I
            Dim FP As String = TgtDir.FullName & I
            ReportProgress("Overwrite File: " & FP, I, Results.FilesToOverWrite)
            ' Clearing attributes first lets a read-only target be replaced; a failure skips the
            ' file.
            If ClearFileAttr(FP) Then
                Try
                    My.Computer.FileSystem.CopyFile(SFP, FP, True)
                    Results.FilesOverWritten.Add(I, Results.FilesToOverWrite(I))
                Catch ex As OperationCanceledException
                    Results.FilesSkipped.Add(I, Results.FilesToOverWrite(I))
                    ReportProgress("Error: File Copy: User Cancelled " & FP & " and remaining.", I, Results.FilesToOverWrite)
                    GoTo UpdateSubDirs
                Catch ex As Exception
                    Results.FilesSkipped.Add(I, Results.FilesToOverWrite(I))
                    ReportProgress("Error:File Overwrite: " & FP & " " & ex.GetType.ToString, I, Results.FilesToOverWrite)
                End Try
            Else
                Results.FilesSkipped.Add(I, Results.FilesToOverWrite(I))
            End If
        Next

' Reached after the last phase or by GoTo after a cancel, so directories copied in this run still
' get their times and attributes.
UpdateSubDirs:
        ' DirsUpdated is rebuilt on each run, so it lists only directories updated successfully
        ' this time; SetAdvanced reads it.
        Results.DirsUpdated = New Dictionary(Of String, Item)
        For Each K As String In Results.SubDirUpdate.Keys
            Dim TgtFP As String = TgtDir.FullName & K
            ' Queued directories that are not present on the target are passed over without a
            ' report.
            If Not IO.Directory.Exists(TgtFP) Then
                Continue For
            End If

            ReportProgress("Update SubDirs: " & TgtFP, K, Results.SubDirUpdate)
            Dim SrcDI As DirectoryItem = SrcDir(K)
            Try
                Dim TgtDI As New IO.DirectoryInfo(TgtFP)
                ' This pass runs after every file phase, since writing files into a directory
                ' would move its last write time again.
                TgtDI.CreationTimeUtc = SrcDI.CreationTimeUTC
                TgtDI.LastWriteTimeUtc = SrcDI.LastWriteTimeUTC
                TgtDI.Attributes = SrcDI.Attributes
                Results.DirsUpdated.Add(K, Results.SubDirUpdate(K))
            Catch ex As Exception
                ' A failure is only reported, and the directory is left out of DirsUpdated and so
                ' out of SetAdvanced's directory list.
                ReportProgress("Error: Sub Directory Time Update:" & TgtFP & ex.ToString, K, Results.SubDirUpdate)
            End Try

        Next

        SetAdvanced(SrcDir, TgtDir, ReportProgress)

        ProcessTime.TimerStop()
        MyLog.WriteLine(ProcessTime.ToString)

    End Sub

    ''' <summary>
    ''' Reapplies source compression and encryption to new or updated target items by collecting
    ''' Actions, writing them to a batch file and running it with the target root as working
    ''' directory. It does nothing when the target supports neither feature, when no action is
    ''' needed, or when either side is not a fixed drive.
    ''' </summary>
    Private Shared Sub SetAdvanced(ByVal SrcDir As DirList, ByVal TgtDir As DirList, ByVal ReportProgress As ProgressReport)
        If Not TgtDir.SupportsEncryption AndAlso Not TgtDir.SupportsCompression Then Return 'if the target does not support either compression or encryption, then return

        Dim Actions As New List(Of Actions)

        Dim CompactDirCnt As Integer
        Dim CompactFileCnt As Integer
        Dim EncryptCnt As Integer
        Dim StdOutput As String

        ' This is a copy, so merging DirsUpdated into it leaves Results.DirsCreated unchanged, and
        ' ContainsKey stops a directory found in both from being added twice.
        Dim DirsCreated As New Dictionary(Of String, Item)(Results.DirsCreated)
        For Each K As String In Results.DirsUpdated.Keys
            If Not DirsCreated.ContainsKey(K) Then DirsCreated.Add(K, Results.DirsUpdated(K))
        Next

        For Each I As String In DirsCreated.Keys
            Dim FP As String = TgtDir.FullName & I
            If Not IO.Directory.Exists(FP) Then Continue For
            ' Encryption wins: because of the ElseIf, an encrypted source directory gets a Cipher
            ' action and never also a directory Compact. Compression is skipped when the target
            ' volume is already compressed.
            If DirsCreated(I).IsEncrypted AndAlso TgtDir.SupportsEncryption Then
                Actions.Add(New Actions(FP, "Cipher", False))
                EncryptCnt += 1
            ElseIf DirsCreated(I).IsCompressed AndAlso Not TgtDir.VolIsCompressed AndAlso TgtDir.SupportsCompression Then
                Actions.Add(New Actions(FP, "Compact", False))
                CompactDirCnt += 1
            End If
            If TgtDir.SupportsCompression AndAlso Not TgtDir.VolIsCompressed Then
                ' Files that were compressed at the source are compacted one by one. The value is
                ' cast to DirectoryItem, so each entry in this merged list must be a directory
                ' item.
                For Each FI As FileItem In CType(DirsCreated(I), DirectoryItem).Files
                    If FI.IsCompressed Then
                        Actions.Add(New Actions(FP & IO.Path.DirectorySeparatorChar & FI.Name, "Compact", True))
                        CompactFileCnt += 1
                    End If

                Next
            End If
        Next

        If TgtDir.SupportsCompression AndAlso Not TgtDir.VolIsCompressed Then
            'next check files
            Dim FilesCreated() As Dictionary(Of String, Item) = {Results.FilesCreated, Results.FilesOverWritten}

            For Each FC As Dictionary(Of String, Item) In FilesCreated
                For Each I As String In FC.Keys
                    Dim FP As String = TgtDir.FullName & I
                    If Not IO.File.Exists(FP) Then Continue For
                    If FC(I).IsCompressed Then
                        Actions.Add(New Actions(FP, "Compact", True))
                        CompactFileCnt += 1
                    End If
                Next
            Next
        End If

        If Actions.Count < 1 Then Return 'Nothing to do, return

        ' Each planned action is reported as an error line, for example "Error: Compression Not
        ' permissable: File -- path", and nothing is changed.
        If Not TgtDir.IsFixedDrive OrElse Not SrcDir.IsFixedDrive Then 'can't do batch processing on non local drives
            For Each A As Actions In Actions
                Dim SB As New System.Text.StringBuilder(128)
                SB.Append("Error: ")
                If A.Action.Equals("Compact") Then
                    SB.Append("Compression ")
                Else
                    SB.Append("Encryption ")
                End If
                SB.Append("Not permissable: ")
                If A.IsFile Then
                    SB.Append("File -- ")
                Else
                    SB.Append("Directory -- ")
                End If

                SB.Append(A.Name)


                ReportProgress(SB.ToString, Nothing, Nothing)
            Next
            Return
        End If

        Dim BatchFP As String = IO.Path.GetTempPath() & IO.Path.DirectorySeparatorChar & ActiveFP.Name & ".bat"

        Try
            ' A batch file left by an earlier run is removed first; if it cannot be removed, this
            ' phase is abandoned.
            IO.File.Delete(BatchFP)
        Catch ex As Exception
            ReportProgress("Error: Failed to Create " & BatchFP & ": " & ex.Message, Nothing, Nothing)
            Return
        End Try

        ' The shell reads a batch file in the console's OEM code page, so it is written in that
        ' code page.
        Using BatFile As New IO.StreamWriter(BatchFP, False, Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.OEMCodePage))
            ' With echo on, each command appears in the captured output.
            BatFile.WriteLine("Echo On")
            For Each A As Actions In Actions
                ' A file action writes two lines, a CD and a Compact, so one entry can span both.
                BatFile.WriteLine(A.ToString)
            Next
        End Using

        ' The three counters are used only for this message.
        ReportProgress("Process " & EncryptCnt & " Dirs to Enc and " & CompactDirCnt & " Dirs and " & CompactFileCnt & " Files to Compress", Nothing, Nothing)

        Try
            Dim P As New Process
            ' UseShellExecute must be False for standard output to be redirected; CreateNoWindow
            ' hides the console.
            P.StartInfo.UseShellExecute = False
            P.StartInfo.RedirectStandardOutput = True
            P.StartInfo.FileName = BatchFP
            P.StartInfo.WorkingDirectory = TgtDir.FullName
            P.StartInfo.CreateNoWindow = True
            P.Start()
            ' Reading all output before WaitForExit stops the batch from blocking on a full output
            ' pipe.
            StdOutput = P.StandardOutput.ReadToEnd
            P.WaitForExit()
            P.Close()
            ' Completion is reported without checking the commands' own results; only exceptions
            ' from starting or waiting are reported as errors.
            ReportProgress("Encryption/Compression phase complete", Nothing, Nothing)
        Catch ex As Exception
            ReportProgress("Error: Exception in running Batch Ex:" & ex.Message, Nothing, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Carries each progress and error line: Title is the text, and CurrentKey and Lst name the
    ''' item and the dictionary it came from. SetAdvanced passes Nothing for both.
    ''' </summary>
    Public Delegate Function ProgressReport(ByVal Title As String, ByVal CurrentKey As String, ByVal Lst As Dictionary(Of String, Item)) As Boolean

    ''' <summary>
    ''' Holds one planned Compact or Cipher command for a target path; ToString renders it as batch
    ''' text.
    ''' </summary>
    Private Class Actions
        Private m_Name As String
        Private m_Action As String
        Private m_IsFile As Boolean
        Sub New(ByVal TargetPath As String, ByVal Command As String, ByVal IsFile As Boolean)
            m_Name = TargetPath
            m_Action = Command
            m_IsFile = IsFile
        End Sub
        ''' <summary>
        ''' For example, a compressed file C:\T\a\b.txt becomes CD "C:\T\a", a new line, then
        ''' Compact /C /A /I "b.txt". A directory becomes a single Compact line on its own path, and
        ''' any action other than Compact becomes a Cipher /A /E /H /I line.
        ''' </summary>
        Public Overrides Function ToString() As String
            If m_Action.Equals("Compact") Then
                If m_IsFile Then
                    Dim SB As New System.Text.StringBuilder
                    SB.Append("CD ")
                    SB.Append(QuotePath(IO.Path.GetDirectoryName(m_Name)))
                    SB.Append(ControlChars.NewLine)
                    SB.Append(m_Action & " /C /A /I " & QuotePath(IO.Path.GetFileName(m_Name)))
                    Return SB.ToString
                Else
                    Return m_Action & " /C /A /I " & QuotePath(m_Name)
                End If
            Else
                Return m_Action & " /A /E /H /I " & QuotePath(m_Name)
            End If
        End Function

        ''' <summary>
        ''' Wraps a path in double quotes and doubles each % so the shell does not expand it as a
        ''' variable, so 50%off becomes "50%%off". Nothing becomes a pair of quotes, since
        ''' GetDirectoryName returns Nothing for a root path.
        ''' </summary>
        Private Shared Function QuotePath(ByVal PathText As String) As String
            If PathText Is Nothing Then PathText = ""
            Return """" & PathText.Replace("%", "%%") & """"
        End Function

        Public ReadOnly Property Name() As String
            Get
                Return m_Name
            End Get
        End Property

        Public ReadOnly Property Action() As String
            Get
                Return m_Action
            End Get
        End Property

        Public ReadOnly Property IsFile() As Boolean
            Get
                Return m_IsFile
            End Get
        End Property

    End Class

End Class
