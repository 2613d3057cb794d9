Imports Microsoft.Win32

''' <summary>
''' The rules, branches and error paths that Form1's jobs rest on.
''' </summary>
Public Class RuleTests

    <Theory>
    <InlineData("Clone")>
    <InlineData("Rename")>
    Public Sub ARefusedNameBringsTheNamePromptBack(ByVal Job As String)
        Using Game As New Game
            Dim Tyrael = Game.Character("Tyrael", 3, 42)
            Game.Character("Akara", 1, 7)
            ' Each of these twelve is expected to be refused: one letter, sixteen letters, a
            ' hyphen or underscore at either end, two separators, a digit, a space, and the name
            ' of a save already there.
            Dim Refused = {"A", "Abcdefghijklmnop", "-Abc", "_Abc", "Abc-", "Abc_", "Ab-c-d", "Ab_c_d", "Ab-c_d", "Ab1c", "Ab c", "Akara"}
            ' After the refused names, Iz-ual, with one hyphen inside, is accepted and the job's
            ' last two dialogs are answered.
            Dim Answers = {OK, Pick(Tyrael), OK}.Concat(Refused.Select(Function(Name) Type(Name))).Concat({Type("Iz-ual"), OK, OK})
            Dim Seen = Run(Sub(Main) Call If(Job = "Clone", Main.MenuItem28, Main.MenuItem26).PerformClick(), Answers.ToArray())
            ' Every refused name brings the prompt back once more; the accepted name's prompt is
            ' the extra one.
            Assert.Equal(Refused.Length + 1, Seen.Where(Function(S) S.StartsWith(Job & " Diablo II Character:")).Count())
            Assert.True(File.Exists(Path.Combine(Game.SaveFolder, "Iz-ual.d2s")))
        End Using
    End Sub

    <Theory>
    <InlineData("Clone")>
    <InlineData("Rename")>
    Public Sub CancelAtTheNamePromptLeavesTheSaveFolderAsItWas(ByVal Job As String)
        Using Game As New Game
            Dim Tyrael = Game.Character("Tyrael", 3, 42, WithCompanions:=True)
            Dim Before = Game.Names(Game.SaveFolder)
            Dim Original = File.ReadAllBytes(Tyrael)
            ' Cancel answers the name prompt, and the job must stop there.
            Run(Sub(Main) Call If(Job = "Clone", Main.MenuItem28, Main.MenuItem26).PerformClick(), OK, Pick(Tyrael), OK, Cancel)
            ' File names, companions included, and the save's bytes are all unchanged.
            Assert.Equal(Before, Game.Names(Game.SaveFolder))
            Assert.Equal(Original, File.ReadAllBytes(Tyrael))
        End Using
    End Sub

    <Theory>
    <InlineData("Iz/al")>
    <InlineData("..")>
    Public Sub ImportRefusesAStoredNameThatIsNoFileName(ByVal Name As String)
        Using Game As New Game
            ' The file is Old.d2s, so only the stored name carries the slash or the two dots.
            Dim Picked = Game.Character(Name, 2, 30, Game.Subfolder("Elsewhere"), "Old")
            Dim Seen = Run(Sub(Main) Main.MenuItem20.PerformClick(), OK, Pick(Picked), OK, OK)
            Assert.Equal(": The Character Name Stored In This File Is Not A Valid File Name!", Seen.Last())
            Assert.Empty(Game.Names(Game.SaveFolder))
        End Using
    End Sub

    <Fact>
    Public Sub TheClassBytePicksTheClassName()
        Using Game As New Game
            For Index = 0 To 6
                ' Names ClassA to ClassG sort in class byte order, so the sorted listing lines up
                ' with the expected classes.
                Game.Character("Class" & Chr(65 + Index), CByte(Index))
            Next
            ' Columns 18 to 28 hold the class: a name field of 16 columns, then a colon and a
            ' space.
            Run(Sub(Main) Assert.Equal({"Amazon", "Sorceress", "Necromancer", "Paladin", "Barbarian", "Druid", "Assassin"},
                                       Lines(Main.ListBox1).Select(Function(L) L.Substring(18, 11).TrimEnd())))
        End Using
    End Sub

    <Fact>
    Public Sub MissingGameKeysShowTheRedStateAndNoCharacters()
        ' Without Installed, Game leaves the game's key absent and writes neither value.
        Using New Game(Installed:=False)
            Run(Sub(Main)
                    Assert.Equal("Bad: Diablo II Registry Keys Were Not Found!", Main.TextBox2.Text)
                    Assert.Equal(Color.Red, Main.Panel1.BackColor)
                    Assert.Equal({"(No Characters Found)"}, Lines(Main.ListBox1))
                    Assert.Equal({"(No Characters Found)"}, Lines(Main.ListBox2))
                    Assert.Equal({False, False, False, False, False}, {Main.Button2.Enabled, Main.Button3.Enabled, Main.Button4.Enabled, Main.Button5.Enabled, Main.Button6.Enabled})
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub BackupWithoutASaveFolderSaysThereIsNothingToBackUp()
        Using Game As New Game
            ' With no save folder there is nothing to back up, and no Backup folder may be made.
            Directory.Delete(Game.SaveFolder)
            Dim Seen = Run(Sub(Main)
                               Main.MenuItem13.PerformClick()
                               Assert.Equal({"(No Characters Found)"}, Lines(Main.ListBox1))
                           End Sub, OK)
            Assert.Equal(": There Are No Diablo II Characters To Backup!", Seen(1))
            Assert.False(Directory.Exists(Path.Combine(Game.Folder, "Backup")))
        End Using
    End Sub

    <Fact>
    Public Sub CancelAtAConfirmationLeavesTheCharactersAlone()
        Using Game As New Game
            Dim Tyrael = Game.Character("Tyrael", 3, 42)
            Game.Character("Akara", 1, 7, Game.Subfolder())
            Game.Character("Akara", 1, 7, Game.Subfolder("Backup_Safety"))
            ' Restore would bring Akara in from Backup, the safety restore likewise, and delete
            ' would remove Tyrael, so a lone Tyrael save shows that each Cancel held its job back.
            Run(Sub(Main)
                    Main.Button3.PerformClick()
                    Main.MenuItem6.PerformClick()
                    Main.MenuItem27.PerformClick()
                End Sub, Cancel, Cancel, OK, Pick(Tyrael), Cancel)
            Assert.Equal({"Tyrael.d2s"}, Game.Names(Game.SaveFolder))
        End Using
    End Sub

    <Fact>
    Public Sub TeamspeakFallsBackToTheTs3OpenCommandLessItsLastFiveCharacters()
        Using Game As New Game
            Dim Program = Path.Combine(Game.Folder, "ts3client")
            Dim Record = Game.Recorder(Program)
            ' Only the Ts3 command is set; its last five characters, a space, a quote, %1 and a
            ' quote, are cut to leave the program path.
            Game.SetKey(Registry.ClassesRoot, Game.Ts3Key, "", Program & " ""%1""")
            Run(Sub(Main) Main.Button6.PerformClick())
            Assert.NotNull(Game.Recorded(Record))
        End Using
    End Sub

    <Theory>
    <InlineData(0, "")>
    <InlineData(1, "-w")>
    <InlineData(2, "-w -nofixaspect")>
    Public Sub EachLaunchModeChecksItselfAndHandsItsArgumentsToTheGame(ByVal Mode As Integer, ByVal Arguments As String)
        Using Game As New Game
            Dim Record = Game.Recorder(Path.Combine(Game.Folder, "Diablo II.exe"))
            Run(Sub(Main)
                    Dim Items = {Main.MenuItem33, Main.MenuItem34, Main.MenuItem35}
                    ' The item after the mode is clicked first, so the mode's own click must move
                    ' the check: for mode 2, item 0 then item 2.
                    Items((Mode + 1) Mod 3).PerformClick()
                    Items(Mode).PerformClick()
                    ' Exactly the mode's item ends up checked.
                    Assert.Equal(Items.Select(Function(Item, Index) Index = Mode), Items.Select(Function(Item) Item.Checked))
                    Main.Button2.PerformClick()
                End Sub, OK, OK)
            Assert.Equal(Arguments, Game.Recorded(Record)(1))
        End Using
    End Sub

End Class
