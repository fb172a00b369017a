' Drives the real Main form as a user would: each test starts it in a new working directory that
' holds cards.cdb, built from stubs/cards.sql, and the sample deck stubs/deck.ydk.
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' The stubs are read from here by absolute path because the constructor moves the working
    ''' directory away from the test binaries.
    ''' </summary>
    Private Shared ReadOnly bin As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Captured as the object is built, before the constructor changes the working directory, so
    ''' that Dispose can put it back.
    ''' </summary>
    Private ReadOnly home As String = Environment.CurrentDirectory
    ''' <summary>
    ''' A random name under the temp folder gives each test instance its own directory. Field
    ''' initializers run before the constructor body, so the folder exists by the time it becomes
    ''' the working directory.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly form As YdkToList.Main

    Public Sub New()
        ' This comes first so that the relative names "deck.ydk" and "cards.cdb" below land in the
        ' new folder.
        Environment.CurrentDirectory = folder
        File.Copy(Path.Combine(bin, "deck.ydk"), "deck.ydk")
        ' Opening a connection to a missing SQLite file creates it. The whole script then runs as
        ' one command.
        Using con As New SQLiteConnection("Data Source=cards.cdb")
            con.Open()
            Using command As New SQLiteCommand(File.ReadAllText(Path.Combine(bin, "cards.sql")), con)
                command.ExecuteNonQuery()
            End Using
        End Using
        ' The form is built only after cards.cdb exists, since it opens the card database of the
        ' working directory when it starts.
        form = New YdkToList.Main
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the form closes its connection, as Close_ClosesTheConnection checks. That
        ' happens before the folder holding cards.cdb is deleted recursively.
        form.Close()
        Environment.CurrentDirectory = home
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' This looks only among the form's direct child controls. It returns Object, so calls such as
    ''' PerformClick on the result are late-bound.
    ''' </summary>
    Private Function Control(name As String) As Object
        Return form.Controls(name)
    End Function

    Private Function Items(list As String) As String()
        ' Every list entry must be a String, or Cast throws.
        Return DirectCast(form.Controls(list), ListBox).Items.Cast(Of String)().ToArray()
    End Function

    ' Runs action and hands the modal dialog that it opens to answer.
    Private Sub Answering(action As Action, answer As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread. A modal dialog runs its own message loop,
        ' so the timer keeps polling every 50 ms while action is blocked in ShowDialog.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                ' The open form whose Modal is True is taken to be the dialog that action is
                ' waiting on.
                Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                If dialog IsNot Nothing Then
                    ' The timer stops before answer runs, so a tick that fires while the dialog
                    ' closes cannot answer it a second time. If no dialog ever opens, the Dispose
                    ' below stops the timer instead.
                    timer.Stop()
                    answer(dialog)
                End If
            End Sub
        timer.Start()
        action()
        timer.Dispose()
    End Sub

    Private Sub ClickAnswering(button As String, answer As Action(Of Form))
        Answering(Sub() Control(button).PerformClick(), answer)
    End Sub

    Private Sub Display(deck As String)
        Control("txtFilename").Text = deck
        Control("btnDisplay").PerformClick()
    End Sub

    ''' <summary>
    ''' The dialog parameter is Object, so its Controls lookups are late-bound. The text file is
    ''' read from the working folder under the typed name plus ".txt", because the dialog hands back
    ''' the name without an extension.
    ''' </summary>
    Private Function Convert(name As String, groupByType As Boolean) As String()
        ClickAnswering("btnConvertTxt",
            Sub(dialog As Object)
                dialog.Controls("txtOutputFilename").Text = name
                dialog.Controls("chkGroupByType").Checked = groupByType
                dialog.Controls("btnOK").PerformClick()
            End Sub)
        Return File.ReadAllLines(name & ".txt")
    End Function

    <Fact>
    Public Sub Start_OpensTheCardDatabaseOfTheWorkingDirectory()
        Assert.Equal(".ydk to Text Converter", form.Text)
        Assert.Equal("Dark Magician", form.getCardName("46986414"))
    End Sub

    <Fact>
    Public Sub Browse_PutsTheChosenDeckIntoTheFileBox()
        ClickAnswering("btnBrowse",
            Sub(dialog)
                ' The first ComboBox whose text is empty is taken as the file-name box of the open
                ' dialog.
                dialog.Controls.OfType(Of ComboBox)().First(Function(box) box.Text = "").Text = "deck.ydk"
                dialog.Controls.OfType(Of Button)().First(Function(button) button.Text = "Open").PerformClick()
            End Sub)
        ' The file box is expected to get the full path of the deck inside the test folder, not
        ' just the typed name.
        Assert.Equal(Path.Combine(folder, "deck.ydk"), Control("txtFilename").Text)
    End Sub

    <Fact>
    Public Sub Display_ListsEachSectionSortedAndLocksLoading()
        Display("deck.ydk")
        Assert.Equal({"Blue-Eyes White Dragon", "Dark Magician", "Dark Magician", "Junk Synchron", "Mirror Force",
                      "Mystical Space Typhoon", "Pot of Greed", "Sangan", "Solemn Judgment"}, Items("lstMain"))
        Assert.Equal({"Blue-Eyes Ultimate Dragon", "Number 39: Utopia", "Stardust Dragon", "Thousand-Eyes Restrict"}, Items("lstExtra"))
        Assert.Equal({"Mystical Space Typhoon", "Number 39: Utopia", "Sangan", "Solemn Judgment", "Stardust Dragon",
                      "Thousand-Eyes Restrict"}, Items("lstSide"))
        ' These are the form's label texts as they are. The Extra label has no colon, unlike the
        ' "Extra:" heading in the text file.
        Assert.Equal({"Main: (9 cards)", "Extra (4 cards)", "Side: (6 cards)"},
                     {Control("lblMain").Text, Control("lblExtra").Text, Control("lblSide").Text})
        ' After a display, Browse and Display are disabled, so a second deck cannot be loaded
        ' until Clear is pressed.
        Assert.Equal({False, False, True, True},
                     {Control("btnBrowse").Enabled, Control("btnDisplay").Enabled, Control("btnClear").Enabled, Control("btnConvertTxt").Enabled})
    End Sub

    <Fact>
    Public Sub Display_WithoutAFileName_ShowsFileNotFoundAndChangesNothing()
        ' The closure below fills title while the dialog is open. It is read only after
        ' ClickAnswering returns.
        Dim title As String = Nothing
        ClickAnswering("btnDisplay",
            Sub(dialog)
                title = dialog.Text
                dialog.Close()
            End Sub)
        Assert.Equal("Error!", title)
        Assert.Empty(Items("lstMain"))
        Assert.True(Control("btnDisplay").Enabled)
        Assert.False(Control("btnConvertTxt").Enabled)
    End Sub

    <Fact>
    Public Sub ConvertToTxt_WritesTheSortedNamesOfEachSection()
        Display("deck.ydk")
        ' The flat layout is each section heading with its count, followed by that section's names
        ' sorted and indented six spaces.
        Assert.Equal({"Main: (9 cards)", "      Blue-Eyes White Dragon", "      Dark Magician", "      Dark Magician",
                      "      Junk Synchron", "      Mirror Force", "      Mystical Space Typhoon", "      Pot of Greed",
                      "      Sangan", "      Solemn Judgment",
                      "Extra: (4 cards)", "      Blue-Eyes Ultimate Dragon", "      Number 39: Utopia",
                      "      Stardust Dragon", "      Thousand-Eyes Restrict",
                      "Side: (6 cards)", "      Mystical Space Typhoon", "      Number 39: Utopia", "      Sangan",
                      "      Solemn Judgment", "      Stardust Dragon", "      Thousand-Eyes Restrict"},
                     Convert("flat", False))
    End Sub

    <Fact>
    Public Sub ConvertToTxt_GroupedByType_SortsEachSectionIntoItsKinds()
        Display("deck.ydk")
        ' The grouped layout indents each kind heading by two spaces and gives its own count. Main
        ' holds Monsters, Spells and Traps, Extra holds Fusion, Syncro and XYZ, and Side holds all
        ' six kinds.
        Assert.Equal({"Main: (9 cards)",
                      "  Monsters: (5 cards)", "      Blue-Eyes White Dragon", "      Dark Magician", "      Dark Magician",
                      "      Junk Synchron", "      Sangan",
                      "  Spells: (2 cards)", "      Mystical Space Typhoon", "      Pot of Greed",
                      "  Traps: (2 cards)", "      Mirror Force", "      Solemn Judgment",
                      "Extra: (4 cards)",
                      "  Fusion: (2 cards)", "      Blue-Eyes Ultimate Dragon", "      Thousand-Eyes Restrict",
                      "  Syncro: (1 cards)", "      Stardust Dragon",
                      "  XYZ: (1 cards)", "      Number 39: Utopia",
                      "Side: (6 cards)",
                      "  Monsters: (1 cards)", "      Sangan",
                      "  Spells: (1 cards)", "      Mystical Space Typhoon",
                      "  Traps: (1 cards)", "      Solemn Judgment",
                      "  Fusion: (1 cards)", "      Thousand-Eyes Restrict",
                      "  Syncro: (1 cards)", "      Stardust Dragon",
                      "  XYZ: (1 cards)", "      Number 39: Utopia"},
                     Convert("grouped", True))
    End Sub

    <Fact>
    Public Sub Clear_EmptiesTheFormAndUnlocksLoading()
        Display("deck.ydk")
        Control("btnClear").PerformClick()
        Assert.Empty(Items("lstMain"))
        Assert.Empty(Items("lstExtra"))
        Assert.Empty(Items("lstSide"))
        Assert.Equal("", Control("txtFilename").Text)
        Assert.Equal({True, True, False, False},
                     {Control("btnBrowse").Enabled, Control("btnDisplay").Enabled, Control("btnClear").Enabled, Control("btnConvertTxt").Enabled})
    End Sub

    <Fact>
    Public Sub Close_ClosesTheConnection()
        form.Close()
        Assert.Equal(ConnectionState.Closed, form.con.State)
    End Sub

    <Fact>
    Public Sub GetCardType_MapsEachKindAndAsksAboutAnUnknownType()
        ' Two different ids map to Spell here. Each of the seven ids is expected to map without
        ' opening a dialog.
        Assert.Equal({Main.CardType.Monster, Main.CardType.Spell, Main.CardType.Spell, Main.CardType.Trap, Main.CardType.Fusion, Main.CardType.Synchro, Main.CardType.Xyz},
                     {"26202165", "5318639", "55761792", "41420027", "63519819", "44508094", "84013237"}.Select(Function(id) CType(form.getCardType(id), Main.CardType)).ToArray())
        ' An unmapped synchro tuner goes by its type bits; an id with no row is none of the kinds.
        Dim asked = 0
        Dim types As New List(Of Integer)
        ' Each of these two ids opens a dialog, so asked ends at 2. The id "1" has no row and
        ' yields -1.
        For Each id In {"50091196", "1"}
            Answering(Sub() types.Add(form.getCardType(id)),
                Sub(dialog)
                    asked += 1
                    dialog.Close()
                End Sub)
        Next
        Assert.Equal(2, asked)
        Assert.Equal({CInt(Main.CardType.Synchro), -1}, types)
    End Sub

    <Fact>
    Public Sub EmptyOrMissingExtraAndSideDecks_AreListedWithNoCards()
        ' main.ydk has empty "#extra" and "!side" sections, while bare.ydk has none at all. Both
        ' are expected to give the same counts.
        File.WriteAllLines("main.ydk", {"#created by hand", "#main", "55144522", "#extra", "!side"})
        File.WriteAllLines("bare.ydk", {"#created by hand", "#main", "55144522"})
        For Each deck In {"main.ydk", "bare.ydk"}
            ' Clear must come before each Display, because a displayed deck disables the Display
            ' button.
            Control("btnClear").PerformClick()
            Display(deck)
            Assert.Equal({"Main: (1 cards)", "Extra (0 cards)", "Side: (0 cards)"},
                         {Control("lblMain").Text, Control("lblExtra").Text, Control("lblSide").Text})
            Assert.Equal({"Main: (1 cards)", "      Pot of Greed", "Extra: (0 cards)", "Side: (0 cards)"}, Convert("flat", False))
        Next
        ' For the grouped output, only the presence of the single card line is checked.
        Assert.Contains("      Pot of Greed", Convert("grouped", True))
    End Sub
End Class
