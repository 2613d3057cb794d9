Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' The game installed in a new temporary folder: InstallPath, its Save folder, and the game's
''' registry values pointing at them. Teamspeak's keys start absent. Dispose deletes the folders
''' that the test made and puts the registry back as it found it.
''' </summary>
Public Class Game
    Implements IDisposable

    Public Const GameKey As String = "SOFTWARE\Blizzard Entertainment\Diablo II"
    Public Const TeamspeakKey As String = "teamspeak\DefaultIcon"
    ''' <summary>Named as Form1 opens it: Mono's registry knows an open key by the name it was opened with.</summary>
    Public Const Ts3Key As String = "ts3file\shell\open\command\"
    Public Shared ReadOnly Companions As String() = {".key", ".map", ".ma0", ".ma1", ".ma2", ".ma3"}
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "d2cm-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly SaveFolder As String = Path.Combine(Folder, "Save")
    ''' <summary>Folders outside Folder that the test made, deleted by Dispose.</summary>
    Public ReadOnly Made As New List(Of String)
    Private ReadOnly Restores As New List(Of Action)
    Private WorkingFolder As String

    Public Sub New(Optional ByVal Installed As Boolean = True)
        Directory.CreateDirectory(SaveFolder)
        Keep(Registry.CurrentUser, GameKey)
        Keep(Registry.ClassesRoot, TeamspeakKey)
        Keep(Registry.ClassesRoot, Ts3Key)
        If Installed Then
            SetKey(Registry.CurrentUser, GameKey, "Save Path", SaveFolder & "/")
            SetKey(Registry.CurrentUser, GameKey, "InstallPath", Folder)
        End If
    End Sub

    ''' <summary>The folder of that name in the install folder, made if it is missing.</summary>
    Public Function Subfolder(Optional ByVal Name As String = "Backup") As String
        Return Directory.CreateDirectory(Path.Combine(Folder, Name)).FullName
    End Function

    ''' <summary>
    ''' Makes Folder the working folder, in which Form1 reads the relative "A:\", until Dispose,
    ''' inserts the floppy stand-in (stubs/insert-floppy) there and returns the disk's export folder.
    ''' </summary>
    Public Function Floppy() As String
        WorkingFolder = Environment.CurrentDirectory
        Environment.CurrentDirectory = Folder
        Dim Stubs = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs")
        Process.Start(Path.GetFullPath(Path.Combine(Stubs, "insert-floppy"))).WaitForExit()
        Return Path.Combine(Folder, "A:", "Diablo II Character Manager Export")
    End Function

    Public Shared Sub SetKey(ByVal Root As RegistryKey, ByVal KeyPath As String, ByVal Name As String, ByVal Value As String)
        Using Key = Root.CreateSubKey(KeyPath)
            Key.SetValue(Name, Value)
            Key.Flush()
        End Using
    End Sub

    ''' <summary>
    ''' Deletes the key for the test and records how to put it back: its values if it was there,
    ''' else the deletion of the first part of its path that was missing.
    ''' </summary>
    Private Sub Keep(ByVal Root As RegistryKey, ByVal KeyPath As String)
        Dim Parts = KeyPath.TrimEnd("\"c).Split("\"c)
        For Depth = 1 To Parts.Length
            Dim Part = String.Join("\", Parts, 0, Depth)
            Using Key = Root.OpenSubKey(Part)
                If Key Is Nothing Then
                    Restores.Add(Sub()
                                     Root.DeleteSubKeyTree(KeyPath, False)
                                     Root.DeleteSubKeyTree(Part, False)
                                 End Sub)
                    Return
                End If
                If Depth = Parts.Length Then
                    Dim Values = Key.GetValueNames().ToDictionary(Function(N) N, Function(N) Key.GetValue(N))
                    Restores.Add(Sub()
                                     Root.DeleteSubKeyTree(KeyPath, False)
                                     For Each Value In Values
                                         SetKey(Root, KeyPath, Value.Key, CStr(Value.Value))
                                     Next
                                 End Sub)
                End If
            End Using
        Next
        Root.DeleteSubKeyTree(KeyPath)
    End Sub

    ''' <summary>
    ''' Writes a save of 300 bytes: the name at byte 20, the class at 40, the level at 43, a stale
    ''' checksum at 12 and bytes after the header that a checksum must cover. With Companions, the
    ''' character's .key, .map and .ma0 to .ma3 files are written beside it.
    ''' </summary>
    Public Function Character(ByVal Name As String, Optional ByVal ClassByte As Byte = 0, Optional ByVal Level As Byte = 1,
                              Optional ByVal InFolder As String = Nothing, Optional ByVal FileName As String = Nothing,
                              Optional ByVal WithCompanions As Boolean = False) As String
        Dim Bytes(299) As Byte
        For Index = 48 To 299
            Bytes(Index) = CByte(Index * 37 Mod 256)
        Next
        Array.Copy(New Byte() {&H55, &HAA, &H55, &HAA, &H60, 0, 0, 0, 44, 1, 0, 0, 1, 2, 3, 4}, Bytes, 16)
        Encoding.ASCII.GetBytes(Name).CopyTo(Bytes, 20)
        Bytes(40) = ClassByte
        Bytes(43) = Level
        Dim Save = Path.Combine(If(InFolder, SaveFolder), If(FileName, Name) & ".d2s")
        File.WriteAllBytes(Save, Bytes)
        If WithCompanions Then
            For Each Extension In Companions
                File.WriteAllText(Path.ChangeExtension(Save, Extension), Name & Extension)
            Next
        End If
        Return Save
    End Function

    ''' <summary>
    ''' The game's checksum, worked out here: over the whole file with bytes 12 to 15 taken as
    ''' zero, the 32-bit sum is rotated left by one and then the byte is added.
    ''' </summary>
    Public Shared Function Checksum(ByVal Bytes As Byte()) As UInteger
        Dim Sum As ULong = 0
        For Index = 0 To Bytes.Length - 1
            Dim Value As Byte = If(Index >= 12 And Index <= 15, CByte(0), Bytes(Index))
            Sum = ((((Sum << 1) Or (Sum >> 31)) And &HFFFFFFFFUL) + Value) And &HFFFFFFFFUL
        Next
        Return CUInt(Sum)
    End Function

    ''' <summary>
    ''' Writes an executable script at Program that records the folder it runs in and its
    ''' arguments, one line each, in the returned file.
    ''' </summary>
    Public Shared Function Recorder(ByVal Program As String) As String
        Dim Record = Program & ".txt"
        File.WriteAllText(Program, "#!/bin/sh" & vbLf & "pwd > '" & Record & "'" & vbLf & "echo ""$*"" >> '" & Record & "'" & vbLf)
        Process.Start("chmod", "+x """ & Program & """").WaitForExit()
        Return Record
    End Function

    ''' <summary>What a recorder wrote, once it has run; Nothing if it doesn't run within ten seconds.</summary>
    Public Shared Function Recorded(ByVal Record As String) As String()
        For Wait = 1 To 100
            If File.Exists(Record) AndAlso File.ReadAllLines(Record).Length = 2 Then Return File.ReadAllLines(Record)
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    ''' <summary>The names of the files in Folder, in order.</summary>
    Public Shared Function Names(ByVal InFolder As String) As String()
        Return Directory.GetFiles(InFolder).Select(Function(F) Path.GetFileName(F)).OrderBy(Function(F) F).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Restore In Restores
            Restore()
        Next
        If WorkingFolder IsNot Nothing Then Environment.CurrentDirectory = WorkingFolder
        For Each Gone In Made.Append(Folder)
            If Directory.Exists(Gone) Then Directory.Delete(Gone, True)
        Next
    End Sub

End Class
