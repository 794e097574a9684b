''' <summary>
''' Works the real Main form through its controls, in a folder of its own whose cards.cdb is made
''' from src/cards.sql.
''' </summary>
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own empty temporary
    ''' folder, database and deck.
    ''' </summary>
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Private ReadOnly deck As String = IO.Path.Combine(folder, "deck.ydk")
    ''' <summary>
    ''' Field initializers run before the constructor body, so the form is constructed before the
    ''' folder and cards.cdb exist; it is shown only at the end of the constructor.
    ''' </summary>
    Private ReadOnly form As New Main()

    Public Sub New()
        IO.Directory.CreateDirectory(folder)
        ' The relative paths used later resolve against this folder: cards.cdb here, and the .txt
        ' files that the tests read back by bare name.
        Environment.CurrentDirectory = folder
        ' Opening the connection creates cards.cdb in the new folder, so the schema script can run
        ' against an empty file.
        Using con As New SQLiteConnection("Data Source=cards.cdb")
            con.Open()
            ' The script is read from BaseDirectory because the current directory has just been
            ' moved to the temporary folder.
            Using cmd As New SQLiteCommand(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cards.sql")), con)
                cmd.ExecuteNonQuery()
            End Using
            ' The third value of each tuple is the card's type column, and the grouped-output
            ' tests depend on it; 9 is given a type that no group accepts, and no card has id 8.
            For Each card In {(1, "Beta Monster", 17), (2, "Spell Card", 2), (3, "Trap Card", 4), (4, "Fusion Monster", 65),
                              (5, "Synchro Monster", 8193), (6, "Xyz Monster", 8388609), (7, "Alpha Monster", 33), (9, "Odd Card", 999)}
                ' One command holds both inserts, so the same parameters fill the name row and the
                ' type row for each id.
                Using cmd As New SQLiteCommand("INSERT INTO texts VALUES (@id, @name); INSERT INTO datas VALUES (@id, 0, 0, 0, @type)", con)
                    cmd.Parameters.AddWithValue("@id", card.Item1)
                    cmd.Parameters.AddWithValue("@name", card.Item2)
                    cmd.Parameters.AddWithValue("@type", card.Item3)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' Lines starting with # or ! open sections. The side section lists ids in reverse, and
        ' Alpha Monster (id 7) comes last in main, so the sorted order seen in the tests comes
        ' from the form rather than from the file.
        IO.File.WriteAllLines(deck, {"#created by a test", "#main", "1", "2", "3", "7", "#extra", "4", "5", "6", "!side", "6", "5", "4", "3", "2", "7"})
        ' Show rather than ShowDialog, so the constructor returns and the tests drive the form
        ' from the same thread.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        ' Leave the folder before deleting it, because Windows refuses to delete a directory that
        ' is some process's current directory; the form is closed first, which the first test
        ' shows also closes its database connection.
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        IO.Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' An unknown name gives Nothing, so a misspelled control fails at its first use.
    ''' </summary>
    Private Function Control(Of T As Control)(owner As Form, name As String) As T
        Return CType(owner.Controls(name), T)
    End Function

    ''' <summary>
    ''' Clicks the named button of the form while a timer hands each dialog that opens to answer. A
    ''' message box is closed with OK, and the text of the last one is returned.
    ''' </summary>
    Private Function Click(name As String, Optional answer As Action(Of Form) = Nothing) As String
        ' This stays Nothing when no message box appears; the tick handler closes over it.
        Dim message As String = Nothing
        ' The Windows Forms timer ticks on the UI thread, and a modal dialog's message loop keeps
        ' pumping those ticks while PerformClick is blocked.
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       ' The main form is not modal and so never matches; when
                                       ' nothing is open yet, the tick returns and the next tick
                                       ' tries again.
                                       Dim dialog = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                       If dialog Is Nothing Then Return
                                       ' A dialog whose type has a private instance field named
                                       ' msgbox_text counts as a message box; any other dialog
                                       ' goes to answer, which must then have been given.
                                       Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                       If text Is Nothing Then
                                           answer(dialog)
                                       Else
                                           ' Each later message box overwrites this, so Click
                                           ' returns the last text.
                                           message = CStr(text.GetValue(dialog))
                                           dialog.Close()
                                       End If
                                   End Sub
            ' The timer must start before the click, because PerformClick returns only once every
            ' dialog it opened has closed.
            timer.Start()
            Control(Of Button)(form, name).PerformClick()
        End Using
        Return message
    End Function

    Private Sub Browse(file As String)
        Assert.Null(Click("btnBrowse", Sub(dialog)
                                           ' Single throws unless exactly one combo box is of the
                                           ' exact ComboBox type with DropDown style.
                                           dialog.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                           dialog.Controls.OfType(Of Button).Single(Function(b) b.Text = "Open").PerformClick()
                                       End Sub))
    End Sub

    Private Sub Display()
        Browse(deck)
        ' Null means neither Browse nor Display raised a message box.
        Assert.Null(Click("btnDisplay"))
    End Sub

    Private Function ConvertToTxt(name As String, group As Boolean) As String
        Return Click("btnConvertTxt", Sub(dialog)
                                          Control(Of TextBox)(dialog, "txtOutputFilename").Text = name
                                          Control(Of CheckBox)(dialog, "chkGroup").Checked = group
                                          Control(Of Button)(dialog, "btnOk").PerformClick()
                                      End Sub)
    End Function

    Private Function Items(name As String) As String()
        Return Control(Of ListBox)(form, name).Items.Cast(Of String).ToArray()
    End Function

    Private Function Enabled() As String
        ' Names come out space-joined in this fixed order, so one string compares the whole set of
        ' enabled buttons.
        Return String.Join(" ", {"btnBrowse", "btnDisplay", "btnClear", "btnConvertTxt", "btnConvertWrd"}.Where(Function(n) form.Controls(n).Enabled))
    End Function

    <Fact>
    Public Sub StartOpensTheCardDatabaseUntilTheFormCloses()
        Assert.Equal(".ydk to Text Converter", form.Text)
        Assert.Equal(ConnectionState.Open, form.con.State)
        form.Close()
        Assert.Equal(ConnectionState.Closed, form.con.State)
    End Sub

    <Fact>
    Public Sub BrowsePutsTheChosenFileInTheFileBox()
        Browse(deck)
        Assert.Equal(deck, form.Controls("txtFilename").Text)
        ' Only after a file is chosen does Display become enabled.
        Assert.Equal("btnBrowse btnDisplay", Enabled())
    End Sub

    <Fact>
    Public Sub DisplayListsTheNamesOfTheThreeSections()
        Display()
        ' The names are sorted alphabetically, not listed in deck order.
        Assert.Equal({"Alpha Monster", "Beta Monster", "Spell Card", "Trap Card"}, Items("lstMain"))
        Assert.Equal({"Fusion Monster", "Synchro Monster", "Xyz Monster"}, Items("lstExtra"))
        Assert.Equal({"Alpha Monster", "Fusion Monster", "Spell Card", "Synchro Monster", "Trap Card", "Xyz Monster"}, Items("lstSide"))
        ' The expected label texts are fixed exactly as the form writes them, including each
        ' punctuation difference.
        Assert.Equal({"Main: (4 cards)", "Extra (3 cards)", "Side: (6 cards)"}, {"lblMain", "lblExtra", "lblSide"}.Select(Function(n) form.Controls(n).Text))
        ' After Display, Browse and Display are disabled until Clear is pressed.
        Assert.Equal("btnClear btnConvertTxt", Enabled())

        ' A deck whose last section has no "!side" line ends at the end of the file.
        Click("btnClear")
        IO.File.WriteAllLines(deck, {"#created by a test", "#main", "1", "#extra", "4"})
        Display()
        ' The side list stays empty, so the three lists together hold only the two cards.
        Assert.Equal({"Beta Monster", "Fusion Monster"}, Items("lstMain").Concat(Items("lstExtra")).Concat(Items("lstSide")))
    End Sub

    <Fact>
    Public Sub ConvertToTxtWritesTheSortedNames()
        Display()
        Dim focused As Control = Nothing
        Assert.Null(Click("btnConvertTxt", Sub(dialog)
                                               Dim name = Control(Of TextBox)(dialog, "txtOutputFilename")
                                               name.Text = "plain"
                                               ' Enter in the name box, as KeyDown brings it
                                               GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(name, {New KeyEventArgs(Keys.Enter)})
                                               focused = dialog.ActiveControl
                                               Control(Of Button)(dialog, "btnOk").PerformClick()
                                           End Sub))
        Assert.Equal("btnOk", focused.Name)
        ' Each section header gives its count, and each name is indented six spaces and sorted.
        Assert.Equal({"Main: (4 cards)", "      Alpha Monster", "      Beta Monster", "      Spell Card", "      Trap Card",
                      "Extra: (3 cards)", "      Fusion Monster", "      Synchro Monster", "      Xyz Monster",
                      "Side: (6 cards)", "      Alpha Monster", "      Fusion Monster", "      Spell Card", "      Synchro Monster",
                      "      Trap Card", "      Xyz Monster"}, IO.File.ReadAllLines("plain.txt"))

        ' Display is not run again, yet the output below has one card per section, so the
        ' conversion rereads the file named in the file box rather than the lists on screen.
        IO.File.WriteAllLines(deck, {"#created by a test", "#main", "1", "#extra", "4"})
        Assert.Null(ConvertToTxt("short", False))
        ' An empty section still writes its header with a count of 0.
        Assert.Equal({"Main: (1 cards)", "      Beta Monster", "Extra: (1 cards)", "      Fusion Monster", "Side: (0 cards)"}, IO.File.ReadAllLines("short.txt"))
    End Sub

    <Fact>
    Public Sub ConvertToTxtGroupsTheNamesByCardType()
        Display()
        Assert.Null(ConvertToTxt("grouped", True))
        ' Within a section the groups run Monsters, Spells, Traps, Fusion, Syncro, XYZ, and a
        ' group with no cards is left out, as Main shows.
        Assert.Equal({"Main: (4 cards)", "  Monsters: (2 cards)", "      Alpha Monster", "      Beta Monster",
                      "  Spells: (1 cards)", "      Spell Card", "  Traps: (1 cards)", "      Trap Card",
                      "Extra: (3 cards)", "  Fusion: (1 cards)", "      Fusion Monster", "  Syncro: (1 cards)", "      Synchro Monster",
                      "  XYZ: (1 cards)", "      Xyz Monster",
                      "Side: (6 cards)", "  Monsters: (1 cards)", "      Alpha Monster", "  Spells: (1 cards)", "      Spell Card",
                      "  Traps: (1 cards)", "      Trap Card", "  Fusion: (1 cards)", "      Fusion Monster",
                      "  Syncro: (1 cards)", "      Synchro Monster", "  XYZ: (1 cards)", "      Xyz Monster"}, IO.File.ReadAllLines("grouped.txt"))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheListsAndTheFileBox()
        Display()
        Click("btnClear")
        Assert.Empty(Items("lstMain").Concat(Items("lstExtra")).Concat(Items("lstSide")))
        Assert.Equal("", form.Controls("txtFilename").Text)
        Assert.Equal("btnBrowse", Enabled())
    End Sub

    <Fact>
    Public Sub ADeckFileThatIsGoneShowsFileNotFound()
        Browse(deck)
        ' The file box still names the deck, but the file is gone by the time Display reads it.
        IO.File.Delete(deck)
        Assert.Equal("File Not Found!", Click("btnDisplay"))
    End Sub

    <Fact>
    Public Sub CancelInTheConvertDialogWritesNoFile()
        Display()
        Assert.Null(Click("btnConvertTxt", Sub(dialog) Control(Of Button)(dialog, "btnCancel").PerformClick()))
        ' Cancel closes the dialog without writing any .txt file into the test folder.
        Assert.Empty(IO.Directory.GetFiles(folder, "*.txt"))
    End Sub

    <Fact>
    Public Sub AnUnknownCardTypeShowsSelectionAndTheNumber()
        ' Card 9 is the only card; the extra and side sections are empty, since "!side" follows
        ' "#extra" directly.
        IO.File.WriteAllLines(deck, {"#created by a test", "#main", "9", "#extra", "!side"})
        Display()
        ' Only grouped output reaches the message, which pairs "Selection" with the card's type
        ' value.
        Assert.Equal("Selection999", ConvertToTxt("odd", True))
    End Sub
End Class
