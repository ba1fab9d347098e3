Imports Xunit
Imports PerpetualNote

Public Class NotesEditingTests
    <Fact>
    Public Sub BulletsAndNumbersInAPlainNote()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewPTN.PerformClick()
        f.box.Text = "one" & vbCrLf & "two"
        f.box.SelectAll()
        f.mnuFormatBullet.PerformClick()
        Assert.Equal("• one" & vbCrLf & "• two", f.box.Text)
        f.box.SelectAll()
        f.mnuFormatBullet.PerformClick()
        Assert.Equal("one" & vbCrLf & "two", f.box.Text)
        f.box.SelectAll()
        f.mnuFormatNumList.PerformClick()
        Assert.Equal("1. one" & vbCrLf & "2. two", f.box.Text)
        f.box.SelectAll()
        f.mnuFormatNumList.PerformClick()
        Assert.Equal("one" & vbCrLf & "two", f.box.Text)
        f.box.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub ListRulesForMixedLineBreaksAndNoSelection()
        Dim f = StartNotes(NotesFolder())
        Assert.Equal("1. a" & vbLf & "2. b" & vbCrLf & vbCrLf & "3. c", Invoke(f, "ToggleNumberedList", "a" & vbLf & "b" & vbCrLf & vbCrLf & "c"))
        Assert.Equal("1. ", Invoke(f, "ToggleNumberedList", ""))
        Assert.Equal("• a" & vbLf & "• b" & vbLf, Invoke(f, "ToggleBulletRichText", "a" & vbLf & "• b" & vbLf))
        Assert.Equal("• ", Invoke(f, "ToggleBulletText", ""))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub FindAllReachesAMatchAtTheStart()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewRTF.PerformClick()
        f.rtb.Text = "word then more"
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
        AnswerDialogs(Sub() f.mnuFind.PerformClick(), "red")
        Assert.Equal({0, 3}, {f.rtb.SelectionStart, f.rtb.SelectionLength})
        f.mnuFindNext.PerformClick()
        Assert.Equal({9, 3}, {f.rtb.SelectionStart, f.rtb.SelectionLength})
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub CalculatorPutsTheResultAfterTheSelection()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewPTN.PerformClick()
        For Each c In {New With {.Text = "2+3*4", .Result = "2+3*4 = 14"}, New With {.Text = "3 apples and 4.5 kg", .Result = "3 apples and 4.5 kg = 7.5"}, New With {.Text = "(2+3", .Result = "(2+3 = !! Error in evaluating"}}
            f.box.Text = c.Text
            f.box.SelectAll()
            f.mnuCalc.PerformClick()
            Assert.Equal(c.Result, f.box.Text)
        Next
        f.box.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub EncryptAndDecryptTheSelection()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewPTN.PerformClick()
        f.box.Text = "my secret"
        f.box.SelectAll()
        AnswerDialogs(Sub() f.mnuEncrypt.PerformClick(), "phrase")
        Dim cipher = f.box.Text
        Assert.NotEqual("my secret", cipher)
        Assert.Matches("^[A-Za-z0-9+/=]+$", cipher)
        f.box.SelectAll()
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
    Public Sub SymbolsAndNewTableCode()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewPTN.PerformClick()
        f.mnuUncheckedBox.PerformClick()
        f.mnuFavSymbol.PerformClick()
        Assert.Equal("☐ " & Configuration.ConfigurationManager.AppSettings("FavSymbol"), f.box.Text)
        f.box.Clear()
        Assert.Equal(3, Invoke(f, "FindOccurrenceCount", "a cellx b cellx c cellx", "cellx"))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub SpellingSuggestionsAreSortedByEditDistance()
        Dim f = StartNotes(NotesFolder())
        Assert.Equal(1, Invoke(f, "LevenshteinDistance", "house", "hous"))
        Assert.Equal(3, Invoke(f, "LevenshteinDistance", "kitten", "sitting"))
        f.mnuNewRTF.PerformClick()
        f.rtb.Text = "the houze"
        f.mnuSpellCheck.PerformClick()
        Assert.Contains("1 unknown", f.ToolStripStatusLabel1.Text)
        f.rtb.Clear()
        CloseNotes(f)
    End Sub
End Class
