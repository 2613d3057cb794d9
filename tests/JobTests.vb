''' <summary>
''' One test for each job of Form1 that runs on this host, each reached through Form1's own
''' buttons and menu items.
''' </summary>
Public Class JobTests

    <Fact>
    Public Sub StartShowsTheNagABackgroundTooltipsAndTheRegistrationName()
        ' The default Game writes both registry values, so Form1 starts installed; no answers are
        ' passed because Run answers the nag with its own OK.
        Using New Game
            Dim Seen = Run(Sub(Main)
                               Assert.Equal("Diablo II Character Manager [Unregistered!]", Main.Text)
                               Assert.Equal(New Size(656, 489), Main.BackgroundImage.Size)
                               Assert.Equal("These are your current in-game characters.", Main.ToolTip1.GetToolTip(Main.ListBox1))
                               ' Or joins the four flags, so any one of them enabled at start
                               ' fails the assert.
                               Assert.False(Main.MenuItem1.Enabled Or Main.MenuItem16.Enabled Or Main.MenuItem31.Enabled Or Main.MenuItem11.Enabled)
                               Assert.True(File.Exists(Path.Combine(Main.AssemblyPath, "Diablotown.wav")))
                           End Sub)
            ' Seen(0) is always the nag, since Run queues its own OK ahead of the test's answers.
            Assert.Contains("you have not yet registered this program!", Seen(0))
        End Using
    End Sub

    <Fact>
    Public Sub ScanListsTheSavesAndTheBackupsAndEnablesTheButtons()
        Using Game As New Game
            ' Class byte 3 is listed as Paladin, and the save's file time is read back below to
            ' build the exact line.
            Dim Save = Game.Character("Tyrael", 3, 42)
            ' A save in the Backup folder is listed in ListBox2, not ListBox1.
            Game.Character("Akara", 1, 7, Game.Subfolder())
            Game.Subfolder("Backup_Safety")
            ' Game starts with this key deleted; the empty value name writes its default value.
            Game.SetKey(Microsoft.Win32.Registry.ClassesRoot, Game.TeamspeakKey, "", "/bin/true")
            Run(Sub(Main)
                    Assert.Equal("Diablo II: Installed. Character Manager: Ready!", Main.TextBox2.Text)
                    ' The text keeps the trailing slash that Game wrote into Save Path.
                    Assert.Equal(Game.SaveFolder & "/", Main.TextBox1.Text)
                    ' Listing format, worked: the name is padded to 16 columns, the class to 11
                    ' and the level to 2, then the file time as CStr gives it, so the host's
                    ' culture sets the date text.
                    Assert.Equal({"Tyrael          : Paladin    : Level 42 : Last Modified " & CStr(File.GetLastWriteTime(Save))}, Main.ListBox1.Items.Cast(Of String)())
                    Assert.StartsWith("Akara           : Sorceress  : Level 7  : Last Modified ", Main.ListBox2.Items(0))
                    Assert.True(Main.Button5.Enabled And Main.Button3.Enabled And Main.Button2.Enabled And Main.Button4.Enabled And Main.Button6.Enabled)
                    Assert.True(Main.MenuItem6.Visible)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnTheFormShowsTheNextBackground()
        Using New Game
            Run(Sub(Main)
                    Dim Before = Main.BackImageNum
                    Dim Colour = CType(Main.BackgroundImage, Bitmap).GetPixel(0, 0)
                    ' Each press moves to the next of ten backgrounds, so 9 wraps to 0; the test
                    ' relies on the corner pixel differing between consecutive images.
                    MouseDown(Main)
                    Assert.Equal((Before + 1) Mod 10, Main.BackImageNum)
                    Assert.NotEqual(Colour, CType(Main.BackgroundImage, Bitmap).GetPixel(0, 0))
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub BackupCopiesTheSaveFolderIntoBothBackups()
        Using Game As New Game
            ' The six companions plus the save make the seven files counted below.
            Game.Character("Tyrael", 3, 42, WithCompanions:=True)
            Dim Seen = Run(Sub(Main)
                               Main.Button5.PerformClick()
                               Assert.StartsWith("Tyrael ", Main.ListBox2.Items(0))
                               Assert.True(Main.Button3.Enabled And Main.MenuItem6.Visible)
                           End Sub, OK)
            ' Seen(1) is the dialog answered by the single OK, the first after the nag.
            Assert.Equal("Success!: Your Diablo II Characters Have Been Safely Backed Up!", Seen(1))
            Assert.Equal(7, Game.Names(Game.SaveFolder).Length)
            Assert.Equal(Game.Names(Game.SaveFolder), Game.Names(Game.Subfolder()))
            Assert.Equal(Game.Names(Game.SaveFolder), Game.Names(Game.Subfolder("Backup_Safety")))
        End Using
    End Sub

    <Fact>
    Public Sub RestoreCopiesTheBackupOverTheSaveFolder()
        Using Game As New Game
            Game.Character("Tyrael", 3, 42)
            ' The backup holds a newer Tyrael at level 50 and an Akara absent from the save
            ' folder, so both changes show after the restore.
            Dim Backup = Game.Character("Tyrael", 3, 50, Game.Subfolder())
            Game.Character("Akara", 1, 7, Game.Subfolder())
            ' The first OK confirms the restore, which the cancel test answers with Cancel; the
            ' second answers the dialog that follows.
            Run(Sub(Main)
                    Main.Button3.PerformClick()
                    ' Lines sorts the listing, so Akara comes before Tyrael whatever order the
                    ' folder gives.
                    Assert.StartsWith("Akara ", Lines(Main.ListBox1)(0))
                    Assert.StartsWith("Tyrael          : Paladin    : Level 50 ", Lines(Main.ListBox1)(1))
                End Sub, OK, OK)
            Assert.Equal(File.ReadAllBytes(Backup), File.ReadAllBytes(Path.Combine(Game.SaveFolder, "Tyrael.d2s")))
        End Using
    End Sub

    <Fact>
    Public Sub LaunchRunsTheGameInItsFolderThenQuits()
        Using Game As New Game
            ' The recorder takes the game executable's name, so Form1's launch runs it and it
            ' writes its folder and arguments.
            Dim Record = Game.Recorder(Path.Combine(Game.Folder, "Diablo II.exe"))
            Run(Sub(Main)
                    Main.Button2.PerformClick()
                    Assert.True(Main.IsDisposed)
                End Sub)
            Assert.Equal({Game.Folder, ""}, Game.Recorded(Record))
        End Using
    End Sub

    <Fact>
    Public Sub OpenFolderHandsTheInstallFolderToExplorer()
        Using Game As New Game
            Dim SearchPath = Environment.GetEnvironmentVariable("PATH")
            ' A recorder named explorer.exe in a bin folder put first on PATH is found ahead of
            ' any other.
            Dim Record = Game.Recorder(Path.Combine(Game.Subfolder("bin"), "explorer.exe"))
            Try
                Environment.SetEnvironmentVariable("PATH", Path.Combine(Game.Folder, "bin") & ":" & SearchPath)
                Run(Sub(Main) Main.Button4.PerformClick())
            Finally
                ' PATH is put back even if Run fails, so later tests start programs as before.
                Environment.SetEnvironmentVariable("PATH", SearchPath)
            End Try
            ' Recorded gives Nothing if the script never ran, and indexing it then fails the test;
            ' element 1 is the argument, the install folder.
            Assert.Equal(Game.Folder, Game.Recorded(Record)(1))
        End Using
    End Sub

    <Fact>
    Public Sub StartTeamspeakRunsTheProgramThatItsKeyNames()
        Using Game As New Game
            Dim Record = Game.Recorder(Path.Combine(Game.Folder, "ts3client"))
            ' Game.TeamspeakKey's default value names the program directly, and the Ts3Key
            ' fallback stays absent.
            Game.SetKey(Microsoft.Win32.Registry.ClassesRoot, Game.TeamspeakKey, "", Path.Combine(Game.Folder, "ts3client"))
            Run(Sub(Main) Main.Button6.PerformClick())
            ' Only that the program ran is checked, not its folder or arguments.
            Assert.NotNull(Game.Recorded(Record))
        End Using
    End Sub

    <Fact>
    Public Sub QuitAndFileExitCloseTheWindow()
        ' Each Run makes a new Form1 and answers its nag, so the two ways out are checked on
        ' separate windows.
        Using New Game
            Run(Sub(Main)
                    Main.Button1.PerformClick()
                    Assert.True(Main.IsDisposed)
                End Sub)
            Run(Sub(Main)
                    Main.MenuItem7.PerformClick()
                    Assert.True(Main.IsDisposed)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub EmergencyRestoreCopiesTheSafetyBackupThenBacksUp()
        Using Game As New Game
            Game.Character("Tyrael", 3, 42)
            ' Only the safety backup holds Akara, so her arrival in the save folder shows where
            ' the restore copied from.
            Game.Character("Akara", 1, 7, Game.Subfolder("Backup_Safety"))
            ' Three dialogs follow the click; Seen(2), the second after the nag, is the success
            ' message.
            Dim Seen = Run(Sub(Main)
                               Main.MenuItem6.PerformClick()
                               Assert.Equal(2, Main.ListBox2.Items.Count)
                           End Sub, OK, OK, OK)
            Assert.Equal("Success!: Your Diablo II Characters Have Been Restored From The Safety Backup!", Seen(2))
            ' Tyrael stays beside Akara: the restore copies into the save folder without emptying
            ' it first.
            Assert.Equal({"Akara.d2s", "Tyrael.d2s"}, Game.Names(Game.SaveFolder))
            ' The Backup folder ends up holding both saves, which shows that a backup follows the
            ' restore.
            Assert.Equal({"Akara.d2s", "Tyrael.d2s"}, Game.Names(Game.Subfolder()))
        End Using
    End Sub

    ''' <summary>Checks a rewritten save: its new name and zeros to byte 34, and its checksum.</summary>
    Private Shared Sub AssertRewritten(ByVal Save As String, ByVal Name As String)
        Dim Bytes = File.ReadAllBytes(Save)
        ' Bytes 20 to 34 hold the name padded with zero bytes: renaming Tyrael to Izual must also
        ' zero byte 25, which held Tyrael's last letter.
        Assert.Equal(Name.PadRight(15, Chr(0)), Text.Encoding.ASCII.GetString(Bytes, 20, 15))
        ' Character leaves the stale bytes 1, 2, 3, 4 at offset 12, so only a save whose checksum
        ' was worked out again over its new bytes passes.
        Assert.Equal(Game.Checksum(Bytes), BitConverter.ToUInt32(Bytes, 12))
    End Sub

    <Fact>
    Public Sub CopyWritesTheNewNameAndChecksumIntoACopyWithItsCompanions()
        Using Game As New Game
            Dim Tyrael = Game.Character("Tyrael", 3, 42, WithCompanions:=True)
            Dim Original = File.ReadAllBytes(Tyrael)
            ' Answers in turn: an OK, the source save picked in the open dialog, an OK, the new
            ' name typed, then two OKs.
            Run(Sub(Main)
                    Main.MenuItem28.PerformClick()
                    Assert.StartsWith("Izual ", Lines(Main.ListBox1)(0))
                End Sub, OK, Pick(Tyrael), OK, Type("Izual"), OK, OK)
            AssertRewritten(Path.Combine(Game.SaveFolder, "Izual.d2s"), "Izual")
            ' The source save must keep its bytes, so the copy is rewritten, not the original.
            Assert.Equal(Original, File.ReadAllBytes(Tyrael))
            For Each Extension In Game.Companions
                ' Each companion's text is the source name plus its extension, so matching text
                ' shows the file came from Tyrael's, under Izual's name.
                Assert.Equal("Tyrael" & Extension, File.ReadAllText(Path.Combine(Game.SaveFolder, "Izual" & Extension)))
            Next
            ' The copy also reaches the Backup folder, so the job backs up afterwards.
            Assert.Contains("Izual.d2s", Game.Names(Game.Subfolder()))
        End Using
    End Sub

    <Fact>
    Public Sub RenameRewritesTheSaveAndRenamesAllItsFiles()
        Using Game As New Game
            Dim Tyrael = Game.Character("Tyrael", 3, 42, WithCompanions:=True)
            Run(Sub(Main)
                    Main.MenuItem26.PerformClick()
                    ' Single fails if Tyrael is still listed, so the rename leaves no old entry.
                    Assert.StartsWith("Izual ", Main.ListBox1.Items.Cast(Of String)().Single())
                End Sub, OK, Pick(Tyrael), OK, Type("Izual"), OK, OK)
            ' Names sorts, so the expected names are sorted too; all seven files must carry the
            ' new name and no Tyrael file may remain.
            Assert.Equal(Game.Companions.Concat({".d2s"}).Select(Function(E) "Izual" & E).OrderBy(Function(N) N), Game.Names(Game.SaveFolder))
            AssertRewritten(Path.Combine(Game.SaveFolder, "Izual.d2s"), "Izual")
            Assert.Equal(Game.Names(Game.SaveFolder), Game.Names(Game.Subfolder()))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesEveryFileOfThatNameAndRebuildsTheBackups()
        Using Game As New Game
            Dim Tyrael = Game.Character("Tyrael", 3, 42, WithCompanions:=True)
            Game.Character("Akara", 1, 7)
            ' A Tyrael save already in the backup checks that the backup is rebuilt, not only
            ' added to.
            Game.Character("Tyrael", 3, 42, Game.Subfolder())
            Dim Seen = Run(Sub(Main)
                               Main.MenuItem27.PerformClick()
                               Assert.StartsWith("Akara ", Main.ListBox1.Items.Cast(Of String)().Single())
                           End Sub, OK, Pick(Tyrael), OK, OK, OK)
            ' The confirmation names the character; the two spaces before 42 are part of the exact
            ' text matched.
            Assert.Contains(Seen, Function(S) S.Contains("'Tyrael', Is A Level  42 Paladin!"))
            ' Every companion of Tyrael goes with the save, leaving only Akara.d2s.
            Assert.Equal({"Akara.d2s"}, Game.Names(Game.SaveFolder))
            Assert.Equal({"Akara.d2s"}, Game.Names(Game.Subfolder()))
        End Using
    End Sub

    <Fact>
    Public Sub ImportSingleCopiesACharacterUnderItsStoredName()
        Using Game As New Game
            ' Written as Old.d2s in another folder with Izual stored inside, so the import must
            ' take its name from the file's bytes.
            Dim Picked = Game.Character("Izual", 2, 30, Game.Subfolder("Elsewhere"), "Old", WithCompanions:=True)
            Run(Sub(Main)
                    Main.MenuItem20.PerformClick()
                    Assert.StartsWith("Izual ", Main.ListBox1.Items.Cast(Of String)().Single())
                End Sub, OK, Pick(Picked), OK, OK, OK)
            Assert.Equal(File.ReadAllBytes(Picked), File.ReadAllBytes(Path.Combine(Game.SaveFolder, "Izual.d2s")))
            ' The six companions are copied under the stored name as well, making seven Izual
            ' files.
            Assert.Equal(7, Game.Names(Game.SaveFolder).Count(Function(N) N.StartsWith("Izual.")))
            Assert.Equal(Game.Names(Game.SaveFolder), Game.Names(Game.Subfolder()))
        End Using
    End Sub

    <Fact>
    Public Sub UsbStickExportViewAndImportUseTheDriveOfTheFolderPicked()
        Using Game As New Game
            ' The drive is the first three characters of the folder picked; on this host that is
            ' a folder of two letters at the root, with the export folder's name appended.
            Dim Stick = "/u7"
            Dim Export = Stick & "Diablo II Character Manager Export"
            ' Both must be absent, since Made lists them for Dispose to delete whole.
            Assert.False(Directory.Exists(Stick) Or Directory.Exists(Export))
            ' Listed before they are made, so they are removed even if the test fails partway.
            Game.Made.AddRange({Stick, Export})
            Directory.CreateDirectory(Stick)
            Game.Character("Tyrael", 3, 42)
            Dim Akara = Game.Character("Akara", 1, 7)
            Dim Viewed As New List(Of String)
            ' Answers per job: export takes OK, the stick browsed to and two OKs; view takes OK,
            ' the stick and Look; import takes OK, the stick and two OKs.
            Run(Sub(Main)
                    Main.MenuItem24.PerformClick()
                    Main.MenuItem30.PerformClick()
                    ' Akara leaves the save folder between view and import, so her return below
                    ' can only come from the export folder.
                    File.Delete(Akara)
                    Main.MenuItem25.PerformClick()
                End Sub, OK, Browse(Stick), OK, OK, OK, Browse(Stick), Look(Viewed), OK, Browse(Stick), OK, OK)
            Assert.Equal({"Akara.d2s", "Tyrael.d2s"}, Game.Names(Export))
            Assert.Equal(2, Viewed.Count)
            Assert.Contains(Viewed, Function(L) L.StartsWith("Tyrael          : Paladin    : Level 42 : Last Modified "))
            Assert.Equal({"Akara.d2s", "Tyrael.d2s"}, Game.Names(Game.SaveFolder))
        End Using
    End Sub

    <Fact>
    Public Sub FloppyViewListsTheCharactersOnTheDisk()
        Using Game As New Game
            ' Floppy makes Folder the working folder, so Form1's relative floppy path lands inside
            ' it.
            Dim Disk = Game.Floppy()
            Game.Character("Malah", 5, 61, Disk)
            Game.Character("Izual", 3, 12, Disk)
            Dim Viewed As New List(Of String)
            Run(Sub(Main) Main.MenuItem9.PerformClick(), OK, Look(Viewed))
            Assert.Equal(2, Viewed.Count)
            Assert.Contains(Viewed, Function(L) L.StartsWith("Malah           : Druid      : Level 61 : Last Modified "))
            ' Viewing copies nothing into the save folder.
            Assert.Empty(Game.Names(Game.SaveFolder))
        End Using
    End Sub

    <Fact>
    Public Sub FloppyImportCopiesTheDiskIntoTheSaveFolderThenBacksUp()
        Using Game As New Game
            Dim Disk = Game.Floppy()
            Game.Character("Malah", 5, 61, Disk, WithCompanions:=True)
            Game.Character("Tyrael", 3, 42)
            Run(Sub(Main)
                    Main.MenuItem18.PerformClick()
                    Assert.StartsWith("Malah ", Lines(Main.ListBox1)(0))
                    Assert.Equal(2, Main.ListBox2.Items.Count)
                End Sub, OK, OK, OK)
            ' Append keeps the list sorted because Tyrael.d2s sorts after every Malah name; the
            ' import adds to the save folder and keeps Tyrael.
            Assert.Equal(Game.Names(Disk).Append("Tyrael.d2s"), Game.Names(Game.SaveFolder))
            Assert.Equal(Game.Names(Game.SaveFolder), Game.Names(Game.Subfolder()))
            Assert.Equal(Game.Names(Game.SaveFolder), Game.Names(Game.Subfolder("Backup_Safety")))
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheNameAndVersion()
        Using New Game
            ' Form2 is no message box, so Describe joins its labels' texts with a bar.
            Dim Seen = Run(Sub(Main) Main.MenuItem3.PerformClick(), OK)
            Assert.Equal("About Character Manager: v6.4 | Diablo II Character Manager", Seen(1))
        End Using
    End Sub

    <Fact>
    Public Sub BestWebsitesListsThePagesOfTheReferenceMenu()
        Using New Game
            ' Form3 is answered with Close, as its close box would, and Seen(1) joins the texts of
            ' its two labels.
            Dim Seen = Run(Sub(Main) Main.MenuItem10.PerformClick(), Close)
            Assert.Equal("The Best Diablo II Websites: http://www.diablo4.fr/diablo2/wallpapers.shtml | http://www.battle.net/forums/board.aspx?ForumName=battlenet-status", Seen(1))
        End Using
    End Sub

End Class
