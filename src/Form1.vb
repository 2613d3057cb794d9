' Runs one window that finds the game's save folder and install folder through the registry and
' lists each .d2s save by reading the character name, class and level from the first 48 bytes of
' the file. The save folder is copied into two folders under the install path, Backup and
' Backup_Safety, and can be restored from either of them. It can also be exported to or imported
' from a fixed folder on a floppy or a chosen USB drive, using CopyDirectory, GetFolderSize and
' GetFreeSpace. Rename and clone rewrite the name bytes of a save, recompute the header checksum,
' and move or copy the files that share its base name. Emergency restore, the imports, rename,
' clone and delete each end by rebuilding the list and calling BackupChars. Form1_Load must run
' first, because the path fields, launch argument and control states it sets are shared by every
' handler.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.IO.Path
Imports System.Reflection


''' <summary>
''' The public fields below are the state shared between handlers. Paths are set once in Form1_Load
''' and read everywhere else, and the scan fields are scratch values that every listing loop
''' overwrites.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The save folder read from the game's registry key. File names and patterns are appended to
    ''' it directly (SavePath &amp; "*.d2s"), so the code relies on the stored value already ending
    ''' in a backslash. When the lookup fails it holds the text "(Key Not Found)".
    ''' </summary>
    Public SavePath As String
    ''' <summary>
    ''' The game's install folder from the registry. Backup folders are built by appending "\Backup"
    ''' and "\Backup_Safety" to it, and Button2 makes it the current directory before starting the
    ''' game.
    ''' </summary>
    Public InstallPath As String
    ''' <summary>
    ''' The full path of the game executable. It is built in Form1_Load only when InstallPath was
    ''' found, which is also the only case in which Button2 becomes enabled.
    ''' </summary>
    Public ProgramPath As String
    ''' <summary>
    ''' The program that Button6 starts. It comes from the first of two registry lookups in
    ''' Form1_Load that yields a value.
    ''' </summary>
    Public TeamExePath As String
    ''' <summary>
    ''' RegDate, RegName and RegSerial come from the program's own registry key. Their fallback
    ''' texts decide whether the registration reminder appears or the extra menu items are enabled,
    ''' and RegName is also shown in the title bar.
    ''' </summary>
    Public RegDate As String
    Public RegName As String
    Public RegSerial As String
    ''' <summary>
    ''' The launch setting as text: "0", "1" or "2". It starts as "0", and that value stays in place
    ''' whenever Form1_Load takes the reminder branch and never reads the stored setting.
    ''' </summary>
    Public LaunchMode As String = "0"
    ''' <summary>
    ''' The argument text that Button2 passes to the game, derived from LaunchMode. Each non-empty
    ''' form begins with a space, for example " -w".
    ''' </summary>
    Public LaunchParam As String
    ''' <summary>
    ''' The number of header bytes read from each save, which is enough for every header offset the
    ''' listing uses: the name from 20, the class at 40 and the level at 43.
    ''' </summary>
    Public Const BlockSize As Integer = 48
    ''' <summary>
    ''' A VB array declared with upper bound BlockSize has 49 elements, indexes 0 to 48. Each scan
    ''' reads 48 bytes into indexes 0 to 47. The same array is reused for every save in every list.
    ''' </summary>
    Public ByteValues(BlockSize) As Byte
    ''' <summary>
    ''' The entire contents of a save that is being renamed or cloned. ReadBytes sizes it to the
    ''' file length, and it is written back in a single call, so the file keeps its length.
    ''' </summary>
    Public ByteBuffer() As Byte
    ''' <summary>
    ''' The folder that holds the running program. The startup sound and the help file are looked up
    ''' beside it.
    ''' </summary>
    Public AssemblyPath As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
    ''' <summary>
    ''' A reader that is reopened for each save and closed straight after its header is read, so no
    ''' save stays open while files are copied, renamed or deleted.
    ''' </summary>
    Public ChrFile As BinaryReader
    Public ChrEditFile As BinaryWriter
    ''' <summary>
    ''' BytesRead records how many header bytes arrived. It and the fields below are overwritten by
    ''' each listing loop and carry nothing useful from one call to the next.
    ''' </summary>
    Public BytesRead As Integer
    ''' <summary>
    ''' Receives a Date from File.GetLastWriteTime. The assignment converts it to text using the
    ''' current culture's date format.
    ''' </summary>
    Public LModified As String
    Public BufferFsize As Integer
    Public sNextFile As String
    ''' <summary>
    ''' The index used while walking the name bytes. Several handlers declare their own local Scan,
    ''' which hides this field inside those methods.
    ''' </summary>
    Public Scan As Integer
    Public ChrClass As String
    Public ChrName As String
    Public ChrLevel As String
    ''' <summary>
    ''' Seeded once in Form1_Load and then used only to pick the first background image.
    ''' </summary>
    Public RandomNum As System.Random
    ''' <summary>
    ''' The index 0 to 9 of the embedded background image now shown. Form1_Load sets it at random
    ''' and Form1_MouseDown steps it forward.
    ''' </summary>
    Public BackImageNum As Integer

    ''' <summary>
    ''' InitializeComponent creates the designer controls before Load runs. All other fields are
    ''' filled in Form1_Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Win32 Sleep blocks the calling thread, which here is the UI thread, so the form ignores
    ''' input during each pause. Each call is paired with Update so the status text is painted
    ''' before the pause starts.
    ''' </summary>
    Public Declare Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Integer)

    ''' <summary>
    ''' Runs once before the form is shown and fills every shared field. The registration values
    ''' decide the menu state and LaunchMode. The game key then gives SavePath and InstallPath, and
    ''' those two paths gate the backup and restore buttons and fill both lists. Each registry read
    ''' sits in a Try because OpenSubKey returns Nothing for a missing key, and GetValue on Nothing
    ''' throws. The Catch then supplies the same fallback text that a missing value would give, so a
    ''' missing key and a missing value lead down the same path.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RegKey As Microsoft.Win32.RegistryKey
        ' Now.Millisecond yields a seed from 0 to 999, so at most a thousand sequences can occur.
        ' Next(0, 10) returns 0 through 9, one of ten images.
        RandomNum = New System.Random(Now.Millisecond)
        BackImageNum = RandomNum.Next(0, 10)
        ' This Bitmap constructor loads an embedded resource named relative to the form type's
        ' namespace. Images 0.jpg to 9.jpg must therefore be compiled in as resources, and a
        ' missing one throws here.
        Me.BackgroundImage = New System.Drawing.Bitmap(Me.GetType(), BackImageNum & ".jpg")
        ToolTip1.SetToolTip(TextBox2, "This shows the result of the registry scan for Diablo II on your computer.")
        ToolTip1.SetToolTip(TextBox1, "This shows the folder where Diablo II keeps your current in-game characters.")
        ToolTip1.SetToolTip(ListBox1, "These are your current in-game characters.")
        ToolTip1.SetToolTip(ListBox2, "These are your backup characters.")
        ToolTip1.SetToolTip(Button4, "This opens the main folder where Diablo II is installed on your computer.")
        ToolTip1.SetToolTip(Button5, "This will backup your current in-game characters.")
        ToolTip1.SetToolTip(Button3, "This will restore your current in-game characters from the backup.")
        ToolTip1.SetToolTip(Button2, "This will run Diablo II and shut this program down.")
        ToolTip1.SetToolTip(Button1, "Thank you for using Diablo II Character Manager.")
        ToolTip1.SetToolTip(Button6, "This will start up Teamspeak.")
        Dim TunePlayer As New SoundClass
        ' PlaySoundFile starts playback asynchronously, so Load carries on reading the registry
        ' while the sound plays.
        TunePlayer.PlaySoundFile(AssemblyPath & "\Diablotown.wav")

        ' The key is opened writable (second argument True) so that a missing LaunchMode value can
        ' be written back further down.
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\WelvaVik\Diablo II Character Manager", True)

        Try
            RegDate = RegKey.GetValue("RegDate", "00/00/00").ToString
        Catch RegScanError As Exception
            RegDate = "00/00/00"
        End Try

        Try
            RegName = RegKey.GetValue("RegName", "Unregistered!").ToString
        Catch RegScanError As Exception
            RegName = "Unregistered!"
        End Try

        Try
            RegSerial = RegKey.GetValue("RegSerial", "Invalid").ToString
        Catch RegScanError As Exception
            RegSerial = "Invalid"
        End Try

        ' The reminder appears when the date or the name still has its fallback text, or when the
        ' serial equals "00000". Otherwise four menu items are enabled and the stored launch mode
        ' is read. In the reminder branch LaunchMode keeps its "0" initializer.
        If RegDate = "00/00/00" Or RegName = "Unregistered!" Or RegSerial = "00000" Then
            MsgBox("This nag screen has appeared because you have not yet registered this program!" & vbNewLine & "Doing so is free and will also speed up the startup of this software from then on!" & vbNewLine & vbNewLine & "It will also enable the full menu options." & vbNewLine & vbNewLine & "This program is registered to: [" & RegName & "]" & vbNewLine & "Date Of Registration: " & RegDate & vbNewLine & "Your Serial Number Is: " & RegSerial & vbNewLine & vbNewLine & "To register, just email your full name and any comments on this program to:" & vbNewLine & vbNewLine & "register@chrtool.example" & vbNewLine & vbNewLine & "Your individual registration file will then be emailed back to you as soon as possible." & vbNewLine & vbNewLine & "Registration allows us to receive better feedback to improve future versions," & vbNewLine & "as well as logging how many people are actively using this program!" & vbNewLine & vbNewLine & "Thank you for your support!")
        Else
            MenuItem1.Enabled = True
            MenuItem16.Enabled = True
            MenuItem11.Enabled = True
            MenuItem31.Enabled = True
            Try
                ' A key that exists but lacks the value gives "Not Found", which is handled just
                ' below. A missing key makes GetValue throw, and the Catch sets "0" directly.
                LaunchMode = RegKey.GetValue("LaunchMode", "Not Found").ToString
            Catch RegScanError As Exception
                LaunchMode = "0"
            End Try
            ' A missing value is taken as "0" and written back so later starts find it. A failed
            ' write is ignored.
            If LaunchMode = "Not Found" Then
                LaunchMode = "0"
                Try
                    RegKey.SetValue("LaunchMode", "0")
                    RegKey.Flush()
                Catch SaveError As Exception
                End Try
            End If
            Try
                ' Close on a key that is Nothing throws, and that exception is ignored like the
                ' others.
                RegKey.Close()
            Catch CloseError As Exception
            End Try
        End If

        ' Turns the stored mode into a checked menu item and an argument string. Example: a stored
        ' "1" checks MenuItem34 alone and makes Button2 start the game with " -w". Stored text
        ' other than "0", "1" or "2" matches no case, so no item is checked and LaunchParam stays
        ' Nothing.
        Select Case LaunchMode
            Case "0"
                MenuItem33.Checked = True
                MenuItem34.Checked = False
                MenuItem35.Checked = False
                LaunchParam = ""
            Case "1"
                MenuItem33.Checked = False
                MenuItem34.Checked = True
                MenuItem35.Checked = False
                LaunchParam = " -w"
            Case "2"
                MenuItem33.Checked = False
                MenuItem34.Checked = False
                MenuItem35.Checked = True
                LaunchParam = " -w -nofixaspect"
        End Select

        ' The title shows the registered name in brackets, or "[Unregistered!]" when the value was
        ' missing.
        Text = "Diablo II Character Manager " & "[" & RegName & "]"
        ' Opens the game's key read-only. The same RegKey variable is used again below to read
        ' InstallPath from this key.
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Blizzard Entertainment\Diablo II", False)

        Try
            SavePath = RegKey.GetValue("Save Path", "(Key Not Found)").ToString
        Catch RegScanError As Exception
            SavePath = "(Key Not Found)"
        End Try

        ' When the lookup failed, TextBox1 shows the placeholder text itself.
        TextBox1.Text = SavePath
        If SavePath = "(Key Not Found)" Then
            TextBox2.Text = "Bad: Diablo II Registry Keys Were Not Found!"
            Panel1.BackColor = System.Drawing.Color.Red
            ListBox1.Items.Add("(No Characters Found)")
            ListBox2.Items.Add("(No Characters Found)")
        Else
            TextBox2.Text = "Diablo II: Installed. Character Manager: Ready!"
            ' Dir with a pattern starts a search and returns the bare file name of the first
            ' match, or "" when there is none. Each later Dir() with no arguments returns the next
            ' match. The search state is held globally, so nothing inside this loop may start a
            ' new Dir search without losing the current one.
            sNextFile = Dir(SavePath & "*.d2s")
            If sNextFile = "" Then ListBox1.Items.Add("(No Characters Found)")
            Do While sNextFile <> ""
                ' The last-write time is taken before the file is opened, so reading the header
                ' does not affect it.
                LModified = File.GetLastWriteTime(SavePath & sNextFile)
                ' Opens the save read-only and closes it right after the 48-byte read, before the
                ' next Dir() call.
                ChrFile = New BinaryReader(File.Open(SavePath & sNextFile, FileMode.Open, FileAccess.Read))
                BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                ChrFile.Close()
                ChrName = ""
                ' The name begins at header index 20 and runs up to the first zero byte. Each byte
                ' becomes one character through Chr. Rename and clone zero indexes 20 to 34, so a
                ' name of at most 15 bytes always ends with a zero inside that range.
                Scan = 20
                Do While ByteValues(Scan) <> 0
                    ChrName = ChrName + Chr(ByteValues(Scan))
                    Scan = Scan + 1
                Loop
                ' Choose counts from 1, so the class code at index 40 is shifted by one. Code 0
                ' selects the first name in the list and code 6 selects the last.
                ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                ' Str puts a leading space before a non-negative number. A level byte of 85 gives
                ' " 85", so the entry reads "Level 85".
                ChrLevel = Str(ByteValues(43))
                ' Fixed columns come from padding: the name to 15 characters and the class to 11.
                ' Example: a save named Abcd, class code 1, level 5 gives "Abcd" plus 11 spaces, "
                ' : ", the second class name plus 2 spaces, ": Level 5  : Last Modified ", and
                ' then the date.
                ListBox1.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                sNextFile = Dir()
            Loop
        End If

        Try
            InstallPath = RegKey.GetValue("InstallPath", "(Key Not Found)").ToString
        Catch RegScanError As Exception
            InstallPath = "(Key Not Found)"
        End Try


        ' Button4 and Button2 are enabled only here, when the install path was found, so their
        ' handlers can rely on InstallPath and ProgramPath being set.
        If InstallPath <> "(Key Not Found)" Then
            Button4.Enabled = True
            ' Either stored form produces one separator before the executable name. Example:
            ' "C:\Game" and "C:\Game\" both lead to "C:\Game\" followed by the file name.
            If InstallPath.EndsWith("\") Then
                ProgramPath = InstallPath & "Diablo II.exe"
            Else
                ProgramPath = InstallPath & "\Diablo II.exe"
            End If
            Button2.Enabled = True
        End If

        ' Backup and floppy export are offered only when the save folder exists.
        Dim OriginalBackup As New DirectoryInfo(SavePath)
        If OriginalBackup.Exists Then
            Button5.Enabled = True
            MenuItem17.Visible = True
        End If

        ' The backup list is built from InstallPath\Backup with the same header parse as the save
        ' list. Button3 and MenuItem18 appear only if the folder exists here, and BackupChars
        ' turns them on later once it has created the folder.
        Dim Backup As New DirectoryInfo(InstallPath & "\Backup")
        If Backup.Exists Then
            Button3.Enabled = True
            MenuItem18.Visible = True
            sNextFile = Dir(InstallPath & "\Backup\*.d2s")
            If sNextFile = "" Then ListBox2.Items.Add("(No Characters Found)")
            Do While sNextFile <> ""
                LModified = File.GetLastWriteTime(InstallPath & "\Backup\" & sNextFile)
                ChrFile = New BinaryReader(File.Open(InstallPath & "\Backup\" & sNextFile, FileMode.Open, FileAccess.Read))
                BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                ChrFile.Close()
                ChrName = ""
                Scan = 20
                Do While ByteValues(Scan) <> 0
                    ChrName = ChrName + Chr(ByteValues(Scan))
                    Scan = Scan + 1
                Loop
                ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                ChrLevel = Str(ByteValues(43))
                ListBox2.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                sNextFile = Dir()
            Loop
        Else
            ' The missing-key branch above may already have put the placeholder in this list, so
            ' it is cleared first to keep a single entry.
            ListBox2.Items.Clear()
            ListBox2.Items.Add("(No Characters Found)")
        End If

        Dim Backup_Safety As New DirectoryInfo(InstallPath & "\Backup_Safety")
        ' MenuItem6 (emergency restore) is shown only while the safety folder exists, and
        ' BackupChars keeps it in step afterwards.
        If Backup_Safety.Exists Then
            MenuItem6.Visible = True
        End If

        ' The default value of this class key's DefaultIcon subkey is taken as the program to
        ' start. If it is absent, a second class key's open command is tried below.
        RegKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("teamspeak\DefaultIcon", False)

        Try
            TeamExePath = RegKey.GetValue("", "(Key Not Found)").ToString
        Catch RegScanError As Exception
            TeamExePath = "(Key Not Found)"
        End Try

        Try
            RegKey.Close()
        Catch CloseError As Exception
        End Try

        If TeamExePath = "(Key Not Found)" Then
            Dim TeamspeakV3RegKey As Microsoft.Win32.RegistryKey
            ' This fallback lookup is tried only when the first key gave no value.
            TeamspeakV3RegKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("ts3file\shell\open\command\", False)
            Try
                TeamExePath = TeamspeakV3RegKey.GetValue("", "(Key Not Found)").ToString
            Catch RegScanError As Exception
                TeamExePath = "(Key Not Found)"
            End Try
            Try
                RegKey.Close()
            Catch CloseError As Exception
            End Try
            If TeamExePath <> "(Key Not Found)" Then
                ' The last five characters of the command text are dropped before it is used as
                ' the program to start. Example: a 30-character value becomes its first 25. A
                ' value of five characters or fewer is kept whole.
                If TeamExePath.Length > 5 Then TeamExePath = TeamExePath.Substring(0, TeamExePath.Length - 5)
                Button6.Enabled = True
            End If
        Else
            ' A value found by the first lookup is used unchanged.
            Button6.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Copies every file of SourcePath into DestPath, then recurses into each subfolder, so the
    ''' whole tree is reproduced. The destination's parent must already exist, and the destination
    ''' itself is created when missing. A missing source or parent throws DirectoryNotFoundException
    ''' before any file is copied. With Overwrite False, a file that already exists at the
    ''' destination is left untouched and gets no progress message.
    ''' </summary>
    Sub CopyDirectory(ByVal SourcePath As String, ByVal DestPath As String, ByVal Overwrite As Boolean)

        Dim SourceDir As New DirectoryInfo(SourcePath)
        Dim DestDir As New DirectoryInfo(DestPath)

        If SourceDir.Exists Then
            ' Only the last folder level is ever created. If the parent is missing too, the copy
            ' stops here with nothing written.
            If Not DestDir.Parent.Exists Then
                Throw New DirectoryNotFoundException _
                    ("Destination directory does not exist: " & DestDir.Parent.FullName)
            End If

            If Not DestDir.Exists Then
                DestDir.Create()
            End If

            ' TextBox3 shows progress file by file. Update forces a repaint, because the UI thread
            ' is busy copying and would not paint otherwise. The 75 ms Sleep keeps each name
            ' readable, so a folder of 40 files takes at least 3 seconds.
            TextBox3.Visible = True
            For Each SourceFile As FileInfo In SourceDir.GetFiles
                If Overwrite Then
                    SourceFile.CopyTo(Path.Combine(DestDir.FullName, SourceFile.Name), True)
                    TextBox3.Text = "Processing File: " & SourceFile.Name
                    Update()
                    Sleep(75)
                Else
                    If Not File.Exists(Path.Combine(DestDir.FullName, SourceFile.Name)) Then
                        SourceFile.CopyTo(Path.Combine(DestDir.FullName, SourceFile.Name), False)
                        TextBox3.Text = "Processing File: " & SourceFile.Name
                        Update()
                        Sleep(75)
                    End If
                End If
            Next

            ' Each subfolder is copied by a recursive call with the same Overwrite flag. Each
            ' nested call ends by showing "Done." and hiding TextBox3, and the next nested call
            ' shows it again.
            For Each SourceSubDir As DirectoryInfo In SourceDir.GetDirectories
                CopyDirectory(SourceSubDir.FullName, Path.Combine(DestDir.FullName, SourceSubDir.Name), Overwrite)
            Next
            ' "Done." stays on screen for 100 ms before the box is cleared and hidden.
            TextBox3.Text = "Done."
            Update()
            Sleep(100)
            TextBox3.Text = ""
            TextBox3.Visible = False
            Update()
        Else
            Throw New DirectoryNotFoundException _
                ("Source directory does not exist: " & SourceDir.FullName)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the folder and everything in it, because Delete(True) is recursive, and returns
    ''' True. Any exception, a missing folder included, returns False instead of propagating. The
    ''' callers in this form check existence first and do not read the result. A delete that stops
    ''' part way therefore leaves its remaining files, and the copy that follows writes over any
    ''' with matching names.
    ''' </summary>
    Public Function DeleteFolder(ByVal strPath As String) As Boolean

        ' Dependencies: None
        ' Summary: Deletes the given folder
        Dim diPath As New DirectoryInfo(strPath)

        Try
            diPath.Delete(True)
            Return True

        Catch
            Return False

        End Try

    End Function


    ''' <summary>
    ''' Adds up file lengths in bytes, using the function name itself as the running total, which
    ''' starts at 0. Subfolders are added through recursion with IncludeSubFolders at its default
    ''' True. Example: two files of 1,000 and 500 bytes plus a subfolder holding 300 bytes give
    ''' 1,800. A failure while reading one folder's files is swallowed, and the files counted before
    ''' it stay in the total. The subfolder listing is not wrapped, so an error there propagates to
    ''' the caller.
    ''' </summary>
    Public Function GetFolderSize(ByVal DirPath As String, _
                                  Optional ByVal IncludeSubFolders As _
                                  Boolean = True) As Long
        Dim DirInfo As New System.IO.DirectoryInfo(DirPath)
        Dim FileInfo As System.IO.FileInfo
        Dim SubDirInfo As System.IO.DirectoryInfo

        Try
            For Each FileInfo In DirInfo.GetFiles
                GetFolderSize += FileInfo.Length
            Next
        Catch
        End Try

        If IncludeSubFolders Then
            For Each SubDirInfo In DirInfo.GetDirectories
                GetFolderSize += GetFolderSize(SubDirInfo.FullName)
            Next
        End If

    End Function


    ''' <summary>
    ''' Binds the ANSI entry point. The three ByRef Long arguments receive 64-bit byte counts, and a
    ''' nonzero return value means the call succeeded.
    ''' </summary>
    Private Declare Function GetDiskFreeSpaceEx Lib "kernel32" _
        Alias "GetDiskFreeSpaceExA" (ByVal LpDirectoryName As String, ByRef LpFreeBytesAvailableToCaller As Long, _
        ByRef LpTotalNumberOfBytes As Long, ByRef LpTotalNumberOfFreeBytes As Long) As Integer

    ''' <summary>
    ''' Returns the total free bytes on the volume that holds Drive, not the figure limited by the
    ''' caller's quota. It throws a plain Exception when the call reports failure, for example when
    ''' the drive cannot be read.
    ''' </summary>
    Public Function GetFreeSpace(ByVal Drive As String) As Long
        Dim Succeeded As Long, TotalFreeBytes As Long, TotalBytes As Long, FreeBytesAvailable As Long

        Succeeded = GetDiskFreeSpaceEx(Drive, FreeBytesAvailable, TotalBytes, TotalFreeBytes)

        If Succeeded > 0 Then
            Return TotalFreeBytes
        Else
            Throw New System.Exception("Invalid or unreadable drive.")
        End If

    End Function

    ''' <summary>
    ''' Ends the application directly. The menu handler MenuItem7 does the same.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Makes the install folder the current directory and starts the game with LaunchParam. It then
    ''' blocks the UI thread in WaitForExit until the game closes, after which the whole application
    ''' exits. Any exception from starting or waiting is swallowed, so a failed launch leaves the
    ''' manager open and unchanged.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Both branches set the same folder. The second adds the trailing separator the first
        ' already has.
        If InstallPath.EndsWith("\") Then
            System.IO.Directory.SetCurrentDirectory(InstallPath)
        Else
            System.IO.Directory.SetCurrentDirectory(InstallPath & "\")
        End If
        Try
            Dim p As Process = Process.Start(ProgramPath, LaunchParam)
            p.WaitForExit()
            p.Close()
            Application.Exit()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        BackupChars()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        RestoreChars()
    End Sub

    ''' <summary>
    ''' Replaces both copies of the save folder. Backup is deleted and copied again from SavePath,
    ''' then Backup_Safety the same way, so after a backup the two folders hold the same files. The
    ''' backup list is then rebuilt from Backup, and the restore button and menus are shown
    ''' according to which folders now exist. If the save folder is missing, nothing is copied and
    ''' the save list shows the placeholder instead.
    ''' </summary>
    Public Sub BackupChars()
        Dim OriginalBackup As New DirectoryInfo(SavePath)

        If OriginalBackup.Exists Then
            ' The progress entry stays while both copies run and is cleared before the rescan.
            ListBox2.Items.Clear()
            ListBox2.Items.Add("[Backing Up] . . .")
            Dim Backup As New DirectoryInfo(InstallPath & "\Backup")
            If Backup.Exists Then
                ' Deleting first means a save removed from the save folder since the last backup
                ' does not survive in the new copy. CopyDirectory recreates the folder.
                DeleteFolder(InstallPath & "\Backup")
            End If
            CopyDirectory(SavePath, InstallPath & "\Backup", True)
            Dim Backup_Safety As New DirectoryInfo(InstallPath & "\Backup_Safety")
            If Backup_Safety.Exists Then
                DeleteFolder(InstallPath & "\Backup_Safety")
            End If
            ' The safety copy is taken from SavePath again, not from Backup, so each copy is made
            ' directly from the saves.
            CopyDirectory(SavePath, InstallPath & "\Backup_Safety", True)

            Backup = New DirectoryInfo(InstallPath & "\Backup")
            If Backup.Exists Then
                Button3.Enabled = True
                MenuItem18.Visible = True
            End If

            ListBox2.Items.Clear()
            sNextFile = Dir(InstallPath & "\Backup\*.d2s")
            If sNextFile = "" Then ListBox2.Items.Add("(No Characters Found)")
            Do While sNextFile <> ""
                LModified = File.GetLastWriteTime(InstallPath & "\Backup\" & sNextFile)
                ChrFile = New BinaryReader(File.Open(InstallPath & "\Backup\" & sNextFile, FileMode.Open, FileAccess.Read))
                BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                ChrFile.Close()
                ChrName = ""
                Scan = 20
                Do While ByteValues(Scan) <> 0
                    ChrName = ChrName + Chr(ByteValues(Scan))
                    Scan = Scan + 1
                Loop
                ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                ChrLevel = Str(ByteValues(43))
                ListBox2.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                sNextFile = Dir()
            Loop
            ' A 200 ms pause before the success box.
            Sleep(200)
            MessageBox.Show("Your Diablo II Characters Have Been Safely Backed Up!", "Success!")
        Else
            MessageBox.Show("There Are No Diablo II Characters To Backup!")
            ListBox1.Items.Clear()
            ListBox1.Items.Add("(No Characters Found)")
        End If

        ' This runs in both branches, so the emergency-restore menu always matches whether the
        ' safety folder exists at this point.
        Dim Backup_Safety2 As New DirectoryInfo(InstallPath & "\Backup_Safety")
        If Backup_Safety2.Exists Then
            MenuItem6.Visible = True
        Else
            MenuItem6.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, copies Backup over SavePath with overwrite. Save files that have no copy
    ''' in Backup stay where they are, so the result is a merge in which the backup version wins
    ''' each name clash. The save list is rebuilt, and the backup button follows whether SavePath
    ''' exists. Unlike the other actions that change saves, this one does not call BackupChars.
    ''' </summary>
    Public Sub RestoreChars()
        Dim MsgToDisplay As String
        Dim Result As Integer
        MsgToDisplay = "Are You Sure You Want To Restore Your Characters?"
        ' MessageBox.Show returns a DialogResult that is stored in an Integer. OK has the value 1,
        ' and the test below compares against that.
        Result = MessageBox.Show(MsgToDisplay, "Confirm Restore", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = DialogResult.OK Then
            ListBox1.Items.Clear()
            ListBox1.Items.Add("[Restoring From Backup] . . .")
            ' Its two callers, Button3 and MenuItem18, are enabled only once Backup exists, which
            ' Form1_Load and BackupChars check.
            CopyDirectory(InstallPath & "\Backup", SavePath, True)
            ListBox1.Items.Clear()
            sNextFile = Dir(SavePath & "*.d2s")
            If sNextFile = "" Then ListBox1.Items.Add("(No Characters Found)")
            Do While sNextFile <> ""
                LModified = File.GetLastWriteTime(SavePath & sNextFile)
                ChrFile = New BinaryReader(File.Open(SavePath & sNextFile, FileMode.Open, FileAccess.Read))
                BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                ChrFile.Close()
                ChrName = ""
                Scan = 20
                Do While ByteValues(Scan) <> 0
                    ChrName = ChrName + Chr(ByteValues(Scan))
                    Scan = Scan + 1
                Loop
                ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                ChrLevel = Str(ByteValues(43))
                ListBox1.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                sNextFile = Dir()
            Loop

            Dim OriginalBackup As New DirectoryInfo(SavePath)
            If OriginalBackup.Exists Then
                Button5.Enabled = True
                MenuItem17.Visible = True
            Else
                Button5.Enabled = False
                MenuItem17.Visible = False
            End If

            Sleep(200)
            MessageBox.Show("Your Diablo II Characters Have Been Restored!", "Success!")
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as RestoreChars but uses Backup_Safety as the source, and ends by
    ''' calling BackupChars. That call rewrites both Backup and Backup_Safety from the restored save
    ''' folder. The safety copy then holds the restored files together with any saves the restore
    ''' did not overwrite.
    ''' </summary>
    Public Sub EmergencyRestore()
        Dim MsgToDisplay As String
        Dim Result As Integer
        MsgToDisplay = "Caution: This Will Restore Your Characters From The Emergency Backup!" & vbNewLine & "A Second Safety Backup Is Made Everytime You Make A Normal Backup." & vbNewLine & "You Should Only Use This If Your Normal Backup Has Been Corrupt Or Lost," & vbNewLine & "And/Or Your Current Game Characters Have Been Corrupt Or Lost." & vbNewLine & "A New Fresh Backup (And Safety) Will Also Be Made, If You Continue." & vbNewLine & "Are You Sure You Want To Restore Your Characters From The Safety Backup?"
        Result = MessageBox.Show(MsgToDisplay, "Confirm Emergency Restore", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = DialogResult.OK Then
            ListBox1.Items.Clear()
            ListBox1.Items.Add("[Restoring From Emergency Backup!] . . .")
            ' Copies with overwrite, so existing saves of the same names are replaced by the
            ' safety versions.
            CopyDirectory(InstallPath & "\Backup_Safety", SavePath, True)
            ListBox1.Items.Clear()
            sNextFile = Dir(SavePath & "*.d2s")
            If sNextFile = "" Then ListBox1.Items.Add("(No Characters Found)")
            Do While sNextFile <> ""
                LModified = File.GetLastWriteTime(SavePath & sNextFile)
                ChrFile = New BinaryReader(File.Open(SavePath & sNextFile, FileMode.Open, FileAccess.Read))
                BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                ChrFile.Close()
                ChrName = ""
                Scan = 20
                Do While ByteValues(Scan) <> 0
                    ChrName = ChrName + Chr(ByteValues(Scan))
                    Scan = Scan + 1
                Loop
                ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                ChrLevel = Str(ByteValues(43))
                ListBox1.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                sNextFile = Dir()
            Loop


            Dim OriginalBackup As New DirectoryInfo(SavePath)
            If OriginalBackup.Exists Then
                Button5.Enabled = True
                MenuItem17.Visible = True
            Else
                Button5.Enabled = False
                MenuItem17.Visible = False
            End If

            Sleep(200)
            MessageBox.Show("Your Diablo II Characters Have Been Restored From The Safety Backup!", "Success!")
            ' Runs after the success box, so both backup folders take the state that was just
            ' restored.
            BackupChars()
        End If
    End Sub


    ''' <summary>
    ''' MenuItem6 is visible only while Backup_Safety exists.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        EmergencyRestore()
    End Sub

    ''' <summary>
    ''' The path is wrapped in quotes so a folder name containing spaces reaches explorer as one
    ''' argument.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Process.Start("explorer.exe", """" & InstallPath & """")
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Shows the dialog modally. The instance is created fresh on each click and is not kept
    ''' afterwards.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim frmTemp As New Form2
        frmTemp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the dialog modally, the same way as the handler above.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim frmTemp As New Form3
        frmTemp.ShowDialog()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        BackupChars()
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        RestoreChars()
    End Sub

    ''' <summary>
    ''' Opens a web page through the shell, which hands it to the default browser.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Process.Start("http://www.diablo4.fr/diablo2/wallpapers.shtml")
    End Sub


    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Process.Start("http://www.chrtool.example/index.htm")
    End Sub

    ''' <summary>
    ''' Exports the save folder to a fixed folder on drive A. The prompt repeats until the user
    ''' cancels or the disk's free space is at least the folder size, and both values are measured
    ''' again each round so the user can change disks in between. Once there is enough space, any
    ''' earlier export folder is deleted and the save folder is copied there with overwrite.
    ''' </summary>
    Private Sub MenuItem17_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Dim OriginalBackup As New DirectoryInfo(SavePath)
        If OriginalBackup.Exists Then
            Dim MsgToDisplay As String
            Dim Result As Integer
            Dim DiskFreeSpace As Long
            Dim SaveFolderSize As Long
            Dim ReportOutput As String
            MsgToDisplay = "Please Insert A Floppy Disk Before You Click OK!" & vbNewLine & "You Need To Have A Certain Amount Of Free Space On It." & vbNewLine & "This Will Be Checked For When You Click OK." & vbNewLine & "Are You Sure You Want Continue?"
            ' On Cancel the size variables are not updated, and the Result test alone ends the
            ' loop. Example: a 50,000-byte folder with 40,000 free bytes repeats the prompt, while
            ' 60,000 free bytes end it with Result still OK and let the copy run.
            Do
                Result = MessageBox.Show(MsgToDisplay, "Export Characters (To Floppy)", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                If Result = DialogResult.OK Then
                    Cursor.Current = Cursors.WaitCursor
                    ' Both sizes are in bytes. The report divides by 1024 and formats with "F",
                    ' fixed-point with two decimals by default, so 51,200 bytes appear as 50.00
                    ' KBytes.
                    SaveFolderSize = GetFolderSize(SavePath, True)
                    DiskFreeSpace = GetFreeSpace("A:\")
                    If SaveFolderSize > DiskFreeSpace Then
                        ReportOutput = "Please Insert Another Floppy, Or Free Some Space Up On It!"
                    Else
                        ReportOutput = "This Floppy Has Enough Free Space On It!"
                    End If
                    Cursor.Current = Cursors.Default
                    MessageBox.Show("The Size Of Your Current Character Folder Is: " & (GetFolderSize(SavePath, True) / 1024).ToString("F") & " KBytes." & vbNewLine & "The Free Space On Your Floppy Disk Is " & (DiskFreeSpace / 1024).ToString("F") & " KBytes." & vbNewLine & vbNewLine & ReportOutput, "Disk Space Report:")
                End If
            Loop Until Result <> DialogResult.OK Or DiskFreeSpace >= SaveFolderSize
            If Result = DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                ' The old export is removed first so the disk holds only the current set of saves.
                Dim OriginalExportBackup As New DirectoryInfo("A:\Diablo II Character Manager Export")
                If OriginalExportBackup.Exists Then
                    DeleteFolder("A:\Diablo II Character Manager Export")
                End If
                CopyDirectory(SavePath, "A:\Diablo II Character Manager Export", True)
                Cursor.Current = Cursors.Default
                MessageBox.Show("Your Diablo II Characters Have Been Safely Backed Up." & vbNewLine & "You Can Now Remove The Floppy Disk!", "Success!")
            End If
        Else
            MessageBox.Show("There Are No Diablo II Characters To Backup!")
            ListBox1.Items.Clear()
            ListBox1.Items.Add("(No Characters Found)")
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, copies the export folder from drive A over SavePath with overwrite and
    ''' rebuilds the save list. It updates the backup button from whether SavePath exists and then
    ''' calls BackupChars, so both backup folders take the imported state. Saves that are not on the
    ''' disk stay in the save folder.
    ''' </summary>
    Private Sub MenuItem18_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        Dim MsgToDisplay As String
        Dim Result As Integer
        MsgToDisplay = "Please Insert Your Previously Made Export Floppy!" & vbNewLine & "Make Sure The Disk Is Inserted Before You Click OK." & vbNewLine & "Any Characters On The Floppy That Exist In Your" & vbNewLine & "Diablo II Current Characters Folder Will Be Overwritten." & vbNewLine & "After The Import, A New Fresh Backup (And Safety)" & vbNewLine & "Will Also Be Made On Your Hard Disk!" & vbNewLine & "Are You Sure You Want Continue?"
        Result = MessageBox.Show(MsgToDisplay, "Import Characters (From Floppy)", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = DialogResult.OK Then
            Dim OriginalImportBackup As New DirectoryInfo("A:\Diablo II Character Manager Export")
            ' If the export folder is missing, nothing is copied and the backups are left
            ' untouched.
            If OriginalImportBackup.Exists Then
                Cursor.Current = Cursors.WaitCursor
                CopyDirectory("A:\Diablo II Character Manager Export", SavePath, True)
                Cursor.Current = Cursors.Default
                MessageBox.Show("Your Diablo II Characters Have Been Imported." & vbNewLine & "You Can Now Remove The Floppy Disk!")
                ListBox1.Items.Clear()
                sNextFile = Dir(SavePath & "*.d2s")
                If sNextFile = "" Then ListBox1.Items.Add("(No Characters Found)")
                Do While sNextFile <> ""
                    LModified = File.GetLastWriteTime(SavePath & sNextFile)
                    ChrFile = New BinaryReader(File.Open(SavePath & sNextFile, FileMode.Open, FileAccess.Read))
                    BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                    ChrFile.Close()
                    ChrName = ""
                    Scan = 20
                    Do While ByteValues(Scan) <> 0
                        ChrName = ChrName + Chr(ByteValues(Scan))
                        Scan = Scan + 1
                    Loop
                    ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                    ChrLevel = Str(ByteValues(43))
                    ListBox1.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                    sNextFile = Dir()
                Loop

                Dim OriginalBackup As New DirectoryInfo(SavePath)
                If OriginalBackup.Exists Then
                    Button5.Enabled = True
                    MenuItem17.Visible = True
                Else
                    Button5.Enabled = False
                    MenuItem17.Visible = False
                End If

                ' Rebuilds both backup folders from the save folder as it stands after the import.
                BackupChars()
            Else
                MessageBox.Show("No Exported Characters Were Found On The Floppy!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists the exported saves on drive A in Form4's second list without copying anything. It uses
    ''' the same header parse as the main lists and then shows Form4 modally. The local variable has
    ''' the same name as its type, so inside this method Form4 refers to this new instance.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim Form4 As New Form4
        Dim MsgToDisplay As String
        Dim Result As Integer
        MsgToDisplay = "Please Insert Your Previously Made Export Floppy." & vbNewLine & "Make Sure The Disk Is Inserted Before You Click OK." & vbNewLine & "This Will List Information Stored On Your Floppy Only." & vbNewLine & "There Is No 'Last Modified Time' Information Available!" & vbNewLine & "Are You Sure You Want Continue?"
        Result = MessageBox.Show(MsgToDisplay, "View Characters (Stored On Floppy)", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = DialogResult.OK Then
            ' The trailing backslash makes the pattern and file paths below a plain concatenation.
            Dim OriginalExportBackup As New DirectoryInfo("A:\Diablo II Character Manager Export\")
            If OriginalExportBackup.Exists Then
                Cursor.Current = Cursors.WaitCursor
                Form4.ListBox2.Items.Clear()
                sNextFile = Dir("A:\Diablo II Character Manager Export\*.d2s")
                If sNextFile = "" Then Form4.ListBox2.Items.Add("(No Characters Found)")
                Do While sNextFile <> ""
                    LModified = File.GetLastWriteTime("A:\Diablo II Character Manager Export\" & sNextFile)
                    ChrFile = New BinaryReader(File.Open("A:\Diablo II Character Manager Export\" & sNextFile, FileMode.Open, FileAccess.Read))
                    BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                    ChrFile.Close()
                    ChrName = ""
                    Scan = 20
                    Do While ByteValues(Scan) <> 0
                        ChrName = ChrName + Chr(ByteValues(Scan))
                        Scan = Scan + 1
                    Loop
                    ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                    ChrLevel = Str(ByteValues(43))
                    Form4.ListBox2.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                    sNextFile = Dir()
                Loop
                Cursor.Current = Cursors.Default
                Form4.ShowDialog()
            Else
                MessageBox.Show("No Exported Characters Were Found On The Floppy!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same check-then-copy flow as the floppy export, but the drive is picked in a folder
    ''' dialog each round. The folder size is reported in kilobytes and the free space in megabytes.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        Dim MsgToDisplay As String
        Dim Result As Integer
        Dim DiskFreeSpace As Long
        Dim SaveFolderSize As Long
        Dim ReportOutput As String
        Dim UsbDrive As String = ""
        Dim OriginalBackup As New DirectoryInfo(SavePath)
        MsgToDisplay = "Please Insert A USB Memory Stick Before You Click OK!" & vbNewLine & "You Need To Have A Certain Amount Of Free Space On It." & vbNewLine & "This Will Be Checked For When You Click OK." & vbNewLine & "Are You Sure You Want Continue?"
        If OriginalBackup.Exists Then
            Do
                Result = MessageBox.Show(MsgToDisplay, "Export Characters (To USB Stick)", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                If Result = DialogResult.OK Then
                    ' The dialog starts at the computer root so drive letters are listed at the
                    ' top level.
                    Dim Browser As New FolderBrowserDialog()
                    With Browser
                        .RootFolder = Environment.SpecialFolder.MyComputer
                        .Description = "Click The Drive Letter Of Your USB Stick Below Then Click OK" & vbNewLine & "There is no need to select a folder, the drive letter will do!"
                        ' Only the first three characters of the chosen path are kept, so any
                        ' folder reduces to its drive root: "E:\Games\D2" gives "E:\". If the
                        ' dialog is cancelled, UsbDrive stays "".
                        If (.ShowDialog = System.Windows.Forms.DialogResult.OK) Then UsbDrive = .SelectedPath.Substring(0, 3)
                    End With
                    Cursor.Current = Cursors.WaitCursor
                    SaveFolderSize = GetFolderSize(SavePath, True)
                    DiskFreeSpace = GetFreeSpace(UsbDrive)
                    If SaveFolderSize > DiskFreeSpace Then
                        ReportOutput = "Please Insert Another USB Stick, Or Free Some Space Up On It!"
                    Else
                        ReportOutput = "This USB Stick Has Enough Free Space On It!"
                    End If
                    Cursor.Current = Cursors.Default
                    ' Free space is divided by 1024 * 1024. Example: 8,388,608 bytes show as 8.00
                    ' MBytes.
                    MessageBox.Show("The Size Of Your Current Character Folder Is: " & (GetFolderSize(SavePath, True) / 1024).ToString("F") & " KBytes." & vbNewLine & "The Free Space On Your USB Stick Is " & (DiskFreeSpace / (1024 * 1024)).ToString("F") & " MBytes." & vbNewLine & vbNewLine & ReportOutput, "Disk Space Report:")
                End If
            Loop Until Result <> DialogResult.OK Or DiskFreeSpace >= SaveFolderSize
            If Result = DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                ' UsbDrive is a drive root such as "E:\", so the export folder sits directly under
                ' it, at the same relative place the USB import and view look for it.
                Dim OriginalExportBackup As New DirectoryInfo(UsbDrive & "Diablo II Character Manager Export")
                If OriginalExportBackup.Exists Then
                    DeleteFolder(UsbDrive & "Diablo II Character Manager Export")
                End If
                CopyDirectory(SavePath, UsbDrive & "Diablo II Character Manager Export", True)
                Cursor.Current = Cursors.Default
                MessageBox.Show("Your Diablo II Characters Have Been Safely Backed Up." & vbNewLine & "You Can Now Remove The USB Disk, if you want!", "Success!")
            End If
        Else
            MessageBox.Show("There Are No Diablo II Characters To Backup!")
            ListBox1.Items.Clear()
            ListBox1.Items.Add("(No Characters Found)")
        End If
    End Sub

    ''' <summary>
    ''' Imports from a USB drive chosen in a folder dialog. It follows the floppy import: copy the
    ''' export folder over SavePath with overwrite, rebuild the list, set the backup button, then
    ''' call BackupChars.
    ''' </summary>
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        Dim MsgToDisplay As String
        Dim Result As Integer
        Dim UsbDrive As String = ""
        MsgToDisplay = "Please Insert Your Previously Made Backup On A USB Stick!" & vbNewLine & "Make Sure The Disk Is Inserted Before You Click OK." & vbNewLine & "Any Characters On The USB Stick That Exist In Your" & vbNewLine & "Diablo II Current Characters Folder Will Be Overwritten." & vbNewLine & "After The Import, A New Fresh Backup (And Safety)" & vbNewLine & "Will Also Be Made On Your Hard Disk!" & vbNewLine & "Are You Sure You Want Continue?"
        Result = MessageBox.Show(MsgToDisplay, "Import Characters (From USB Stick)", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = DialogResult.OK Then
            Dim Browser As New FolderBrowserDialog()
            With Browser
                .RootFolder = Environment.SpecialFolder.MyComputer
                .Description = "Click The Drive Letter Of Your USB Stick Below Then Click OK" & vbNewLine & "There is no need to select a folder, the drive letter will do!"
                If (.ShowDialog = System.Windows.Forms.DialogResult.OK) Then UsbDrive = .SelectedPath.Substring(0, 3)
            End With
            ' UsbDrive ends in a backslash, so the folder name is appended without another
            ' separator.
            Dim OriginalImportBackup As New DirectoryInfo(UsbDrive & "Diablo II Character Manager Export")
            If OriginalImportBackup.Exists Then
                Cursor.Current = Cursors.WaitCursor
                CopyDirectory(UsbDrive & "Diablo II Character Manager Export", SavePath, True)
                Cursor.Current = Cursors.Default
                MessageBox.Show("Your Diablo II Characters Have Been Imported." & vbNewLine & "You Can Now Remove The USB Disk, if you want!")
                ListBox1.Items.Clear()
                sNextFile = Dir(SavePath & "*.d2s")
                If sNextFile = "" Then ListBox1.Items.Add("(No Characters Found)")
                Do While sNextFile <> ""
                    LModified = File.GetLastWriteTime(SavePath & sNextFile)
                    ChrFile = New BinaryReader(File.Open(SavePath & sNextFile, FileMode.Open, FileAccess.Read))
                    BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                    ChrFile.Close()
                    ChrName = ""
                    Scan = 20
                    Do While ByteValues(Scan) <> 0
                        ChrName = ChrName + Chr(ByteValues(Scan))
                        Scan = Scan + 1
                    Loop
                    ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                    ChrLevel = Str(ByteValues(43))
                    ListBox1.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                    sNextFile = Dir()
                Loop

                Dim OriginalBackup As New DirectoryInfo(SavePath)
                If OriginalBackup.Exists Then
                    Button5.Enabled = True
                    MenuItem17.Visible = True
                Else
                    Button5.Enabled = False
                    MenuItem17.Visible = False
                End If

                BackupChars()
            Else
                MessageBox.Show("No Exported Characters Were Found On The USB Stick!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists the saves in the export folder of a chosen USB drive in Form5's second list and shows
    ''' Form5 modally. No files are copied or changed.
    ''' </summary>
    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        Dim MsgToDisplay As String
        Dim Result As Integer
        Dim UsbDrive As String = ""
        Dim Form5 As New Form5
        MsgToDisplay = "Please Insert Your Previously Made Backup On A USB Stick!" & vbNewLine & "Make Sure The Disk Is Inserted Before You Click OK." & vbNewLine & "This Will List Information Stored On Your USB Stick Only." & vbNewLine & "There Is No 'Last Modified Time' Information Available!" & vbNewLine & "Are You Sure You Want Continue?"
        Result = MessageBox.Show(MsgToDisplay, "View Characters (Stored On USB Stick)", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = DialogResult.OK Then
            Dim Browser As New FolderBrowserDialog()
            With Browser
                .RootFolder = Environment.SpecialFolder.MyComputer
                .Description = "Click The Drive Letter Of Your USB Stick Below Then Click OK" & vbNewLine & "There is no need to select a folder, the drive letter will do!"
                If (.ShowDialog = System.Windows.Forms.DialogResult.OK) Then UsbDrive = .SelectedPath.Substring(0, 3)
            End With
            ' When the folder is missing, the message below appears and Form5 is never shown.
            Dim OriginalExportBackup As New DirectoryInfo(UsbDrive & "Diablo II Character Manager Export\")
            If OriginalExportBackup.Exists Then
                Cursor.Current = Cursors.WaitCursor
                Form5.ListBox2.Items.Clear()
                sNextFile = Dir(UsbDrive & "Diablo II Character Manager Export\*.d2s")
                If sNextFile = "" Then Form5.ListBox2.Items.Add("(No Characters Found)")
                Do While sNextFile <> ""
                    LModified = File.GetLastWriteTime(UsbDrive & "Diablo II Character Manager Export\" & sNextFile)
                    ChrFile = New BinaryReader(File.Open(UsbDrive & "Diablo II Character Manager Export\" & sNextFile, FileMode.Open, FileAccess.Read))
                    BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                    ChrFile.Close()
                    ChrName = ""
                    Scan = 20
                    Do While ByteValues(Scan) <> 0
                        ChrName = ChrName + Chr(ByteValues(Scan))
                        Scan = Scan + 1
                    Loop
                    ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                    ChrLevel = Str(ByteValues(43))
                    Form5.ListBox2.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                    sNextFile = Dir()
                Loop
                Cursor.Current = Cursors.Default
                Form5.ShowDialog()
            Else
                MessageBox.Show("No Exported Characters Were Found On The USB Stick!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Imports one save chosen anywhere on disk. Its header supplies a preview entry and a
    ''' confirmation text. The header name must then pass IsValidFileName, because it becomes the
    ''' destination file name. The .d2s and any companion files with the same base name are copied
    ''' into SavePath under that name with overwrite, and then the list and both backups are
    ''' rebuilt.
    ''' </summary>
    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        Dim MsgToDisplay As String
        Dim Result As Integer
        MsgToDisplay = "Caution: This Will Allow You To Import A Single Character!" & vbNewLine & "You Will Be Asked To Browse To A Folder And Select" & vbNewLine & "The Actual Character That You Want To Import." & vbNewLine & "Any Current Existing Character Will Get Overwritten!" & vbNewLine & "Are You Sure You Want To Proceed?"
        Result = MessageBox.Show(MsgToDisplay, "Import A Single Character (From Folder)", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = DialogResult.OK Then
            ' These locals hide the ChrName and Scan fields inside this method. ChrClass, ChrLevel
            ' and LModified still write to the shared fields.
            Dim ChrName As String
            Dim Scan As Integer
            OpenFileDialog1.Filter = "Diablo II Character Files (*.d2s)|*.d2s"
            ' The filter limits the picker to .d2s files, which is what lets the code below strip
            ' exactly four characters to get the base path.
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                LModified = File.GetLastWriteTime(OpenFileDialog1.FileName)
                ChrFile = New BinaryReader(File.Open(OpenFileDialog1.FileName, FileMode.Open, FileAccess.Read))
                BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                ChrFile.Close()
                ChrName = ""
                Scan = 20
                Do While ByteValues(Scan) <> 0
                    ChrName = ChrName + Chr(ByteValues(Scan))
                    Scan = Scan + 1
                Loop
                ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                ChrLevel = Str(ByteValues(43))
                ' The entry is added before confirmation and taken out again when the import does
                ' not go ahead. The whole list is rebuilt after a successful import.
                ListBox1.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                Dim ConfirmationString As String
                ConfirmationString = "You Chose To Import File " & OpenFileDialog1.FileName & vbNewLine & "'" & ChrName & "', Is A Level " & ChrLevel & " " & ChrClass & "! (Last Modified: " & LModified & ")" & vbNewLine & "Are You Sure You Want To Continue With This Character Import?"
                Result = MessageBox.Show(ConfirmationString, "Import A Single Character (Confirmation)", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                If Result = DialogResult.OK Then
                    If Not IsValidFileName(ChrName) Then
                        MessageBox.Show("The Character Name Stored In This File Is Not A Valid File Name!")
                        ' Removes the preview entry. It is the last item because it was added just
                        ' before the confirmation.
                        ListBox1.Items.RemoveAt(ListBox1.Items.Count - 1)
                        Exit Sub
                    End If
                    Cursor.Current = Cursors.WaitCursor
                    ' Dropping the last four characters, ".d2s", gives the base path, and each
                    ' extension is appended to it. Example: "D:\Old\Copy.d2s" becomes
                    ' "D:\Old\Copy". The destination uses the header name instead of the source
                    ' file name, so that file with the header name Abcd is copied to Abcd.d2s in
                    ' SavePath. The first test checks the file that was just picked.
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".d2s") Then File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".d2s", SavePath & ChrName & ".d2s", True)
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".key") Then File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".key", SavePath & ChrName & ".key", True)
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".map") Then File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".map", SavePath & ChrName & ".map", True)
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma0") Then File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma0", SavePath & ChrName & ".ma0", True)
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma1") Then File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma1", SavePath & ChrName & ".ma1", True)
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma2") Then File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma2", SavePath & ChrName & ".ma2", True)
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma3") Then File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma3", SavePath & ChrName & ".ma3", True)
                    Cursor.Current = Cursors.Default
                    MessageBox.Show("Your Character Has Now Been Imported!" & vbNewLine & "A New Fresh Backup (And Safety) Will Now Be Made.", "Success!")
                    ListBox1.Items.Clear()
                    sNextFile = Dir(SavePath & "*.d2s")
                    If sNextFile = "" Then ListBox1.Items.Add("(No Characters Found)")
                    Do While sNextFile <> ""
                        LModified = File.GetLastWriteTime(SavePath & sNextFile)
                        ChrFile = New BinaryReader(File.Open(SavePath & sNextFile, FileMode.Open, FileAccess.Read))
                        BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                        ChrFile.Close()
                        ChrName = ""
                        Scan = 20
                        Do While ByteValues(Scan) <> 0
                            ChrName = ChrName + Chr(ByteValues(Scan))
                            Scan = Scan + 1
                        Loop
                        ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                        ChrLevel = Str(ByteValues(43))
                        ListBox1.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                        sNextFile = Dir()
                    Loop
                    BackupChars()
                Else
                    ' The user declined, so the preview entry is removed and the list returns to
                    ' its state before the import.
                    ListBox1.Items.RemoveAt(ListBox1.Items.Count - 1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for a non-empty name that is neither "." nor ".." and contains none of the
    ''' characters Path.GetInvalidFileNameChars reports for the platform. Example: "Abcd" passes,
    ''' while "a/b" and "" fail.
    ''' </summary>
    Private Function IsValidFileName(ByVal Name As String) As Boolean
        Return Name.Length > 0 AndAlso Name <> "." AndAlso Name <> ".." AndAlso Name.IndexOfAny(Path.GetInvalidFileNameChars()) < 0
    End Function

    ''' <summary>
    ''' Clicking the label opens a web page through the shell.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        Process.Start("http://www.chrtool.example/index.htm")
    End Sub

    ''' <summary>
    ''' Opens a web page through the shell.
    ''' </summary>
    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        Process.Start("http://www.battle.net/forums/board.aspx?ForumName=battlenet-status")
    End Sub

    ''' <summary>
    ''' Renames a character inside its save file and on disk. The current header name seeds the
    ''' prompt. Once a valid new name is entered, the whole file is read, and bytes 20 to 34 are
    ''' rewritten with the new name. The checksum at bytes 12 to 15 is then recomputed over the full
    ''' file, and the file is written back in place. Afterwards the .d2s and its companions are
    ''' moved to SavePath under the new name, and the list and both backups are rebuilt.
    ''' </summary>
    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click
        Dim Result As Integer
        Dim S As String
        Dim UpperChar As String
        Dim Scan As Integer
        ' Carryover, the four BinChar values and VirtualByte hold the checksum's working state.
        ' They start at 0 and are used once for each rename.
        Dim Carryover As Byte = 0
        Dim BinChar1 As Integer = 0
        Dim BinChar2 As Integer = 0
        Dim BinChar3 As Integer = 0
        Dim BinChar4 As Integer = 0
        Dim MsgToDisplay As String
        Dim VirtualByte As Integer = 0
        MsgToDisplay = "Caution: This Will Allow You To Rename A Diablo II Character!" & vbNewLine & "You Will Be Asked To Select The Filename Of Your Character." & vbNewLine & "Are You Sure You Want To Proceed?"
        Result = MessageBox.Show(MsgToDisplay, "Rename A Current Diablo II Character", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = DialogResult.OK Then
            OpenFileDialog1.Filter = "Diablo II Character Files (*.d2s)|*.d2s"
            OpenFileDialog1.InitialDirectory = SavePath
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                MessageBox.Show("You Chose To Rename File " & OpenFileDialog1.FileName)
                ChrFile = New BinaryReader(File.Open(OpenFileDialog1.FileName, FileMode.Open, FileAccess.Read))
                BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                ChrFile.Close()
                S = ""
                Scan = 20
                Do While ByteValues(Scan) <> 0
                    S = S + Chr(ByteValues(Scan))
                    Scan = Scan + 1
                Loop
                ' The prompt repeats until the name passes every rule: 2 to 15 characters, no dash
                ' or underscore at either end, and at most one dash or one underscore in total,
                ' never one of each. All other characters must be A-Z in either case, and no .d2s
                ' of that name may already exist in SavePath. InputBox returns an empty string on
                ' Cancel, which ends the rename with nothing changed.
                Do
                    ' Result is an Integer, so False stores 0 and True stores -1. The loop ends
                    ' only when the last check below sets -1.
                    Result = False
                    S = InputBox("You Can Now Edit The Diablo II Player Name." & vbNewLine & "Use 2-15 Characters, Containing Only Upper And Lower Case Letters (A-Z), With The Possible Addition Of One Dash ( - ) Or Underscore ( _ ) As Long As It Is Not The First Or Last Character Of The Name.", "Rename Diablo II Character", S)
                    If S = "" Then Exit Sub
                    If (S.Length >= 2) And (S.Length <= 15) Then
                        If (S.Substring(0, 1) <> "-") And (S.Substring(0, 1) <> "_") And (S.Substring(S.Length - 1, 1) <> "-") And (S.Substring(S.Length - 1, 1) <> "_") Then
                            Dim Dashes As Integer = 0
                            Dim Underscores As Integer = 0
                            Dim InvalidChars As Integer = 0
                            ' Counts dashes and underscores across the whole name, after both ends
                            ' were already checked. Example: "Ab-Cd" has one dash and passes this
                            ' stage, while "Ab-C_d" has one of each and is prompted again.
                            For Scan = 1 To S.Length
                                If S.Substring(Scan - 1, 1) = "-" Then Dashes += 1
                                If S.Substring(Scan - 1, 1) = "_" Then Underscores += 1
                            Next
                            If (Dashes = 0 And Underscores = 0) Or (Dashes = 1 And Underscores = 0) Or (Dashes = 0 And Underscores = 1) Then
                                For Scan = 1 To S.Length
                                    ' Each character is upper-cased and compared as text with "A"
                                    ' and "Z". Under the default binary text comparison only the
                                    ' 26 ASCII letters fall in that range. An accented letter
                                    ' upper-cases to a code above "Z" and is counted as invalid.
                                    UpperChar = S.Substring(Scan - 1, 1).ToUpper
                                    If ((UpperChar < "A") Or (UpperChar > "Z")) And (UpperChar <> "-") And (UpperChar <> "_") Then InvalidChars += 1
                                Next
                                ' The last rule is that no .d2s of that name may exist in
                                ' SavePath. That also refuses the current name when the picked
                                ' file sits in SavePath under it.
                                If (InvalidChars = 0) And (Not IO.File.Exists(SavePath & S & ".d2s")) Then Result = True
                            End If
                        End If
                    End If
                Loop Until Result = True
                Cursor.Current = Cursors.WaitCursor
                Dim ChrStream As New System.IO.FileStream(OpenFileDialog1.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                Dim ChrReader As New IO.BinaryReader(ChrStream)
                ' ChrStream.Length is a Long stored in an Integer field. ReadBytes then reads the
                ' whole file into ByteBuffer in one call.
                BufferFsize = ChrStream.Length
                ByteBuffer = ChrReader.ReadBytes(BufferFsize)
                ChrReader.Close()

                ' --------------- Write New Name Into Byte Array --------------

                For Scan = 20 To 34
                    ' All 15 name bytes are cleared first, so a shorter new name leaves zeros and
                    ' not the tail of the old name. Example: "Abcdef" renamed to "Xy" stores X and
                    ' y followed by 13 zeros.
                    ByteBuffer(Scan) = 0
                Next

                For Scan = 20 To 19 + S.Length
                    ' Asc gives each character's code. The name rules admit only ASCII letters,
                    ' the dash and the underscore, so each code fits in one byte. Byte 20 takes
                    ' the first character and byte 19 plus the length takes the last.
                    ByteBuffer(Scan) = Asc(S.Substring(Scan - 20, 1))
                Next

                ' --------------------- Clear CheckSum ------------------------

                ByteBuffer(12) = 0
                ' The stored checksum lies inside the range summed below, so all four bytes are
                ' zeroed first. Otherwise the old checksum would be fed into the new one.
                ByteBuffer(13) = 0
                ByteBuffer(14) = 0
                ByteBuffer(15) = 0

                ' --------------------- Calculate CheckSum --------------------

                For Scan = 0 To BufferFsize - 1
                    ' The four BinChar values are the bytes of one 32-bit total, with BinChar1
                    ' lowest. Each step doubles the total and adds the file byte plus Carryover,
                    ' the top bit of the previous total, so the total is rotated left one bit and
                    ' then the byte is added. Example from zero with bytes 100 then 200: BinChar1
                    ' becomes 100, then 100 * 2 + 200 = 400, which carries 1 into BinChar2 and
                    ' leaves 144. That gives 1 * 256 + 144 = 400.
                    VirtualByte = ByteBuffer(Scan) + Carryover

                    BinChar1 = BinChar1 * 2 + VirtualByte
                    BinChar2 = BinChar2 * 2
                    If BinChar1 > 255 Then
                        ' (x - x Mod 256) / 256 is x divided by 256 with the remainder removed.
                        ' The / operator yields a Double, but the value is whole, so storing it
                        ' back in the Integer loses nothing. Each BinChar is then reduced to 0 to
                        ' 255 and passes its overflow one place up.
                        BinChar2 = BinChar2 + ((BinChar1 - (BinChar1 Mod 256)) / 256)
                        BinChar1 = BinChar1 Mod 256
                    End If
                    BinChar3 = BinChar3 * 2
                    If BinChar2 > 255 Then
                        BinChar3 = BinChar3 + ((BinChar2 - (BinChar2 Mod 256)) / 256)
                        BinChar2 = BinChar2 Mod 256
                    End If
                    BinChar4 = BinChar4 * 2
                    If BinChar3 > 255 Then
                        BinChar4 = BinChar4 + ((BinChar3 - (BinChar3 Mod 256)) / 256)
                        BinChar3 = BinChar3 Mod 256
                    End If
                    ' Anything above 255 in BinChar4 lies beyond 32 bits and is dropped, which
                    ' keeps the total modulo 2^32.
                    If BinChar4 > 255 Then
                        BinChar4 = BinChar4 Mod 256
                    End If

                    ' Bit 7 of BinChar4 is bit 31 of the total. It becomes Carryover and is added
                    ' back in the next step together with the next byte, which completes the
                    ' rotation.
                    If (BinChar4 And &H80) <> 0 Then
                        Carryover = 1
                    Else
                        Carryover = 0
                    End If

                Next

                ' ------------------ Write CheckSum Into Byte Array -----------
                ByteBuffer(12) = BinChar1
                ' The checksum is stored low byte first, little-endian, at offsets 12 to 15.
                ByteBuffer(13) = BinChar2
                ByteBuffer(14) = BinChar3
                ByteBuffer(15) = BinChar4

                ' ------------------- Save Modifications ----------------------

                Dim ChrEditStream As New System.IO.FileStream(OpenFileDialog1.FileName, IO.FileMode.Open, IO.FileAccess.Write)
                ' Opening with FileMode.Open and write access writes over the existing bytes from
                ' offset 0. The buffer has the file's own length, so every byte is replaced and
                ' the size stays the same.
                Dim ChrWriter As New IO.BinaryWriter(ChrEditStream)
                ChrWriter.Write(ByteBuffer)
                ChrWriter.Close()

                ' The new content was written under the old path, and only now is the .d2s moved.
                ' VB Rename moves each file into SavePath under the new name, even when the picked
                ' file was in another folder. Each companion found with the same base name
                ' follows.
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".d2s") Then Rename(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".d2s", SavePath & S & ".d2s")
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".key") Then Rename(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".key", SavePath & S & ".key")
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".map") Then Rename(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".map", SavePath & S & ".map")
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma0") Then Rename(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma0", SavePath & S & ".ma0")
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma1") Then Rename(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma1", SavePath & S & ".ma1")
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma2") Then Rename(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma2", SavePath & S & ".ma2")
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma3") Then Rename(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma3", SavePath & S & ".ma3")

                Cursor.Current = Cursors.Default
                MessageBox.Show("Your Character Has Been Renamed To '" & S & "'." & vbNewLine & "A New Legal CheckSum Has Been Stored Inside The File!" & vbNewLine & "A New Fresh Backup (And Safety) Will Now Be Made.", "Success!")
                ListBox1.Items.Clear()
                sNextFile = Dir(SavePath & "*.d2s")
                If sNextFile = "" Then ListBox1.Items.Add("(No Characters Found)")
                Do While sNextFile <> ""
                    LModified = File.GetLastWriteTime(SavePath & sNextFile)
                    ChrFile = New BinaryReader(File.Open(SavePath & sNextFile, FileMode.Open, FileAccess.Read))
                    BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                    ChrFile.Close()
                    ' S is reused for each scanned name, so after this loop it no longer holds the
                    ' new name. The success box above has already shown it.
                    S = ""
                    Scan = 20
                    Do While ByteValues(Scan) <> 0
                        S = S + Chr(ByteValues(Scan))
                        Scan = Scan + 1
                    Loop
                    ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                    ChrLevel = Str(ByteValues(43))
                    ListBox1.Items.Add(S.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                    sNextFile = Dir()
                Loop
                BackupChars()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Creates a second character from an existing save, using the same name prompt as the rename.
    ''' File.Copy creates SavePath\&lt;new&gt;.d2s, and that copy's name bytes and checksum are then
    ''' rewritten in the same way as in the rename. The picked save is only read. Companion files
    ''' are copied under the new name with overwrite, and then the list and both backups are
    ''' rebuilt.
    ''' </summary>
    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        Dim Result As Integer
        Dim S As String
        Dim UpperChar As String
        Dim Scan As Integer
        Dim Carryover As Byte = 0
        Dim BinChar1 As Integer = 0
        Dim BinChar2 As Integer = 0
        Dim BinChar3 As Integer = 0
        Dim BinChar4 As Integer = 0
        Dim MsgToDisplay As String
        Dim VirtualByte As Integer = 0
        MsgToDisplay = "Caution: This Will Allow You To Copy A Diablo II Character!" & vbNewLine & "You Will Be Asked To Select The Filename Of The Character You Want To Clone." & vbNewLine & "Are You Sure You Want To Proceed?"
        Result = MessageBox.Show(MsgToDisplay, "Copy A Current Diablo II Character", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = DialogResult.OK Then
            OpenFileDialog1.Filter = "Diablo II Character Files (*.d2s)|*.d2s"
            OpenFileDialog1.InitialDirectory = SavePath
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                MessageBox.Show("You Chose To Clone File " & OpenFileDialog1.FileName)
                ChrFile = New BinaryReader(File.Open(OpenFileDialog1.FileName, FileMode.Open, FileAccess.Read))
                BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                ChrFile.Close()
                S = ""
                Scan = 20
                Do While ByteValues(Scan) <> 0
                    S = S + Chr(ByteValues(Scan))
                    Scan = Scan + 1
                Loop
                ' These are the same name rules as the rename prompt, and Cancel also ends the
                ' copy with nothing changed.
                Do
                    Result = False
                    S = InputBox("You Can Now Edit The Diablo II Player Name." & vbNewLine & "Use 2-15 Characters, Containing Only Upper And Lower Case Letters (A-Z), With The Possible Addition Of One Dash ( - ) Or Underscore ( _ ) As Long As It Is Not The First Or Last Character Of The Name.", "Clone Diablo II Character", S)
                    If S = "" Then Exit Sub
                    If (S.Length >= 2) And (S.Length <= 15) Then
                        If (S.Substring(0, 1) <> "-") And (S.Substring(0, 1) <> "_") And (S.Substring(S.Length - 1, 1) <> "-") And (S.Substring(S.Length - 1, 1) <> "_") Then
                            Dim Dashes As Integer = 0
                            Dim Underscores As Integer = 0
                            Dim InvalidChars As Integer = 0
                            For Scan = 1 To S.Length
                                If S.Substring(Scan - 1, 1) = "-" Then Dashes += 1
                                If S.Substring(Scan - 1, 1) = "_" Then Underscores += 1
                            Next
                            If (Dashes = 0 And Underscores = 0) Or (Dashes = 1 And Underscores = 0) Or (Dashes = 0 And Underscores = 1) Then
                                For Scan = 1 To S.Length
                                    UpperChar = S.Substring(Scan - 1, 1).ToUpper
                                    If ((UpperChar < "A") Or (UpperChar > "Z")) And (UpperChar <> "-") And (UpperChar <> "_") Then InvalidChars += 1
                                Next
                                If (InvalidChars = 0) And (Not IO.File.Exists(SavePath & S & ".d2s")) Then Result = True
                            End If
                        End If
                    End If
                Loop Until Result = True
                Cursor.Current = Cursors.WaitCursor
                ' File.Copy without the overwrite argument throws if the target exists. The name
                ' check already refused any existing target in SavePath.
                IO.File.Copy(OpenFileDialog1.FileName, SavePath & S & ".d2s")
                ' From here on, all reads and writes go to the new copy.
                Dim ChrStream As New System.IO.FileStream(SavePath & S & ".d2s", IO.FileMode.Open, IO.FileAccess.Read)
                Dim ChrReader As New IO.BinaryReader(ChrStream)
                BufferFsize = ChrStream.Length
                ByteBuffer = ChrReader.ReadBytes(BufferFsize)
                ChrReader.Close()

                ' --------------- Write New Name Into Byte Array --------------

                For Scan = 20 To 34
                    ByteBuffer(Scan) = 0
                Next

                For Scan = 20 To 19 + S.Length
                    ByteBuffer(Scan) = Asc(S.Substring(Scan - 20, 1))
                Next

                ' --------------------- Clear CheckSum ------------------------

                ByteBuffer(12) = 0
                ByteBuffer(13) = 0
                ByteBuffer(14) = 0
                ByteBuffer(15) = 0

                ' --------------------- Calculate CheckSum --------------------

                For Scan = 0 To BufferFsize - 1
                    ' This is the same checksum loop as in the rename. The copy differs from its
                    ' source only in the name bytes, so its checksum differs from the source's
                    ' too.
                    VirtualByte = ByteBuffer(Scan) + Carryover

                    BinChar1 = BinChar1 * 2 + VirtualByte
                    BinChar2 = BinChar2 * 2
                    If BinChar1 > 255 Then
                        BinChar2 = BinChar2 + ((BinChar1 - (BinChar1 Mod 256)) / 256)
                        BinChar1 = BinChar1 Mod 256
                    End If
                    BinChar3 = BinChar3 * 2
                    If BinChar2 > 255 Then
                        BinChar3 = BinChar3 + ((BinChar2 - (BinChar2 Mod 256)) / 256)
                        BinChar2 = BinChar2 Mod 256
                    End If
                    BinChar4 = BinChar4 * 2
                    If BinChar3 > 255 Then
                        BinChar4 = BinChar4 + ((BinChar3 - (BinChar3 Mod 256)) / 256)
                        BinChar3 = BinChar3 Mod 256
                    End If
                    If BinChar4 > 255 Then
                        BinChar4 = BinChar4 Mod 256
                    End If

                    If (BinChar4 And &H80) <> 0 Then
                        Carryover = 1
                    Else
                        Carryover = 0
                    End If

                Next

                ' ------------------ Write CheckSum Into Byte Array -----------
                ByteBuffer(12) = BinChar1
                ' As in the rename, BinChar1 goes to offset 12 as the low byte.
                ByteBuffer(13) = BinChar2
                ByteBuffer(14) = BinChar3
                ByteBuffer(15) = BinChar4

                ' ------------------- Save Modifications ----------------------

                Dim ChrEditStream As New System.IO.FileStream(SavePath & S & ".d2s", IO.FileMode.Open, IO.FileAccess.Write)
                Dim ChrWriter As New IO.BinaryWriter(ChrEditStream)
                ChrWriter.Write(ByteBuffer)
                ChrWriter.Close()

                ' The .d2s was already copied and edited above, so only the other extensions are
                ' copied here.
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".key") Then IO.File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".key", SavePath & S & ".key", True)
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".map") Then IO.File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".map", SavePath & S & ".map", True)
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma0") Then IO.File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma0", SavePath & S & ".ma0", True)
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma1") Then IO.File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma1", SavePath & S & ".ma1", True)
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma2") Then IO.File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma2", SavePath & S & ".ma2", True)
                If IO.File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma3") Then IO.File.Copy(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma3", SavePath & S & ".ma3", True)

                Cursor.Current = Cursors.Default
                MessageBox.Show("Your Character Has Been Cloned To '" & S & "'." & vbNewLine & "A New Legal CheckSum Has Been Stored Inside The File!" & vbNewLine & "A New Fresh Backup (And Safety) Will Now Be Made.", "Success!")
                ListBox1.Items.Clear()
                sNextFile = Dir(SavePath & "*.d2s")
                If sNextFile = "" Then ListBox1.Items.Add("(No Characters Found)")
                Do While sNextFile <> ""
                    LModified = File.GetLastWriteTime(SavePath & sNextFile)
                    ChrFile = New BinaryReader(File.Open(SavePath & sNextFile, FileMode.Open, FileAccess.Read))
                    BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                    ChrFile.Close()
                    S = ""
                    Scan = 20
                    Do While ByteValues(Scan) <> 0
                        S = S + Chr(ByteValues(Scan))
                        Scan = Scan + 1
                    Loop
                    ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                    ChrLevel = Str(ByteValues(43))
                    ListBox1.Items.Add(S.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                    sNextFile = Dir()
                Loop
                BackupChars()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows one save's header details and, on confirmation, deletes it and its companion files.
    ''' The base path comes from the picked file, so a save outside SavePath can be deleted as well.
    ''' The list is then rebuilt and BackupChars rewrites both Backup and Backup_Safety from the
    ''' save folder, so afterwards the deleted character is absent from both.
    ''' </summary>
    Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem27.Click
        Dim MsgToDisplay As String
        Dim Result As Integer
        MsgToDisplay = "Caution: This Will Allow You To Delete A Single Character!" & vbNewLine & "You Will Be Asked To Browse To And Select" & vbNewLine & "The Actual Character That You Want To Delete." & vbNewLine & "Are You Sure You Want To Proceed?"
        Result = MessageBox.Show(MsgToDisplay, "Delete A Current Diablo II Character", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = DialogResult.OK Then
            Dim ChrName As String
            Dim Scan As Integer
            OpenFileDialog1.Filter = "Diablo II Character Files (*.d2s)|*.d2s"
            OpenFileDialog1.InitialDirectory = SavePath
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                LModified = File.GetLastWriteTime(OpenFileDialog1.FileName)
                ChrFile = New BinaryReader(File.Open(OpenFileDialog1.FileName, FileMode.Open, FileAccess.Read))
                BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                ChrFile.Close()
                ChrName = ""
                Scan = 20
                Do While ByteValues(Scan) <> 0
                    ChrName = ChrName + Chr(ByteValues(Scan))
                    Scan = Scan + 1
                Loop
                ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                ChrLevel = Str(ByteValues(43))
                Dim ConfirmationString As String
                ConfirmationString = "You Chose To Delete File " & OpenFileDialog1.FileName & vbNewLine & "'" & ChrName & "', Is A Level " & ChrLevel & " " & ChrClass & "! (Last Modified: " & LModified & ")" & vbNewLine & "Are You Sure You Want To Continue With The Termination?"
                Result = MessageBox.Show(ConfirmationString, "Delete A Single Character (Confirmation)", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                If Result = DialogResult.OK Then
                    Cursor.Current = Cursors.WaitCursor
                    ' Each extension is checked first, so a missing companion is skipped instead
                    ' of raising an error.
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".d2s") Then File.Delete(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".d2s")
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".key") Then File.Delete(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".key")
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".map") Then File.Delete(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".map")
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma0") Then File.Delete(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma0")
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma1") Then File.Delete(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma1")
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma2") Then File.Delete(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma2")
                    If File.Exists(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma3") Then File.Delete(OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 4) & ".ma3")
                    Cursor.Current = Cursors.Default
                    MessageBox.Show("Your Character Has Now Been Deleted!" & vbNewLine & "A New Fresh Backup (And Safety) Will Now Be Made.", "Character Deleted!")
                    ListBox1.Items.Clear()
                    sNextFile = Dir(SavePath & "*.d2s")
                    If sNextFile = "" Then ListBox1.Items.Add("(No Characters Found)")
                    Do While sNextFile <> ""
                        LModified = File.GetLastWriteTime(SavePath & sNextFile)
                        ChrFile = New BinaryReader(File.Open(SavePath & sNextFile, FileMode.Open, FileAccess.Read))
                        BytesRead = ChrFile.Read(ByteValues, 0, BlockSize)
                        ChrFile.Close()
                        ChrName = ""
                        Scan = 20
                        Do While ByteValues(Scan) <> 0
                            ChrName = ChrName + Chr(ByteValues(Scan))
                            Scan = Scan + 1
                        Loop
                        ChrClass = Choose(ByteValues(40) + 1, "Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin")
                        ChrLevel = Str(ByteValues(43))
                        ListBox1.Items.Add(ChrName.PadRight(15, " ") & " : " & ChrClass.PadRight(11, " ") & ": Level" & ChrLevel.PadRight(3, " ") & " : Last Modified " & LModified)
                        sNextFile = Dir()
                    Loop
                    ' Runs only after a confirmed delete, so both backup folders now match the
                    ' reduced save folder.
                    BackupChars()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the help file with its associated viewer only when the file sits beside the
    ''' executable. Otherwise the click does nothing.
    ''' </summary>
    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        If File.Exists(AssemblyPath & "\Help File.chm") Then
            Process.Start(AssemblyPath & "\Help File.chm")
        End If
    End Sub

    ''' <summary>
    ''' Opens a web page through the shell.
    ''' </summary>
    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        Process.Start("http://www.goteamspeak.com")
    End Sub

    ''' <summary>
    ''' Button6 is enabled only when one of the lookups in Form1_Load produced a path.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Process.Start(TeamExePath)
    End Sub


    ''' <summary>
    ''' Steps to the next of the ten embedded images and wraps from 9 back to 0. A press of any
    ''' mouse button on the form's own surface counts.
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        BackImageNum += 1
        If BackImageNum = 10 Then BackImageNum = 0
        Me.BackgroundImage = New System.Drawing.Bitmap(Me.GetType(), BackImageNum & ".jpg")
    End Sub


    ''' <summary>
    ''' Selects the full-screen launch: only this item is checked, LaunchParam is cleared and "0" is
    ''' stored. If the program's registry key does not exist, OpenSubKey returns Nothing, so both
    ''' the write and the Close throw and are ignored. The choice then lasts for this session only.
    ''' </summary>
    Private Sub MenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem33.Click
        MenuItem33.Checked = True
        MenuItem34.Checked = False
        MenuItem35.Checked = False
        LaunchParam = ""
        Dim RegKey As Microsoft.Win32.RegistryKey
        ' The key is opened writable for the SetValue call.
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\WelvaVik\Diablo II Character Manager", True)
        Try
            RegKey.SetValue("LaunchMode", "0")
            RegKey.Flush()
        Catch SaveError As Exception
        End Try
        Try
            RegKey.Close()
        Catch CloseError As Exception
        End Try
        MsgBox("The Launch Button Mode Has Been Changed To Fullscreen (Default)." & vbNewLine & vbNewLine & "This Setting Will Be Remembered Next Time Character Manager Starts.", MsgBoxStyle.OkOnly, "Diablo II - Launch Mode Changed")
    End Sub

    ''' <summary>
    ''' Same as the full-screen handler but stores "1". Button2 then runs the game with the argument
    ''' text " -w".
    ''' </summary>
    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem34.Click
        MenuItem33.Checked = False
        MenuItem34.Checked = True
        MenuItem35.Checked = False
        LaunchParam = " -w"
        Dim RegKey As Microsoft.Win32.RegistryKey
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\WelvaVik\Diablo II Character Manager", True)
        Try
            RegKey.SetValue("LaunchMode", "1")
            RegKey.Flush()
        Catch SaveError As Exception
        End Try
        Try
            RegKey.Close()
        Catch CloseError As Exception
        End Try
        MsgBox("The Launch Button Mode Has Been Changed To Windowed (4:3 Aspect Ratio)." & vbNewLine & "Once Diablo II Opens In A Window, Click On The Maximise Button At The Top." & vbNewLine & vbNewLine & "This Setting Will Be Remembered Next Time Character Manager Starts.", MsgBoxStyle.OkOnly, "Diablo II - Launch Mode Changed")

    End Sub

    ''' <summary>
    ''' Same pattern again with code "2". Button2 then passes " -w -nofixaspect".
    ''' </summary>
    Private Sub MenuItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem35.Click
        MenuItem33.Checked = False
        MenuItem34.Checked = False
        MenuItem35.Checked = True
        LaunchParam = " -w -nofixaspect"
        Dim RegKey As Microsoft.Win32.RegistryKey
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\WelvaVik\Diablo II Character Manager", True)
        Try
            RegKey.SetValue("LaunchMode", "2")
            RegKey.Flush()
        Catch SaveError As Exception
        End Try
        Try
            RegKey.Close()
        Catch CloseError As Exception
        End Try
        MsgBox("The Launch Button Mode Has Been Changed To Windowed (Force Stretch)." & vbNewLine & "Once Diablo II Opens In A Window, Click On The Maximise Button At The Top." & vbNewLine & vbNewLine & "This Setting Will Be Remembered Next Time Character Manager Starts.", MsgBoxStyle.OkOnly, "Diablo II - Launch Mode Changed")
    End Sub

    ''' <summary>
    ''' A wrapper around the winmm PlaySound function. Auto lets the runtime choose the Unicode or
    ''' ANSI entry point to match how the string is passed.
    ''' </summary>
    Public Class SoundClass
        Public Declare Auto Function PlaySound Lib "winmm.dll" _
                                             (ByVal name As String, _
                                             ByVal hmod As Integer, _
                                             ByVal flags As Integer) As Integer
        ''' <summary>
        ''' The flag values combine with Or. SND_ASYNC Or SND_FILENAME is &amp;H20001, which marks
        ''' the name as a file path and makes the call return without waiting for playback.
        ''' </summary>
        Public Const SND_SYNC As Integer = &H0
        Public Const SND_ASYNC As Integer = &H1
        Public Const SND_FILENAME As Integer = &H20000
        Public Const SND_RESOURCE As Integer = &H40004

        Public Sub New()

        End Sub

        ''' <summary>
        ''' hmod is 0 because the sound comes from a file and not from a module resource. The return
        ''' value is not read, so a missing file raises no error here.
        ''' </summary>
        Public Sub PlaySoundFile(ByVal filename As String)
            '
            ' Plays a WAV file.
            '
            ' FileName is a fully-qualified path to a ".WAV" file.
            '
            Call PlaySound(filename, 0, SND_ASYNC Or SND_FILENAME)
        End Sub

    End Class

End Class
