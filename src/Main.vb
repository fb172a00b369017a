' Reads a deck file of card ids, looks each id up in a local SQLite card database, and either
' shows the names in three list boxes or writes them to a text file. The form opens the shared
' connection when it loads and closes it when it closes. getCardName and getCardType both query
' that connection, so they work only while the form is open. Both the display and convert handlers
' skip the first two lines, then read main-deck ids up to "#extra", extra-deck ids up to "!side",
' and side-deck ids up to a blank line or end of file. Display enables the convert button, and
' Clear disables it again.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.IO

Public Class Main
    ''' <summary>
    ''' Every lookup uses this one connection; it is opened in main_Load and closed in main_Closing.
    ''' </summary>
    Public con As New SQLiteConnection   'SQL connection
    ''' <summary>
    ''' Suffix that closes each count, so "Main: (" &amp; 40 &amp; cards gives "Main: (40 cards)".
    ''' </summary>
    Private Const cards As String = " cards)"
    Private Sub main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'sets connection string and opens the connection
        con.ConnectionString = "Data Source= cards.cdb"
        ' The path is relative, so the database is found through the current working directory,
        ' not next to a chosen deck file.
        con.Open()
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        'dialog box that shows local directory and looking for ydk files
        Dim fileDialog As New OpenFileDialog()
        fileDialog.Title = "Open .ydk file"
        ' Resolves the same relative name the connection uses, so the dialog starts in the folder
        ' that holds the database.
        fileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath("cards.cdb"))
        fileDialog.Filter = "YGOPRO Deck File (*.ydk)|*.ydk*"
        fileDialog.FilterIndex = 2
        fileDialog.RestoreDirectory = True

        ' Only an OK result changes the textbox; cancelling keeps the previous path.
        If fileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'sets filename textbox to file directory
            txtFilename.Text = fileDialog.FileName
        End If
    End Sub

    Private Sub btnDisplay_Click(sender As Object, e As EventArgs) Handles btnDisplay.Click
        ' Any failure ends up in the catch and is reported as a missing file, whether the path is
        ' missing or unreadable or a database lookup throws; list boxes already partly filled keep
        ' their items.
        Try
            'clear Listboxes
            lstMain.Items.Clear()
            lstExtra.Items.Clear()
            lstSide.Items.Clear()
            ' Opened from whatever the textbox holds, so an empty or mistyped path goes straight
            ' to StreamReader and fails into the catch.
            Using sr As New StreamReader(txtFilename.Text)
                Dim line As String = ""
                'read in first 3 lines
                Dim i As Integer = 0
                ' Three reads happen here. The first two lines are skipped, and the third is left in
                ' line as the first main-deck id, which the loop below handles.
                Do
                    line = sr.ReadLine
                    i = i + 1
                Loop While (i <= 2)

                ' Each section ends at its exact marker line, which is not added itself, or at the end
                ' of the file. The following ReadLine moves past the marker.
                While line IsNot Nothing AndAlso line <> "#extra"
                    ' Each id costs one query, and an id with no row in the texts table adds an
                    ' empty string.
                    lstMain.Items.Add(getCardName(line))
                    line = sr.ReadLine
                End While

                line = sr.ReadLine
                While line IsNot Nothing AndAlso line <> "!side"
                    lstExtra.Items.Add(getCardName(line))  'add to listbox
                    line = sr.ReadLine
                End While

                line = sr.ReadLine
                ' Unlike the two loops above, this one compares with an empty string; in Visual
                ' Basic a Nothing string equals "", so the loop stops at a blank line as well as
                ' at end of file.
                While line <> ""
                    lstSide.Items.Add(getCardName(line))   'add to listbox
                    line = sr.ReadLine
                End While

                'update title with number of cards
                lblMain.Text = "Main: (" & lstMain.Items.Count & cards
                lblExtra.Text = "Extra (" & lstExtra.Items.Count & cards
                lblSide.Text = "Side: (" & lstSide.Items.Count & cards

                ' Locks the inputs once the deck is shown, so conversion reads the same path that
                ' was displayed until Clear unlocks them.
                btnBrowse.Enabled = False
                btnDisplay.Enabled = False
                btnClear.Enabled = True
                btnConvertTxt.Enabled = True
            End Using
        Catch ex As Exception
            MsgBox("File Not Found!", , "Error!")
        End Try

    End Sub

    Private Sub btnConvertTxt_Click(sender As Object, e As EventArgs) Handles btnConvertTxt.Click
        Try
            'open dialog box to specify preferences
            Dim convPrefs As New convertToTxt
            ' Cancelling the preferences dialog returns before any file is opened or written.
            If convPrefs.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return

            Using inputFile As New StreamReader(txtFilename.Text)
                Dim line As String = ""
                Dim i As Integer = 0
                ' Same three reads as in btnDisplay_Click, leaving the third line in line as the
                ' first main-deck id.
                Do
                    line = inputFile.ReadLine
                    i = i + 1
                Loop While (i <= 2)

                ' ".txt" is appended to the chosen name, and this StreamWriter constructor
                ' replaces any existing file of that name.
                Using outputFile As New StreamWriter(convPrefs.getOutputFileName & ".txt")
                    'group by type
                    If (convPrefs.getGroupByType) Then
                        ' Each array starts with one empty slot; storeIntoArray fills the last
                        ' slot and then grows the array by one, so during reading every array
                        ' keeps exactly one unused slot at its end, which reDimAndSort drops.
                        Dim mainMonsters(0), mainSpells(0), mainTraps(0), extraFusions(0), extraSynchros(0), extraXyz(0), sideMonsters(0), sideSpells(0), sideTraps(0), sideFusions(0), sideSynchros(0), sideXyz(0) As String

                        'main deck
                        'sort into monster, spell, trap
                        While (line IsNot Nothing AndAlso line <> "#extra")
                            ' Each line costs two queries, one for the type here and one for the
                            ' name inside storeIntoArray; a card whose type is an extra-deck kind
                            ' or -1 is not stored and only raises a message.
                            Select Case getCardType(line)
                                Case CardType.Monster : storeIntoArray(mainMonsters, line)
                                Case CardType.Spell : storeIntoArray(mainSpells, line)
                                Case CardType.Trap : storeIntoArray(mainTraps, line)
                                Case Else : MsgBox("Main")
                            End Select
                            line = inputFile.ReadLine
                        End While

                        line = inputFile.ReadLine
                        'extra deck
                        'sort into fusion, syncro, XYZ
                        While (line IsNot Nothing AndAlso line <> "!side")
                            ' Monster, spell and trap results are not stored in this section and
                            ' only raise a message.
                            Select Case getCardType(line)
                                Case CardType.Fusion : storeIntoArray(extraFusions, line)
                                Case CardType.Synchro : storeIntoArray(extraSynchros, line)
                                Case CardType.Xyz : storeIntoArray(extraXyz, line)
                                Case Else : MsgBox("Extra")
                            End Select
                            line = inputFile.ReadLine
                        End While

                        line = inputFile.ReadLine
                        'side deck
                        'sort into monster, spell, trap, Fusion, syncro, and XYZ
                        While (line <> "")
                            ' The side deck is the only section that keeps all six kinds; as in
                            ' the display, a blank line or end of file ends it.
                            Select Case getCardType(line)
                                Case CardType.Monster : storeIntoArray(sideMonsters, line)
                                Case CardType.Spell : storeIntoArray(sideSpells, line)
                                Case CardType.Trap : storeIntoArray(sideTraps, line)
                                Case CardType.Fusion : storeIntoArray(sideFusions, line)
                                Case CardType.Synchro : storeIntoArray(sideSynchros, line)
                                Case CardType.Xyz : storeIntoArray(sideXyz, line)
                                Case Else : MsgBox("side")
                            End Select
                            line = inputFile.ReadLine
                        End While

                        ' Each call trims the spare slot and sorts, so the lengths below are real
                        ' card counts; an array that got no cards becomes empty and its heading
                        ' shows 0.
                        reDimAndSort(mainMonsters)
                        reDimAndSort(mainSpells)
                        reDimAndSort(mainTraps)
                        reDimAndSort(extraFusions)
                        reDimAndSort(extraSynchros)
                        reDimAndSort(extraXyz)
                        reDimAndSort(sideMonsters)
                        reDimAndSort(sideSpells)
                        reDimAndSort(sideTraps)
                        reDimAndSort(sideFusions)
                        reDimAndSort(sideSynchros)
                        reDimAndSort(sideXyz)

                        ' Section totals are the sums of their groups, so cards dropped with a
                        ' message are not counted.
                        outputFile.WriteLine("Main: (" & (mainMonsters.Length + mainSpells.Length + mainTraps.Length) & cards)
                        ' Group headings are indented two spaces and printNamesInTxt indents names
                        ' six, which gives a three-level outline.
                        outputFile.WriteLine("  Monsters: (" & mainMonsters.Length & cards)
                        printNamesInTxt(outputFile, mainMonsters)
                        outputFile.WriteLine("  Spells: (" & mainSpells.Length & cards)
                        printNamesInTxt(outputFile, mainSpells)
                        outputFile.WriteLine("  Traps: (" & mainTraps.Length & cards)
                        printNamesInTxt(outputFile, mainTraps)

                        outputFile.WriteLine("Extra: (" & (extraFusions.Length + extraSynchros.Length + extraXyz.Length) & cards)
                        outputFile.WriteLine("  Fusion: (" & extraFusions.Length & cards)
                        printNamesInTxt(outputFile, extraFusions)
                        outputFile.WriteLine("  Syncro: (" & extraSynchros.Length & cards)
                        printNamesInTxt(outputFile, extraSynchros)
                        outputFile.WriteLine("  XYZ: (" & extraXyz.Length & cards)
                        printNamesInTxt(outputFile, extraXyz)

                        outputFile.WriteLine("Side: (" & (sideMonsters.Length + sideSpells.Length + sideTraps.Length + sideFusions.Length + sideSynchros.Length + sideXyz.Length) & cards)
                        outputFile.WriteLine("  Monsters: (" & sideMonsters.Length & cards)
                        printNamesInTxt(outputFile, sideMonsters)
                        outputFile.WriteLine("  Spells: (" & sideSpells.Length & cards)
                        printNamesInTxt(outputFile, sideSpells)
                        outputFile.WriteLine("  Traps: (" & sideTraps.Length & cards)
                        printNamesInTxt(outputFile, sideTraps)
                        outputFile.WriteLine("  Fusion: (" & sideFusions.Length & cards)
                        printNamesInTxt(outputFile, sideFusions)
                        outputFile.WriteLine("  Syncro: (" & sideSynchros.Length & cards)
                        printNamesInTxt(outputFile, sideSynchros)
                        outputFile.WriteLine("  XYZ: (" & sideXyz.Length & cards)
                        printNamesInTxt(outputFile, sideXyz)
                    Else 'not group by type
                        ' Same one-spare-slot scheme as storeIntoArray, done inline, with a name
                        ' lookup but no type query.
                        Dim mainDeck(0), extraDeck(0), sideDeck(0) As String

                        'main deck
                        While (line IsNot Nothing AndAlso line <> "#extra")
                            ' After one id is read, mainDeck grows from length 1 to 2, with the
                            ' name at index 0 and an empty index 1.
                            mainDeck(mainDeck.Length - 1) = getCardName(line)
                            ReDim Preserve mainDeck(mainDeck.Length)
                            line = inputFile.ReadLine
                        End While

                        line = inputFile.ReadLine
                        'extra deck
                        While (line IsNot Nothing AndAlso line <> "!side")
                            extraDeck(extraDeck.Length - 1) = getCardName(line)
                            ReDim Preserve extraDeck(extraDeck.Length)
                            line = inputFile.ReadLine
                        End While

                        line = inputFile.ReadLine
                        'side deck
                        While (line <> "")
                            sideDeck(sideDeck.Length - 1) = getCardName(line)
                            ReDim Preserve sideDeck(sideDeck.Length)
                            line = inputFile.ReadLine
                        End While

                        ' After trimming, each count below equals the number of id lines read in
                        ' that section, including ids whose name came back empty.
                        reDimAndSort(mainDeck)
                        reDimAndSort(extraDeck)
                        reDimAndSort(sideDeck)

                        outputFile.WriteLine("Main: (" & mainDeck.Length & cards)
                        printNamesInTxt(outputFile, mainDeck)

                        outputFile.WriteLine("Extra: (" & extraDeck.Length & cards)
                        printNamesInTxt(outputFile, extraDeck)

                        outputFile.WriteLine("Side: (" & sideDeck.Length & cards)
                        printNamesInTxt(outputFile, sideDeck)
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' Database and write errors also land here and show the same message.
            MsgBox("File Not Found!", , "Error!")
        End Try
    End Sub
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Resets to the state before a deck is shown: inputs usable, conversion off.
        lstMain.Items.Clear()
        lstExtra.Items.Clear()
        lstSide.Items.Clear()
        txtFilename.Text = ""
        btnBrowse.Enabled = True
        btnDisplay.Enabled = True
        btnClear.Enabled = False
        btnConvertTxt.Enabled = False
        btnConvertWrd.Enabled = False
    End Sub

    Private Sub main_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        'closes connection when form is closed
        con.Close()
    End Sub

    'Returns the name of the card given connection id from YDK file
    Public Function getCardName(cardNo As String) As String
        ' Stays empty when no row matches; if several rows match, the last one read wins, because
        ' the loop overwrites the result on each row.
        getCardName = ""
        Using command As New SQLiteCommand(con)
            ' The row is read by column position below, so the result depends on the column order
            ' of the texts table.
            command.CommandText = "SELECT * FROM texts WHERE id = @id"
            ' Passing the id as a parameter keeps the file text out of the SQL string.
            command.Parameters.AddWithValue("@id", cardNo)
            Using reader As SQLiteDataReader = command.ExecuteReader
                While reader.Read
                    'sets cardname to the 2nd column of the resulting row (name of card)
                    getCardName = reader.GetString(1)
                End While
            End Using
        End Using
    End Function

    'returns an int from type enumeration of cardtype given the card id
    Public Enum CardType
        ''' <summary>
        ''' Members take the values 0 through 5 in this order; getCardType returns them as Integer,
        ''' and returns -1 for a type that no member covers.
        ''' </summary>
        Monster
        Spell
        Trap
        Fusion
        Synchro
        Xyz
    End Enum
    ''' <summary>
    ''' Reads the type number from the datas table and maps it to a CardType value, first by exact
    ''' match and then by single bits.
    ''' </summary>
    Public Function getCardType(cardNo As String) As Integer
        Dim type As Long
        Using command As New SQLiteCommand(con)
            command.CommandText = "SELECT * FROM datas WHERE id = @id"
            command.Parameters.AddWithValue("@id", cardNo)
            Using reader As SQLiteDataReader = command.ExecuteReader
                ' With several matching rows, the last one read decides.
                While reader.Read
                    'sets type to the 5th column as a Long of the resulting row (type integer)
                    type = reader.GetInt64(4)
                End While
            End Using
        End Using

        'card type values
        Select Case type
            ' These exact values are mapped. Any other value shows a message box, then goes by its
            ' kind bits; 0, when no row matched the id, is none of the kinds.
            Case 17, 33, 129, 161, 545, 1057, 2081, 4113, 4129, 16401, 2097185, 4194337 : getCardType = CardType.Monster
            Case 2, 130, 65538, 131074, 262146, 524290 : getCardType = CardType.Spell
            Case 4, 131076, 1048580 : getCardType = CardType.Trap
            Case 65, 97 : getCardType = CardType.Fusion
            Case 8193, 8225 : getCardType = CardType.Synchro
            Case 8388609, 8388641 : getCardType = CardType.Xyz
            Case Else
                MsgBox("Selection" & type)
                ' Select Case True takes the first test that is true, so the order sets priority:
                ' a value with both &H800000 and 1 set becomes Xyz, not Monster, and a value with
                ' both 2 and 1 set becomes Spell.
                Select Case True
                    Case (type And &H800000) <> 0 : getCardType = CardType.Xyz
                    Case (type And &H2000) <> 0 : getCardType = CardType.Synchro
                    Case (type And &H40) <> 0 : getCardType = CardType.Fusion
                    Case (type And 4) <> 0 : getCardType = CardType.Trap
                    Case (type And 2) <> 0 : getCardType = CardType.Spell
                    Case (type And 1) <> 0 : getCardType = CardType.Monster
                    ' -1 matches no CardType member, so callers fall to their Case Else and show a
                    ' message.
                    Case Else : getCardType = -1
                End Select
        End Select
    End Function

    'Stores a string into an array then increases array size by 1
    Public Sub storeIntoArray(ByRef array As String(), cardNo As String)
        ' Looks the name up here, so callers pass the raw id; an array of length 3 holding names
        ' at 0 and 1 gets this name at 2 and grows to 4, keeping one empty spare at the end.
        array(array.Length - 1) = getCardName(cardNo)
        ReDim Preserve array(array.Length)
    End Sub

    'Sorts the array
    Public Sub reDimAndSort(ByRef arrayIn As String())
        ' Relies on the one-spare-slot rule: length 4 becomes 0 To 2 and length 1 becomes 0 To -1,
        ' an empty array; it must run once per array, because each call drops the last element.
        ReDim Preserve arrayIn(0 To arrayIn.Length - 2)
        ' Sorts with the default string comparer, which follows the current culture.
        Array.Sort(arrayIn)
    End Sub

    'Populates a txt document with a string array
    Public Sub printNamesInTxt(ByRef sw As StreamWriter, ByVal array() As String)
        ' An empty array writes nothing, leaving only its heading.
        For Each element In array
            sw.WriteLine("      " & element)
        Next element
    End Sub
End Class
