''' <summary>
''' Provides shared file and path helpers: a lazily created FileSystemObject, a write-access probe,
''' byte-count formatting, step-by-step folder creation, splitting of path strings into folder,
''' title and extension, drive root and type queries, and a relative-path wrapper around the shell
''' API. The fso property creates the COM object on first read and keeps it in m_fso until
''' ClearFileSystemObject releases it; the next read then creates a new one. GetDriveIsReady,
''' GetDriveType and GetDriveTypeName all reduce their input with GetRootDirectory first, and
''' GetFileType falls back on GetFileExt and GetFileTypeExt. Most functions run under On Error
''' Resume Next, so a failing step is skipped and the result keeps whatever was last assigned, often
''' the type's default.
''' </summary>
Module basFileIO

    '//ADD 2018.11.1 from systemFolderCtrl.cls
    Private m_fso As Object

    ''' <summary>
    ''' Late-bound COM object shared by every caller in the module; it is created only while m_fso
    ''' is Nothing, so repeated reads return the same instance.
    ''' </summary>
    Public ReadOnly Property fso() As Object
        Get
            If m_fso Is Nothing Then
                m_fso = CreateObject("Scripting.FileSystemObject")
            End If
            fso = m_fso
        End Get
    End Property

    ''' <summary>
    ''' Releases the runtime callable wrapper and clears the cache; when nothing was created, only
    ''' the Nothing assignment runs.
    ''' </summary>
    Public Sub ClearFileSystemObject()
        If m_fso IsNot Nothing Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_fso)
        End If
        m_fso = Nothing
    End Sub
    '//ADD

#Region "File Checker"
#Region "Const definition"
    ''' <summary>
    ''' Character count of the output buffer that GetRelativePath allocates for PathRelativePathTo.
    ''' </summary>
    Private Const MAX_PATH As Integer = 260
#End Region
#Region "Declare"
    ''' <summary>
    ''' ANSI entry point used by GetSectorSize, which reads only the bytes-per-sector output and
    ''' ignores the cluster counts.
    ''' </summary>
    Private Declare Function GetDiskFreeSpace Lib "kernel32" Alias "GetDiskFreeSpaceA"(ByVal lpRootPathName As String, ByRef lpSectorsPerCluster As Integer, ByRef lpBytesPerSector As Integer, ByRef lpNumberOfFreeClusters As Integer, ByRef lpTotalNumberOfClusters As Integer) As Integer
    Private Declare Function GetShortPathName Lib "kernel32" Alias "GetShortPathNameA"(ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer
    ''' <summary>
    ''' Used by IsRootDirectory for UNC input only; a nonzero return means the path is a root.
    ''' </summary>
    Private Declare Function PathIsRoot Lib "SHLWAPI.DLL" Alias "PathIsRootA"(ByVal pszPath As String) As Integer
    '/// ADD 2016.08.12 これだと 目的のファイルタイトルが返ってくるとは限らない
    Private Declare Function PathRelativePathTo Lib "SHLWAPI" Alias "PathRelativePathToA"(ByVal pszPath As String, ByVal pszFrom As String, ByVal dwAttrFrom As Integer, ByVal pszTo As String, ByVal dwAttrTo As Integer) As Integer
    ' '' copy from winbase.h
    ' Constants for GetFileAttributes & SetFileAttributes
    Private Enum EnumFileAttribute
        ''' <summary>
        ''' &amp;HFFFFFFFF is an Integer literal in VB, so this member's value is -1, the all-ones
        ''' bit pattern.
        ''' </summary>
        FILE_ATTRIBUTE_FAILED = &HFFFFFFFF ' Constant used in VB 

        ''' <summary>
        ''' Single-bit flags that can be combined with Or; GetRelativePath passes DIRECTORY for its
        ''' source and NORMAL for its target.
        ''' </summary>
        FILE_ATTRIBUTE_READONLY = &H1
        FILE_ATTRIBUTE_HIDDEN = &H2
        FILE_ATTRIBUTE_SYSTEM = &H4
        FILE_ATTRIBUTE_DIRECTORY = &H10
        FILE_ATTRIBUTE_ARCHIVE = &H20
        FILE_ATTRIBUTE_DEVICE = &H40
        FILE_ATTRIBUTE_NORMAL = &H80
        FILE_ATTRIBUTE_TEMPORARY = &H100
        FILE_ATTRIBUTE_SPARSE_FILE = &H200
        FILE_ATTRIBUTE_REPARSE_POINT = &H400
        FILE_ATTRIBUTE_COMPRESSED = &H800
        FILE_ATTRIBUTE_OFFLINE = &H1000
        FILE_ATTRIBUTE_NOT_CONTENT_INDEXED = &H2000
        FILE_ATTRIBUTE_ENCRYPTED = &H4000
    End Enum
#End Region
#Region "Read Write test"
    ''' <summary>
    ''' Returns True only when a new file could be created, written and deleted in the folder; a
    ''' missing folder or any error gives False.
    ''' </summary>
    Public Function FileWriteTest(ByVal lpDirName As String) As Boolean
        Dim lpFileName As String
        Dim i As Integer
        Dim iFile As Short

        ' Any error jumps to ExitRoutine with the result still False; if Kill is the step that
        ' fails, the probe file stays on disk.
        On Error GoTo ExitRoutine

        FileWriteTest = False
        lpDirName = Trim(lpDirName)
        If System.IO.Directory.Exists(lpDirName) = False Then
            Return False
        End If
        ' The backslash makes the probe name a child of the folder rather than a sibling with a
        ' suffix.
        If Microsoft.VisualBasic.Right(lpDirName, 1) <> "\" Then
            lpDirName = lpDirName & "\"
        End If
        ' Picks the first unused name f1, f2 and so on; if f1 and f2 exist the probe is f3, so no
        ' existing file is overwritten.
        i = 0
        Do
            i = i + 1
        Loop Until System.IO.File.Exists(lpDirName & "f" & i) = False

        lpFileName = lpDirName & "f" & i
        iFile = FreeFile
        Microsoft.VisualBasic.FileOpen(iFile, lpFileName, OpenMode.Binary, OpenAccess.ReadWrite)
        ' Record number -1 writes at the current position, so a single null character lands at the
        ' start and the file really gets content.
        FilePut(iFile, vbNullChar, -1, False)
        FileClose(iFile)
        ' Zero marks the handle as closed, so ExitRoutine does not close it a second time on the
        ' success path.
        iFile = 0
        If System.IO.File.Exists(lpFileName) Then
            Microsoft.VisualBasic.Kill(lpFileName)
        End If
        FileWriteTest = True
ExitRoutine:
        ' Reached on both paths; closes the handle only when an error struck between FileOpen and
        ' FileClose.
        If iFile <> 0 Then
            FileClose(iFile)
        End If
        On Error GoTo 0
    End Function
#End Region
#End Region

#Region "File Read"
#Region "File Parsing and Search"
    ''' <summary>
    ''' Scales a byte count by powers of 1024 and appends the unit name. Only Short, Integer, Long
    ''' and Decimal values are scaled. Any other value comes back as CStr of the input, with no
    ''' unit.
    ''' </summary>
    Public Function FormatDiskSpace(ByVal DiskSize) As String
        Dim lngType As Integer
        Dim lngPower As Integer
        Dim crDiskSize As Decimal
        Dim strRet As String

        On Error Resume Next

        ' DiskSize is untyped, so VarType reports the boxed type; a Double or String input takes
        ' the early exit.
        lngType = VarType(DiskSize)
        If lngType <> VariantType.Short And lngType <> VariantType.Integer And lngType <> VariantType.Long And lngType <> VariantType.Decimal Then
            FormatDiskSpace = CStr(DiskSize)
            Exit Function
        End If

        crDiskSize = DiskSize
        lngPower = 0
        ' The loop compares the rounded text with 1000 through implicit conversion and divides
        ' until it drops below; 1,536,000 becomes 1500, then 1.46484375 with lngPower 2. Values
        ' from 1000 to 1023 skip the loop because of the 1024 guard and stay in bytes, printed as
        ' 1,000 with the byte label.
        If crDiskSize >= 1024 Then
            Do Until Format(crDiskSize, "0") < 1000
                crDiskSize = crDiskSize / 1024
                lngPower = lngPower + 1
            Loop
        End If

        ' A zero count prints as a bare 0 with no decimals.
        If crDiskSize = 0 Then
            strRet = "0"
        Else
            ' Scaled values under 100 get two decimals, so 1,536,000 prints "1.46 MB" and 2048
            ' prints "2.00 KB"; values from 100 to 999, and unscaled byte counts, get grouped
            ' integers such as "150 KB".
            If Format(crDiskSize, "0") < 100 And lngPower > 0 Then
                strRet = Format(crDiskSize, "0.00")
            Else
                strRet = Format(crDiskSize, "#,##0")
            End If
        End If

        ' Power 9 and above, reachable with Decimal input of 1024^9 or more, matches no case and
        ' gets no unit.
        Select Case lngPower
            Case 0
                strRet = strRet & " バイト"
            Case 1
                strRet = strRet & " KB"
            Case 2
                strRet = strRet & " MB"
            Case 3
                strRet = strRet & " GB"
            Case 4
                strRet = strRet & " TB"
            Case 5
                strRet = strRet & " PB"
            Case 6
                strRet = strRet & " EB"
            Case 7
                strRet = strRet & " ZB"
            Case 8
                strRet = strRet & " YB"
        End Select

        FormatDiskSpace = strRet
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Creates every missing folder along an absolute drive or UNC path, parent before child;
    ''' returns False for an empty path, a drive path that does not start with letter, colon and
    ''' backslash, or any error.
    ''' </summary>
    Public Function CreateFolderReflexive(ByVal Path As String) As Boolean
        Dim PathLen As Integer
        Dim PathStart As Integer
        Dim NewPath As String
        Dim PathRoot As String
        Dim DriveName As String

        On Error GoTo CreateFolderReflexive_error
        If Len(Path) > 0 Then
            ' The trailing backslash lets the separator search below also reach the last folder
            ' name.
            If Microsoft.VisualBasic.Right(Path, 1) <> "\" Then
                Path = Path & "\"
            End If
            '/* UNC format */
            If Microsoft.VisualBasic.Left(Path, 2) = "\\" Then
                ' For UNC paths the separator search begins right after the server and share root,
                ' so those parts are never passed to MkDir.
                PathRoot = System.IO.Path.GetPathRoot(Path)
                PathStart = Microsoft.VisualBasic.Len(PathRoot)
            Else
                '/* Drive Letter format */
                PathStart = 0
                DriveName = Microsoft.VisualBasic.Left(Path, 1)
                '/* Drive check */
                If ((("A" <= DriveName) And (DriveName <= "Z")) _
                Or (("a" <= DriveName) And (DriveName <= "z"))) _
                        And Microsoft.VisualBasic.Mid(Path, 2, 1) = ":" _
                        And Microsoft.VisualBasic.Mid(Path, 3, 1) = "\" Then
                Else
                    GoTo CreateFolderReflexive_error
                End If
            End If
            Do
                ' InStr returns 0 after the last separator, which ends the loop; because the path
                ' ends in a backslash, the final prefix is the full folder path.
                PathStart = Microsoft.VisualBasic.InStr(PathStart + 1, Path, "\")
                If PathStart = 0 Then
                    Exit Do
                End If
                NewPath = Microsoft.VisualBasic.Left(Path, PathStart - 1)
                ' MkDir runs only for prefixes where GetFileExist returns 0; a MkDir failure goes
                ' to the error label and returns False, leaving any folders already made.
                If GetFileExist(NewPath) = 0 Then
                    MkDir(NewPath)
                End If
            Loop
            CreateFolderReflexive = True
            On Error GoTo 0
            Exit Function
        End If
CreateFolderReflexive_error:
        CreateFolderReflexive = False
        On Error GoTo 0

    End Function


    ''' <summary>
    ''' Returns the part before the last backslash without the separator, so "C:\a\b.txt" gives
    ''' "C:\a"; input with no backslash comes back unchanged.
    ''' </summary>
    Public Function GetFilePath(ByVal FileName As String) As String
        Dim StartPos As Integer

        On Error Resume Next
        StartPos = Microsoft.VisualBasic.InStrRev(FileName, "\")
        If StartPos <= 0 Then
            GetFilePath = FileName
            Exit Function
        End If
        GetFilePath = Microsoft.VisualBasic.Left(FileName, StartPos - 1)
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Returns the part after the last backslash, so "C:\a\b.txt" gives "b.txt"; a trailing
    ''' backslash gives "" and input with no backslash comes back unchanged.
    ''' </summary>
    Public Function GetFileTitle(ByVal FileName As String) As String
        Dim StartPos As Integer

        On Error Resume Next
        StartPos = Microsoft.VisualBasic.InStrRev(FileName, "\")
        If StartPos <= 0 Then
            GetFileTitle = FileName
            Exit Function
        End If
        GetFileTitle = Microsoft.VisualBasic.Right(FileName, Microsoft.VisualBasic.Len(FileName) - StartPos)
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Strips from the last dot of the title only, so "C:\d.x\a.tar.gz" gives "a.tar" and ".bashrc"
    ''' gives "".
    ''' </summary>
    Public Function GetFileTitleNoExt(ByVal FileName As String) As String
        Dim StartPos As Integer
        Dim AfterPos As Integer
        Dim FileTitle As String

        On Error Resume Next
        StartPos = 0
        StartPos = Microsoft.VisualBasic.InStrRev(FileName, "\")
        If StartPos <= 0 Then
            FileTitle = FileName
        Else
            FileTitle = Microsoft.VisualBasic.Right(FileName, Microsoft.VisualBasic.Len(FileName) - StartPos)
        End If
        AfterPos = 0
        AfterPos = Microsoft.VisualBasic.InStrRev(FileTitle, ".")
        If AfterPos > 0 Then
            FileTitle = Microsoft.VisualBasic.Left(FileTitle, AfterPos - 1)
        End If
        GetFileTitleNoExt = FileTitle
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Unlike GetFileTitleNoExt, keeps the folder and cuts at the first dot after the last
    ''' backslash, so "C:\d\a.tar.gz" gives "C:\d\a" and dots in folder names are ignored.
    ''' </summary>
    Public Function CutFileExt(ByVal FileName As String) As String
        Dim StartPos As Integer
        Dim FoundPos As Integer

        On Error Resume Next
        StartPos = Microsoft.VisualBasic.InStrRev(FileName, "\")
        If StartPos < 1 Then
            StartPos = 1
        End If
        FoundPos = Microsoft.VisualBasic.InStr(StartPos, FileName, ".")
        If FoundPos > 0 Then
            CutFileExt = Microsoft.VisualBasic.Left(FileName, FoundPos - 1)
        Else
            CutFileExt = FileName
        End If
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Returns the text after the last dot, without the dot, so "a.tar.gz" gives "gz".
    ''' </summary>
    Public Function GetFileExt(ByVal FileName As String) As String
        Dim StartPos As Integer
        Dim AfterPos As Integer

        On Error Resume Next
        StartPos = 0
        StartPos = Microsoft.VisualBasic.InStrRev(FileName, ".")
        AfterPos = Microsoft.VisualBasic.Len(FileName) - StartPos
        If AfterPos < 0 Then
            AfterPos = 0
        End If
        GetFileExt = Microsoft.VisualBasic.Right(FileName, AfterPos)
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Rounds a size up to whole sectors: 1000 with 512 gives (999 \ 512 + 1) * 512 = 1024, and 512
    ''' stays 512. A size of zero or less gives one sector, a sector size of zero or less returns
    ''' the size unchanged, and an Integer overflow in the product is skipped, returning 0.
    ''' </summary>
    Public Function GetFileSectorSize(ByVal FileSize As Integer, ByVal SectorSize As Integer) As Integer
        On Error Resume Next
        If FileSize <= 0 Then
            GetFileSectorSize = SectorSize
        Else
            If SectorSize <= 0 Then
                GetFileSectorSize = FileSize
            Else
                GetFileSectorSize = ((FileSize - 1) \ SectorSize + 1) * SectorSize
            End If
        End If
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' False for a blank path or a relative one such as "a\b", whose root is empty; otherwise
    ''' whether the root folder exists.
    ''' </summary>
    Public Function GetDriveIsReady(ByVal PathName As String) As Boolean
        Dim tmpRoot As String

        On Error Resume Next
        tmpRoot = GetRootDirectory(PathName)
        If Microsoft.VisualBasic.Len(tmpRoot) > 0 Then
            GetDriveIsReady = System.IO.Directory.Exists(tmpRoot)
        End If
        On Error GoTo 0
    End Function


    ''' <summary>
    ''' Returns DriveType.Unknown (0) when the root is empty or GetDriveInfo raises, since the
    ''' skipped error leaves the default.
    ''' </summary>
    Public Function GetDriveType(ByVal PathName As String) As System.IO.DriveType
        Dim tmpRoot As String

        On Error Resume Next
        tmpRoot = GetRootDirectory(PathName)
        If Microsoft.VisualBasic.Len(tmpRoot) > 0 Then
            GetDriveType = My.Computer.FileSystem.GetDriveInfo(tmpRoot).DriveType
        End If
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Returns Nothing, not "", when the input has no root; Unknown and NoRootDirectory fall to the
    ''' Case Else label.
    ''' </summary>
    Public Function GetDriveTypeName(ByVal PathName As String) As String
        Dim tmpRoot As String

        On Error Resume Next
        tmpRoot = GetRootDirectory(PathName)
        If Microsoft.VisualBasic.Len(tmpRoot) > 0 Then
            Select Case GetDriveType(tmpRoot)
                Case IO.DriveType.Removable
                    ' Only removable A: and B: drives get the floppy label, checked on the
                    ' original input without regard to case.
                    If UCase(Microsoft.VisualBasic.Left(PathName, 2)) = "A:" Or UCase(Microsoft.VisualBasic.Left(PathName, 2)) = "B:" Then
                        GetDriveTypeName = "フロッピー ディスク"
                    Else
                        GetDriveTypeName = "リムーバブル ディスク"
                    End If
                Case IO.DriveType.Fixed
                    GetDriveTypeName = "ハード ディスク"
                Case IO.DriveType.Network
                    GetDriveTypeName = "ネットワーク ドライブ"
                Case IO.DriveType.CDRom
                    GetDriveTypeName = "CD-ROM"
                Case IO.DriveType.Ram
                    GetDriveTypeName = "RAM ディスク"
                Case Else
                    GetDriveTypeName = "(不明)"
            End Select
        End If
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Trims and returns the root, so "C:\x\y" gives "C:\" and "\\srv\share\x" gives "\\srv\share";
    ''' blank or relative input gives "".
    ''' </summary>
    Public Function GetRootDirectory(ByVal PathName As String) As String
        Dim tmpPathName As String
        Dim NameLen As Integer
        Dim tmpRoot As String

        On Error Resume Next
        tmpPathName = Trim(PathName)
        NameLen = Len(tmpPathName)
        ' Set before the call so that a GetPathRoot error, skipped by Resume Next, leaves ""
        ' instead of Nothing.
        GetRootDirectory = ""
        If NameLen <= 0 Then Exit Function
        tmpRoot = System.IO.Path.GetPathRoot(tmpPathName)
        GetRootDirectory = tmpRoot
        On Error GoTo 0

    End Function

    ''' <summary>
    ''' Non-UNC input counts as a root only as "C:" or "C:\" with any ASCII letter; "C:\a" or blank
    ''' input gives False.
    ''' </summary>
    Public Function IsRootDirectory(ByVal Root As String) As Boolean
        Dim tmpRoot As String
        Dim NameLen As Integer
        Dim frFlag As Boolean

        On Error Resume Next
        tmpRoot = Trim(Root)
        NameLen = Len(tmpRoot)
        If NameLen <= 0 Then Exit Function
        If Microsoft.VisualBasic.Left(tmpRoot, 2) = "\\" Then
            ' 大小文字関係ないから
            frFlag = (PathIsRoot(tmpRoot) <> 0)
        Else
            If NameLen <> 2 And NameLen <> 3 Then
                Exit Function
            End If
            Dim DriveName As String = Microsoft.VisualBasic.Left(tmpRoot, 1)
            If ((("A" <= DriveName) And (DriveName <= "Z")) _
                    Or (("a" <= DriveName) And (DriveName <= "z"))) _
                    And Microsoft.VisualBasic.Mid(tmpRoot, 2, 1) = ":" Then
                If NameLen = 3 Then
                    If Microsoft.VisualBasic.Mid(tmpRoot, 3, 1) <> "\" Then
                        Exit Function
                    End If
                End If
                frFlag = True
            Else
                Exit Function
            End If
        End If

        IsRootDirectory = frFlag
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Returns the bytes per sector of the volume whose root is given, such as "C:\", or 512 when
    ''' GetDiskFreeSpace reports failure with 0.
    ''' </summary>
    Public Function GetSectorSize(ByVal Root As String) As Integer
        Dim rc As Integer
        Dim tmpRoot As String
        Dim SectorsPerCluster As Integer
        Dim BytesPerSector As Integer
        Dim NumberOfFreeClusters As Integer
        Dim TotalNumberOfClusters As Integer

        tmpRoot = Root & vbNullChar
        rc = GetDiskFreeSpace(tmpRoot, SectorsPerCluster, BytesPerSector, NumberOfFreeClusters, TotalNumberOfClusters)
        If rc <> 0 Then
            GetSectorSize = BytesPerSector
        Else
            GetSectorSize = 512
        End If
    End Function

    ''' <summary>
    ''' Empty input stays empty rather than becoming a lone backslash; "C:\a" gives "C:\a\".
    ''' </summary>
    Public Function AddPathBackslash(ByVal PathName As String) As String
        If Microsoft.VisualBasic.Len(PathName) > 0 Then
            If Microsoft.VisualBasic.Right(PathName, Microsoft.VisualBasic.Len("\")) <> "\" Then
                PathName = PathName & "\"
            End If
        End If
        AddPathBackslash = PathName
    End Function

    ''' <summary>
    ''' Removes every trailing backslash, so "C:\a\\" gives "C:\a" and "C:\" gives "C:".
    ''' </summary>
    Public Function CutPathBackslash(ByVal PathName As String) As String
        While Microsoft.VisualBasic.Len(PathName) > 0
            If Microsoft.VisualBasic.Right(PathName, Microsoft.VisualBasic.Len("\")) <> "\" Then
                Exit While
            End If
            PathName = Microsoft.VisualBasic.Left(PathName, Microsoft.VisualBasic.Len(PathName) - Microsoft.VisualBasic.Len("\"))
        End While
        CutPathBackslash = PathName
    End Function

    ''' <summary>
    ''' Same loop for forward slashes, so "a/b//" gives "a/b".
    ''' </summary>
    Public Function CutPathslash(ByVal PathName As String) As String
        While Microsoft.VisualBasic.Len(PathName) > 0
            If Microsoft.VisualBasic.Right(PathName, Microsoft.VisualBasic.Len("/")) <> "/" Then
                Exit While
            End If
            PathName = Microsoft.VisualBasic.Left(PathName, Microsoft.VisualBasic.Len(PathName) - Microsoft.VisualBasic.Len("/"))
        End While
        CutPathslash = PathName
    End Function

    '  Returns a newly allocated string containing the path to file that is
    '  relative to the specified file. pszPath is required to be alloc MAX_PATH
    '  bytes. pszFrom and pszTo are full paths. If either paths do not exist, then
    '  we would start to fall down the FILE_ATTRIBUTE heirarchy and do the best we
    '  can. After computing the relative path, we cannonicalize it to remove any
    '  "." or ".." from the returned path. Note that calling GetFileAttributes on
    '  a path that uses the "\\?\" syntax is a quick way to fail.
    ' 
    '  @param pszTo  fully qualified path
    '  @param pszFrom fully qualified path
    ' 
    '  BOOL PathRelativePathTo( LPTSTR pszPath,  LPCTSTR pszFrom,  DWORD dwAttrFrom,
    '    LPCTSTR pszTo,    DWORD dwAttrTo);
    Public Function GetRelativePath(ByVal FileName1 As String, ByVal FileName2 As String) As String
        Dim tmpPathName As String
        Dim dwAttrFrom As Integer
        Dim dwAttrTo As Integer
        Dim rc As Integer
        Dim RelativePath As String = ""

        On Error Resume Next
        ' The API writes into this buffer, so it must be allocated first; the null fill lets the
        ' result be cut at its first null.
        tmpPathName = New String(Chr(0), MAX_PATH) ' alloc MAX_PATH buffer
        dwAttrFrom = EnumFileAttribute.FILE_ATTRIBUTE_DIRECTORY
        dwAttrTo = EnumFileAttribute.FILE_ATTRIBUTE_NORMAL
        rc = PathRelativePathTo(tmpPathName, FileName1, dwAttrFrom, FileName2, dwAttrTo)
        If rc <> 0 Then
            ' If the buffer holds no null, InStr gives 0, Left raises, and the skipped error
            ' leaves "".
            RelativePath = Microsoft.VisualBasic.Left(tmpPathName, InStr(1, tmpPathName, vbNullChar) - 1)
        End If
        GetRelativePath = RelativePath
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Peels matching outer quote pairs, double (34) or single (39), trimming after each, so a name
    ''' wrapped in double quotes around single quotes around x gives x; mismatched ends or a single
    ''' character stay as they are.
    ''' </summary>
    Public Function CutQuotationName(ByVal lpszName As String) As String
        Dim QuotChar1 As Short
        Dim QuotChar2 As Short
        Dim tmpName As String

        On Error Resume Next
        tmpName = Trim(lpszName)
        Do While Microsoft.VisualBasic.Len(tmpName) >= 2
            QuotChar1 = Microsoft.VisualBasic.Asc(Microsoft.VisualBasic.Left(tmpName, 1))
            QuotChar2 = Microsoft.VisualBasic.Asc(Microsoft.VisualBasic.Right(tmpName, 1))
            If QuotChar1 = QuotChar2 And (QuotChar1 = 34 Or QuotChar1 = 39) Then
                tmpName = Trim(Microsoft.VisualBasic.Mid(tmpName, 2, Microsoft.VisualBasic.Len(tmpName) - 2))
            Else
                Exit Do
            End If
        Loop
        CutQuotationName = tmpName
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Uses the FileSystemObject type description when IsFile accepts the name; if that is empty or
    ''' the lookup raises, falls back to the extension label, so "x.abc" gives "abc" followed by the
    ''' file label.
    ''' </summary>
    Public Function GetFileType(ByVal FileName As String) As String
        Dim TypeName As String = ""

        On Error Resume Next
        If IsFile(FileName) Then
            TypeName = fso.GetFile(FileName).Type
        End If
        If Microsoft.VisualBasic.Len(TypeName) = 0 Then
            TypeName = GetFileTypeExt(GetFileExt(FileName))
        End If
        GetFileType = TypeName
        On Error GoTo 0
    End Function

    Public Function GetFileTypeExt(ByVal FileExt As String) As String
        Dim TypeName As String = ""

        On Error Resume Next
        ' TypeName is still "" here, so the label is always appended; an empty extension yields
        ' the label alone with a leading space.
        If Microsoft.VisualBasic.Len(TypeName) = 0 Then
            TypeName = FileExt & " ファイル"
        End If
        GetFileTypeExt = TypeName
        On Error GoTo 0
    End Function


    ' ''
    ' ''ファイル名制限のチェック
    Public Function FixFileNameAscii(ByVal KeyAscii As Short, Optional ByVal Flags As Integer = 0) As Short
        On Error Resume Next
        If Flags = 0 Then
            If KeyAscii = 92 Or KeyAscii = 47 _
            Or KeyAscii = 58 Or KeyAscii = 42 _
            Or KeyAscii = 63 Or KeyAscii = 34 _
            Or KeyAscii = 60 Or KeyAscii = 62 _
            Or KeyAscii = 124 Then ' "\", "/", ":", "*", "?", """", "<", ">", "|"
                FixFileNameAscii = 0
            Else
                FixFileNameAscii = KeyAscii
            End If
        Else
            If KeyAscii = 92 Or KeyAscii = 47 _
            Or KeyAscii = 58 Or KeyAscii = 42 _
            Or KeyAscii = 63 Or KeyAscii = 34 _
            Or KeyAscii = 60 Or KeyAscii = 62 _
            Or KeyAscii = 124 Or KeyAscii = 43 _
            Or KeyAscii = 44 Or KeyAscii = 59 _
            Or KeyAscii = 61 Or KeyAscii = 91 _
            Or KeyAscii = 93 Then ' "+", ",", ";", "=", "[", "]"
                FixFileNameAscii = 0
            Else
                FixFileNameAscii = KeyAscii
            End If
        End If
        On Error GoTo 0
    End Function

#End Region
#End Region

End Module
