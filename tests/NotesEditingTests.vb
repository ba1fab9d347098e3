Imports Xunit
Imports PerpetualNote

Public Class NotesEditingTests
    <Fact>
    Public Sub BulletsAndNumbersInAPlainNote()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewPTN.PerformClick()
        f.box.Text = "one" & vbCrLf & "two"
        f.box.SelectAll()
        ' With no line of the selection bulleted, the click puts "• " before each selected line; a
        ' second click on lines that all carry the prefix strips it, so the one menu item toggles.
        f.mnuFormatBullet.PerformClick()
        Assert.Equal("• one" & vbCrLf & "• two", f.box.Text)
        f.box.SelectAll()
        f.mnuFormatBullet.PerformClick()
        Assert.Equal("one" & vbCrLf & "two", f.box.Text)
        f.box.SelectAll()
        ' Numbering counts from 1 over the selected lines, giving "1. " and "2. ", and clicking
        ' again on numbered lines takes the numbers back off.
        f.mnuFormatNumList.PerformClick()
        Assert.Equal("1. one" & vbCrLf & "2. two", f.box.Text)
        f.box.SelectAll()
        f.mnuFormatNumList.PerformClick()
        Assert.Equal("one" & vbCrLf & "two", f.box.Text)
        ' Each test empties the editor before CloseNotes, so no edited text is left in the note
        ' when the form closes.
        f.box.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub FindAllReachesAMatchAtTheStart()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewRTF.PerformClick()
        f.rtb.Text = "word then more"
        ' The caret sits at 10, past the only "word" at 0, so the find has to wrap round to the
        ' start of the text to select 0 with length 4.
        f.rtb.Select(10, 0)
        AnswerDialogs(Sub() f.mnuEditFind.PerformClick(), "word")
        Assert.Equal({0, 4}, {f.rtb.SelectionStart, f.rtb.SelectionLength})
        f.rtb.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub FindAndFindNextSelectEachMatch()
        Dim f = StartNotes(NotesFolder("fox.rtf", RtfNote("red fox, red hen")))
        OpenNote(f, "fox.rtf")
        ' Find selects the first "red" at 0.
        AnswerDialogs(Sub() f.mnuFind.PerformClick(), "red")
        Assert.Equal({0, 3}, {f.rtb.SelectionStart, f.rtb.SelectionLength})
        ' Find next searches on from the current selection and reaches the second "red" at 9,
        ' since "red fox, " is nine characters.
        f.mnuFindNext.PerformClick()
        Assert.Equal({9, 3}, {f.rtb.SelectionStart, f.rtb.SelectionLength})
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub CalculatorPutsTheResultAfterTheSelection()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewPTN.PerformClick()
        ' Each case selects the whole text and expects " = " plus the result appended after it.
        ' The operators follow precedence, so 2+3*4 gives 14. In the second case the words are
        ' dropped and the numbers 3 and 4.5 give 7.5. An unopened bracket, a root sign or a number
        ' written straight before a bracket gives the error text in place of a number.
        For Each c In {New With {.Text = "2+3*4", .Result = "2+3*4 = 14"}, New With {.Text = "3 apples and 4.5 kg", .Result = "3 apples and 4.5 kg = 7.5"}, New With {.Text = "(2+3", .Result = "(2+3 = !! Error in evaluating"},
                       New With {.Text = "√(9)", .Result = "√(9) = !! Error in evaluating"}, New With {.Text = "4(2)", .Result = "4(2) = !! Error in evaluating"}}
            f.box.Text = c.Text
            f.box.SelectAll()
            f.mnuCalc.PerformClick()
            Assert.Equal(c.Result, f.box.Text)
        Next
        f.box.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub TabIndentsAndOutdentsTheSelectedLines()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewPTN.PerformClick()
        f.box.Text = "one" & vbCrLf & vbTab & "two" & vbCrLf & "three"
        ' The selection of the first line ends at the start of the second, which stays as it is.
        f.box.Select(0, 5)
        ' The key handler is called by name through Invoke with a Tab key event, as a key press
        ' would reach it.
        Invoke(f, "box_KeyDown", f.box, New KeyEventArgs(Keys.Tab))
        Assert.Equal(vbTab & "one" & vbCrLf & vbTab & "two" & vbCrLf & "three", f.box.Text)
        ' Shift+Tab takes the tab off the caret's line.
        f.box.Select(7, 0)
        Invoke(f, "box_KeyDown", f.box, New KeyEventArgs(Keys.Tab Or Keys.Shift))
        Assert.Equal(vbTab & "one" & vbCrLf & "two" & vbCrLf & "three", f.box.Text)
        f.box.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub EncryptAndDecryptTheSelection()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewPTN.PerformClick()
        f.box.Text = "my secret"
        ' The prompt offers no phrase of its own: confirming it as it is changes nothing.
        f.box.SelectAll()
        AnswerDialogs(Sub() f.mnuEncrypt.PerformClick())
        Assert.Equal("my secret", f.box.Text)
        f.box.SelectAll()
        AnswerDialogs(Sub() f.mnuEncrypt.PerformClick(), "phrase")
        Dim cipher = f.box.Text
        Assert.NotEqual("my secret", cipher)
        ' The encrypted selection replaces the text as a run of Base64 characters only.
        Assert.Matches("^[A-Za-z0-9+/=]+$", cipher)
        f.box.SelectAll()
        ' With the wrong phrase, the second dialog text seen carries the decrypt error and the
        ' cipher text stays in the box.
        Dim seen = AnswerDialogs(Sub() f.mnuDecrypt.PerformClick(), "wrong")
        Assert.Contains("Decrypt error", seen(1))
        Assert.Equal(cipher, f.box.Text)
        ' A phrase shorter than 3 characters changes nothing.
        f.box.SelectAll()
        AnswerDialogs(Sub() f.mnuDecrypt.PerformClick(), "ab")
        Assert.Equal(cipher, f.box.Text)
        f.box.SelectAll()
        AnswerDialogs(Sub() f.mnuDecrypt.PerformClick(), "phrase")
        Assert.Equal("my secret", f.box.Text)
        f.box.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub CheckBoxAndFavouriteSymbolGoIn()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewPTN.PerformClick()
        ' Each item types at the caret, so the box and the configured favourite symbol end up in
        ' click order.
        f.mnuUncheckedBox.PerformClick()
        f.mnuFavSymbol.PerformClick()
        Assert.Equal("☐ " & Configuration.ConfigurationManager.AppSettings("FavSymbol"), f.box.Text)
        f.box.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub SpellCheckKnowsTheUserDictionary()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewRTF.PerformClick()
        f.rtb.Text = "the houze zorblat"
        ' Of "the houze zorblat", two words are counted unknown in the status label.
        f.mnuSpellCheck.PerformClick()
        Assert.Contains("2 unknown", f.ToolStripStatusLabel1.Text)
        ' A word the user adds to the user dictionary is known from then on.
        Dim userDictionary = Configuration.ConfigurationManager.AppSettings("UserDictionary")
        Dim words = IO.File.ReadAllText(userDictionary)
        ' The next spell check counts the appended word as known without a restart, so the count
        ' drops to 1.
        IO.File.AppendAllText(userDictionary, vbLf & "zorblat" & vbLf)
        ' The dictionary text is read before the append and written back in Finally, so the shared
        ' file returns to its old contents even when the assert fails.
        Try
            f.mnuSpellCheck.PerformClick()
            Assert.Contains("1 unknown", f.ToolStripStatusLabel1.Text)
        Finally
            IO.File.WriteAllText(userDictionary, words)
        End Try
        f.rtb.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub PresetsFavouriteFontsAndAlignment()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewRTF.PerformClick()
        f.rtb.Text = "some words"
        Dim settings = Configuration.ConfigurationManager.AppSettings
        Dim size = CSng(settings("fontsize"))
        ' Title and heading use fixed sizes of 22 and 18 in bold. Paragraph and the second
        ' favourite font take the configured fontsize and are not bold. Name, size and bold are
        ' compared as one string triple.
        For Each c In {New With {.Item = f.mnuFormatPresetTitle, .Font = settings("fontTitle"), .Size = 22.0F, .Bold = True},
                       New With {.Item = f.mnuFormatPresetHeading, .Font = settings("fontHeading"), .Size = 18.0F, .Bold = True},
                       New With {.Item = f.mnuFormatPresetPara, .Font = settings("font"), .Size = size, .Bold = False},
                       New With {.Item = f.tlbFavFont2, .Font = settings("FavFont2"), .Size = size, .Bold = False}}
            ' Each preset goes on the first word, "some".
            f.rtb.Select(0, 4)
            c.Item.PerformClick()
            Assert.Equal({c.Font, c.Size.ToString(), c.Bold.ToString()}, {f.rtb.SelectionFont.Name, f.rtb.SelectionFont.Size.ToString(), f.rtb.SelectionFont.Bold.ToString()})
        Next
        ' Monospaced acts on the selection still on "some" and sets it two points under the
        ' configured size.
        f.mnuFormatPresetMonospaced.PerformClick()
        Assert.Equal(size - 2, f.rtb.SelectionFont.Size)
        ' Colours are compared by ToArgb, because a named Color and one read back from the box can
        ' differ as Color values while holding the same ARGB.
        For Each c In {New With {.Item = f.mnuPresetRed, .Color = Color.Red}, New With {.Item = f.mnuPresetBlue, .Color = Color.Blue}}
            c.Item.PerformClick()
            Assert.Equal(c.Color.ToArgb(), f.rtb.SelectionColor.ToArgb())
        Next
        ' Mono keeps the alignment on the selection, not in the saved text.
        For Each c In {New With {.Item = f.mnuAlignCenter, .Align = HorizontalAlignment.Center}, New With {.Item = f.mnuAlignRight, .Align = HorizontalAlignment.Right}, New With {.Item = f.mnuAlignLeft, .Align = HorizontalAlignment.Left}}
            c.Item.PerformClick()
            Assert.Equal(c.Align, f.rtb.SelectionAlignment)
        Next
        f.rtb.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub BiggerAndSmallerFontInRichAndPlainNotes()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewRTF.PerformClick()
        f.rtb.Text = "some words"
        f.rtb.Select(0, 4)
        Dim size = f.rtb.SelectionFont.Size
        ' Each step moves the selection's size by 2: one increase and then two decreases end at
        ' size - 2.
        f.mnuIncreaseFont.PerformClick()
        Assert.Equal(size + 2, f.rtb.SelectionFont.Size)
        f.mnuDecreaseFont.PerformClick()
        f.mnuDecreaseFont.PerformClick()
        Assert.Equal(size - 2, f.rtb.SelectionFont.Size)
        f.rtb.Clear()
        f.mnuNewPTN.PerformClick()
        ' For a plain note the size is read from box.Font, the font of the whole box, and one
        ' increase followed by one decrease brings it back.
        size = f.box.Font.Size
        f.mnuIncreaseFont.PerformClick()
        Assert.Equal(size + 2, f.box.Font.Size)
        f.mnuDecreaseFont.PerformClick()
        Assert.Equal(size, f.box.Font.Size)
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub FormatPainterCopiesFontAndColourOnce()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewRTF.PerformClick()
        f.rtb.Text = "abc def ghi"
        f.rtb.Select(0, 3)
        ' The heading preset sets size 18, and red sets the colour; the painter then takes both
        ' from "abc".
        f.mnuFormatPresetHeading.PerformClick()
        f.mnuPresetRed.PerformClick()
        f.mnuFormatPainter.PerformClick()
        f.rtb.Select(4, 3)
        ' Mouse(0, 0) only supplies the event arguments. The painted range is the selection 4..7
        ' ("def"), and no dialog may appear.
        Assert.Empty(AnswerDialogs(Sub() Invoke(f, "rtb_MouseUp", f.rtb, Mouse(0, 0))))
        Assert.Equal({"18", Color.Red.ToArgb().ToString()}, {f.rtb.SelectionFont.Size.ToString(), f.rtb.SelectionColor.ToArgb().ToString()})
        f.rtb.Select(8, 3)
        ' A second mouse-up on "ghi" leaves its size unchanged, so the painter applies once and
        ' then turns off.
        Invoke(f, "rtb_MouseUp", f.rtb, Mouse(0, 0))
        Assert.NotEqual(18, f.rtb.SelectionFont.Size)
        f.rtb.Clear()
        CloseNotes(f)
    End Sub
End Class
