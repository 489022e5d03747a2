''' <summary>
''' Maps a shell CSIDL folder id to a path using Environment and the VB SpecialDirectories, handling
''' only the Windows, System, Program Files, Desktop, Documents and three AppData ids. Any other id,
''' including one combined with a flag, returns Nothing, as does any lookup that raises, because
''' errors are skipped.
''' </summary>
Module basGetSpecialFolder

    ''' <summary>
    ''' Values follow the shell's CSIDL numbering.
    ''' </summary>
    Public Enum CSIDL
        CSIDL_DESKTOP = &H0
        CSIDL_INTERNET = &H1
        CSIDL_PROGRAMS = &H2
        CSIDL_CONTROLS = &H3
        CSIDL_PRINTERS = &H4
        CSIDL_PERSONAL = &H5
        CSIDL_FAVORITES = &H6
        CSIDL_STARTUP = &H7
        CSIDL_RECENT = &H8
        CSIDL_SENDTO = &H9
        CSIDL_BITBUCKET = &HA
        CSIDL_STARTMENU = &HB
        CSIDL_DESKTOPDIRECTORY = &H10
        CSIDL_DRIVES = &H11
        CSIDL_NETWORK = &H12
        CSIDL_NETHOOD = &H13
        CSIDL_FONTS = &H14
        CSIDL_TEMPLATES = &H15
        CSIDL_COMMON_STARTMENU = &H16
        CSIDL_COMMON_PROGRAMS = &H17
        CSIDL_COMMON_STARTUP = &H18
        CSIDL_COMMON_DESKTOPDIRECTORY = &H19
        CSIDL_APPDATA = &H1A
        CSIDL_PRINTHOOD = &H1B
        CSIDL_LOCAL_APPDATA = &H1C
        CSIDL_ALTSTARTUP = &H1D
        CSIDL_COMMON_ALTSTARTUP = &H1E
        CSIDL_COMMON_FAVORITES = &H1F
        CSIDL_INTERNET_CACHE = &H20
        CSIDL_COOKIES = &H21
        CSIDL_HISTORY = &H22
        CSIDL_COMMON_APPDATA = &H23
        CSIDL_WINDOWS = &H24
        CSIDL_SYSTEM = &H25
        CSIDL_PROGRAM_FILES = &H26
        CSIDL_MYPICTURES = &H27
        CSIDL_PROFILE = &H28
        CSIDL_SYSTEMX86 = &H29
        CSIDL_PROGRAM_FILESX86 = &H2A
        CSIDL_PROGRAM_FILES_COMMON = &H2B
        CSIDL_PROGRAM_FILES_COMMONX86 = &H2C
        CSIDL_COMMON_TEMPLATES = &H2D
        CSIDL_COMMON_DOCUMENTS = &H2E
        CSIDL_COMMON_ADMINTOOLS = &H2F
        CSIDL_ADMINTOOLS = &H30
        CSIDL_CONNECTIONS = &H31
        '#if (_WIN32_IE >= 0x0500)
        CSIDL_FLAG_CREATE = &H8000
        CSIDL_FLAG_DONT_VERIFY = &H4000
        ''' <summary>
        ''' The flags sit in the high byte covered by this mask; GetSpecialFolder applies no
        ''' masking, so an id with a flag set matches no case.
        ''' </summary>
        CSIDL_FLAG_MASK = &HFF00
    End Enum

    ''' <summary>
    ''' Ids without a case leave the return value at its default, Nothing.
    ''' </summary>
    Public Function GetSpecialFolder(ByVal pidl As CSIDL) As String
        On Error Resume Next

        Select Case pidl
            Case CSIDL.CSIDL_WINDOWS
                ' Read from the WINDIR environment variable, so the result is Nothing if that
                ' variable is unset.
                GetSpecialFolder = Environment.GetEnvironmentVariable("WINDIR")
            Case CSIDL.CSIDL_SYSTEM
                GetSpecialFolder = Environment.SystemDirectory
            Case CSIDL.CSIDL_PROGRAM_FILES
                GetSpecialFolder = FileIO.SpecialDirectories.ProgramFiles
            ' Both desktop ids give the user's Desktop folder.
            Case CSIDL.CSIDL_DESKTOP, CSIDL.CSIDL_DESKTOPDIRECTORY
                GetSpecialFolder = FileIO.SpecialDirectories.Desktop
            Case CSIDL.CSIDL_PERSONAL
                GetSpecialFolder = FileIO.SpecialDirectories.MyDocuments
            Case CSIDL.CSIDL_LOCAL_APPDATA
                GetSpecialFolder = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            Case CSIDL.CSIDL_APPDATA
                GetSpecialFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            Case CSIDL.CSIDL_COMMON_APPDATA
                GetSpecialFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        End Select

        On Error GoTo 0

    End Function

End Module
