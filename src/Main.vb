' Loads a deck file chosen by the user, looks up each card id in a SQLite card database, and
' either lists the card names on the form under main, extra and side or writes them, sorted, to a
' text file. One connection is opened on load and closed on closing, and getCardName and
' getCardType share it for every lookup. Display and conversion both read the file named in
' txtFilename from its start, discard its first two lines, and split sections at the exact lines
' "#extra" and "!side". The conversion grows arrays that keep one empty trailing slot:
' storeIntoArray fills and extends that slot, and reDimAndSort removes it, so the two must be
' called in that order.
Imports System.IO
Imports System.Data.SQLite

Public Class Main
    ''' <summary>
    ''' Opened in main_Load and closed in main_Closing, so every lookup made through getCardName or
    ''' getCardType needs the form to have loaded first.
    ''' </summary>
    Public con As New SQLiteConnection()
    ''' <summary>
    ''' Closes each parenthesised count, so a count of 40 with "Main: (" gives "Main: (40 cards)".
    ''' </summary>
    Private Const cards As String = " cards)"

    Private Sub main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The relative path resolves against the process's current directory, not the deck file's
        ' directory.
        con.ConnectionString = "Data Source= cards.cdb"
        con.Open()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim openFile As New OpenFileDialog
        With openFile
            .Title = "Open .ydk file"
            ' Resolves "cards.cdb" the same way as the connection string, so the dialog opens in
            ' the folder where the database is looked for.
            .InitialDirectory = Path.GetDirectoryName(Path.GetFullPath("cards.cdb"))
            .Filter = "YGOPRO Deck File (*.ydk)|*.ydk*"
            .FilterIndex = 2
            .RestoreDirectory = True
            If .ShowDialog = DialogResult.OK Then
                txtFilename.Text = .FileName
                ' Display stays disabled until a file has been chosen, because both display and
                ' conversion open txtFilename.Text directly.
                btnDisplay.Enabled = True
            End If
        End With
    End Sub

    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        Try
            lstMain.Items.Clear()
            lstExtra.Items.Clear()
            lstSide.Items.Clear()
            Using sr As New StreamReader(txtFilename.Text)
                Dim line As String = ""
                ' After three reads, the third line is left in line, and the main loop below
                ' handles it as its first entry.
                For i As Integer = 0 To 2
                    line = sr.ReadLine
                Next

                ' Section boundaries are exact text matches; a section also ends at the end of the file.
                While line IsNot Nothing AndAlso line <> "#extra"
                    lstMain.Items.Add(getCardName(line))
                    line = sr.ReadLine
                End While
                ' Skips the "#extra" marker itself. At end of file ReadLine keeps returning
                ' Nothing, so the extra loop simply does not run.
                line = sr.ReadLine

                While line IsNot Nothing AndAlso line <> "!side"
                    lstExtra.Items.Add(getCardName(line))
                    line = sr.ReadLine
                End While

                line = sr.ReadLine
                ' In Visual Basic, a Nothing string compares equal to "". This loop therefore
                ' stops at end of file or at the first blank line, and any side entries after a
                ' blank line are dropped.
                While line <> ""
                    lstSide.Items.Add(getCardName(line))
                    line = sr.ReadLine()
                End While

                ' Counts come from the list boxes, so an id with no name still counts, because it
                ' was added as an empty entry.
                lblMain.Text = "Main: (" & lstMain.Items.Count & cards
                lblExtra.Text = "Extra (" & lstExtra.Items.Count & cards
                lblSide.Text = "Side: (" & lstSide.Items.Count & cards

                ' Locks browsing and display until Clear is pressed, so the lists always match the
                ' file in txtFilename.
                btnBrowse.Enabled = False
                btnDisplay.Enabled = False
                btnClear.Enabled = True
                btnConvertTxt.Enabled = True
            End Using
        Catch ex As FileNotFoundException
            MsgBox("File Not Found!", , "Error!")
        Catch ex As Exception
            ' Any other error, such as a database error, shows its own message. The lists keep any
            ' entries added before the failure.
            MsgBox(ex.Message, , "Error!")
        End Try
    End Sub

    Private Sub btnConvertTxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvertTxt.Click
        Try
            ' The output dialog is shown before the deck file is opened. Cancelling it reads and
            ' writes nothing.
            Dim writeFile As New convertToTxt
            If writeFile.ShowDialog = DialogResult.OK Then
                Using sr As New StreamReader(txtFilename.Text)
                    Dim line As String = ""
                    For i As Integer = 0 To 2
                        line = sr.ReadLine
                    Next

                    'write out with grouping by Spell/Trap/Monster and Fusion/XYZ/Syncro
                    Using sw As New StreamWriter(writeFile.getOutputFileName & ".txt")
                        ' Each array below is declared with upper bound 0, which gives it one
                        ' empty slot for storeIntoArray to fill first.
                        If writeFile.getGroupByType Then
                            'arrays to hold card names
                            'main
                            Dim aryMainMons(0) As String
                            Dim aryMainSpells(0) As String
                            Dim aryMainTraps(0) As String
                            'extra
                            Dim aryFusion(0) As String
                            Dim arySyncro(0) As String
                            Dim aryXYZ(0) As String
                            'side
                            Dim arySideMainMons(0) As String
                            Dim arySideMainSpells(0) As String
                            Dim arySideMainTraps(0) As String
                            Dim arySideFusion(0) As String
                            Dim arySideSyncro(0) As String
                            Dim arySideXYZ(0) As String

                            'build arrays
                            'main
                            While line IsNot Nothing AndAlso line <> "#extra"
                                Select Case getCardType(line)
                                    Case 0
                                        'Monster
                                        storeIntoArray(aryMainMons, line)
                                    Case 1
                                        'Spell
                                        storeIntoArray(aryMainSpells, line)
                                    Case 2
                                        'Trap
                                        storeIntoArray(aryMainTraps, line)
                                    ' A card whose type code is 3, 4 or 5 reaches this branch in
                                    ' the main section. It shows a message and is left out of the
                                    ' output.
                                    Case Else
                                        MsgBox("Main")
                                End Select
                                line = sr.ReadLine
                            End While

                            'extra
                            line = sr.ReadLine
                            While line IsNot Nothing AndAlso line <> "!side"
                                Select Case getCardType(line)
                                    Case 3
                                        storeIntoArray(aryFusion, line)
                                    Case 4
                                        storeIntoArray(arySyncro, line)
                                    Case 5
                                        storeIntoArray(aryXYZ, line)
                                    ' Type codes 0, 1 and 2 reach this branch in the extra
                                    ' section, so those cards are reported and left out. Unknown
                                    ' types also arrive here, because getCardType maps them to 0.
                                    Case Else
                                        MsgBox("Extra")
                                End Select
                                line = sr.ReadLine
                            End While

                            'side
                            line = sr.ReadLine
                            ' This loop ends at a blank line or at end of file, for the same
                            ' reason as the side loop in btnDisplay_Click.
                            While line <> ""
                                Select Case getCardType(line)
                                    Case 0
                                        'Monster
                                        storeIntoArray(arySideMainMons, line)
                                    Case 1
                                        'Spell
                                        storeIntoArray(arySideMainSpells, line)
                                    Case 2
                                        'Trap
                                        storeIntoArray(arySideMainTraps, line)
                                    Case 3
                                        storeIntoArray(arySideFusion, line)
                                    Case 4
                                        storeIntoArray(arySideSyncro, line)
                                    Case 5
                                        storeIntoArray(arySideXYZ, line)
                                    Case Else
                                        MsgBox("side")
                                End Select
                                line = sr.ReadLine
                            End While

                            'do final array redims/sorts
                            'main
                            reDimAndSort(aryMainMons)
                            reDimAndSort(aryMainSpells)
                            reDimAndSort(aryMainTraps)

                            'extra
                            reDimAndSort(aryFusion)
                            reDimAndSort(arySyncro)
                            reDimAndSort(aryXYZ)

                            'side
                            reDimAndSort(arySideMainMons)
                            reDimAndSort(arySideMainSpells)
                            reDimAndSort(arySideMainTraps)
                            reDimAndSort(arySideFusion)
                            reDimAndSort(arySideSyncro)
                            reDimAndSort(arySideXYZ)

                            'write to file
                            'main
                            sw.WriteLine("Main: (" & aryMainMons.Length + aryMainSpells.Length + aryMainTraps.Length & cards)
                            sw.WriteLine("  Monsters: (" & aryMainMons.Length & cards)
                            printNamesInTxt(sw, aryMainMons)
                            sw.WriteLine("  Spells: (" & aryMainSpells.Length & cards)
                            printNamesInTxt(sw, aryMainSpells)
                            sw.WriteLine("  Traps: (" & aryMainTraps.Length & cards)
                            printNamesInTxt(sw, aryMainTraps)

                            'extra
                            sw.WriteLine("Extra: (" & aryFusion.Length + arySyncro.Length + aryXYZ.Length & cards)
                            sw.WriteLine("  Fusion: (" & aryFusion.Length & cards)
                            printNamesInTxt(sw, aryFusion)
                            sw.WriteLine("  Syncro: (" & arySyncro.Length & cards)
                            printNamesInTxt(sw, arySyncro)
                            sw.WriteLine("  XYZ: (" & aryXYZ.Length & cards)
                            printNamesInTxt(sw, aryXYZ)

                            'side
                            sw.WriteLine("Side: (" & arySideMainMons.Length + arySideMainSpells.Length + arySideMainTraps.Length +
                                         arySideFusion.Length + arySideSyncro.Length + arySideXYZ.Length & cards)
                            sw.WriteLine("  Monsters: (" & arySideMainMons.Length & cards)
                            printNamesInTxt(sw, arySideMainMons)
                            sw.WriteLine("  Spells: (" & arySideMainSpells.Length & cards)
                            printNamesInTxt(sw, arySideMainSpells)
                            sw.WriteLine("  Traps: (" & arySideMainTraps.Length & cards)
                            printNamesInTxt(sw, arySideMainTraps)
                            sw.WriteLine("  Fusion: (" & arySideFusion.Length & cards)
                            printNamesInTxt(sw, arySideFusion)
                            sw.WriteLine("  Syncro: (" & arySideSyncro.Length & cards)
                            printNamesInTxt(sw, arySideSyncro)
                            sw.WriteLine("  XYZ: (" & arySideXYZ.Length & cards)
                            printNamesInTxt(sw, arySideXYZ)
                        Else
                            ' This branch repeats the trailing-slot pattern inline without type
                            ' lookups, so every entry is kept whatever its type.
                            Dim aryMain(0) As String
                            Dim aryExtra(0) As String
                            Dim arySide(0) As String

                            'build array for main
                            While line IsNot Nothing AndAlso line <> "#extra"
                                ' Writes into the current empty last slot, and the ReDim that
                                ' follows adds the next one.
                                aryMain(aryMain.Length - 1) = getCardName(line)
                                ReDim Preserve aryMain(aryMain.Length)
                                line = sr.ReadLine
                            End While

                            'build array for extra
                            line = sr.ReadLine
                            While line IsNot Nothing AndAlso line <> "!side"
                                aryExtra(aryExtra.Length - 1) = getCardName(line)
                                ReDim Preserve aryExtra(aryExtra.Length)
                                line = sr.ReadLine
                            End While

                            'build array for side
                            line = sr.ReadLine
                            While line <> ""
                                arySide(arySide.Length - 1) = getCardName(line)
                                ReDim Preserve arySide(arySide.Length)
                                line = sr.ReadLine
                            End While

                            'finishing arrays
                            reDimAndSort(aryMain)
                            ' Each array is trimmed exactly once, because a second trim would drop
                            ' a real name.
                            reDimAndSort(aryExtra)
                            reDimAndSort(arySide)

                            'write arrays to streamWriter
                            sw.WriteLine("Main: (" & aryMain.Length & cards)
                            printNamesInTxt(sw, aryMain)
                            sw.WriteLine("Extra: (" & aryExtra.Length & cards)
                            printNamesInTxt(sw, aryExtra)
                            sw.WriteLine("Side: (" & arySide.Length & cards)
                            printNamesInTxt(sw, arySide)
                        End If
                    End Using

                End Using
            End If
        Catch ex As FileNotFoundException
            MsgBox("File Not Found!", , "Error!")
        Catch ex As Exception
            MsgBox(ex.Message, , "Error!")
        End Try
    End Sub

    Private Sub btnConvertWrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvertWrd.Click

    End Sub

    ''' <summary>
    ''' Returns the form to its starting state, where only Browse is enabled.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        lstMain.Items.Clear()
        lstExtra.Items.Clear()
        lstSide.Items.Clear()
        txtFilename.Text = ""

        btnBrowse.Enabled = True
        btnDisplay.Enabled = False
        btnClear.Enabled = False
        btnConvertTxt.Enabled = False
        btnConvertWrd.Enabled = False
    End Sub

    Private Sub main_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closes the shared connection. Lookups made after this point would fail.
        con.Close()
    End Sub

    ''' <summary>
    ''' Binds the id as a parameter and reads column 1 of texts by position. If several rows match,
    ''' the last one read wins. If none match, the result is "", which callers store as an empty
    ''' entry.
    ''' </summary>
    Public Function getCardName(ByVal cardNo As String) As String
        'query texts database and
        'return name of given ID
        Dim strName As String = ""

        Using cmd As New SQLiteCommand(con)
            cmd.CommandText = "SELECT * FROM texts WHERE id = @id"
            cmd.Parameters.AddWithValue("@id", cardNo)

            Using sdr As SQLiteDataReader = cmd.ExecuteReader()
                While sdr.Read()
                    strName = sdr.GetString(1)
                End While
            End Using
        End Using

        Return strName
    End Function

    ''' <summary>
    ''' Maps a card's stored type value to a code from 0 to 5, and the Select Case blocks in
    ''' btnConvertTxt_Click use that code to pick an array.
    ''' </summary>
    Public Function getCardType(ByVal cardNo As String) As Integer
        'query datas database and
        'return the type of card referenced by ID
        Dim lngType As Long
        Using cmd As New SQLiteCommand(con)
            cmd.CommandText = "SELECT * FROM datas WHERE id = @id"
            cmd.Parameters.AddWithValue("@id", cardNo)
            Using sdr As SQLiteDataReader = cmd.ExecuteReader
                ' Column 4 of datas is read by position. With no matching row, lngType stays 0.
                While sdr.Read
                    lngType = sdr.GetInt64(4)
                End While
            End Using
        End Using

        ' Any type value not listed shows a message and returns 0. This includes 0 itself, which
        ' is what lngType holds when the id has no row in datas. Such a card is filed as a monster
        ' in the main and side sections.
        Select Case lngType
            ' Matching is by exact value, so a number missing from these lists falls through to
            ' Case Else even when the card would otherwise belong to one of these groups.
            Case 17, 33, 129, 130, 161, 545, 1057, 2081, 4113, 4129, 16401, 2097185, 4194337 'Monsters
                Return 0
            Case 2, 65538, 131074, 262146, 524290 'Spells
                Return 1
            Case 4, 131076, 1048580 'Traps
                Return 2
            Case 65, 97 'Fusions
                Return 3
            Case 8193, 8225 'Syncros
                Return 4
            Case 8388609, 8388641 'XYZ
                Return 5
            Case Else
                ' The message joins the word and the number with no space, so a missing row shows
                ' "Selection0".
                MsgBox("Selection" & lngType)
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' ByRef is required because ReDim Preserve creates a new array, and without it the caller
    ''' would keep the old one. For example, an array of length 1 gets slot 0 filled and then grows
    ''' to length 2, leaving slot 1 empty.
    ''' </summary>
    Public Sub storeIntoArray(ByRef array() As String, ByVal cardNo As String)
        array(array.Length - 1) = getCardName(cardNo)
        ReDim Preserve array(array.Length)
    End Sub

    ''' <summary>
    ''' Removes the empty trailing slot. A length of n+1 becomes upper bound n−1, which is length n.
    ''' With no names stored, length 1 becomes upper bound −1, an empty array, and the sort and
    ''' print steps then do nothing. Array.Sort orders the names with the default string comparison.
    ''' </summary>
    Public Sub reDimAndSort(ByRef arrayIn() As String)
        ReDim Preserve arrayIn(arrayIn.Length - 2)
        Array.Sort(arrayIn)
    End Sub

    ''' <summary>
    ''' Writes names in the array's current order, which is sorted once reDimAndSort has run. The
    ''' six-space indent places names under the two-space group headings.
    ''' </summary>
    Public Sub printNamesInTxt(ByRef sw As StreamWriter, ByVal array() As String)
        'print all names of items in given array, to file passed by reference
        'with 6 spaces before every line
        For Each itm As String In array
            sw.WriteLine("      " & itm)
        Next
    End Sub
End Class
