''' <summary>
''' Checks the slide-show window end to end on the test slides through Show, which starts Form1 on
''' the slides folder and answers its dialogs. Titles gives each expected file with the caption it
''' should show. Walk collects the same pairs by pressing Next until the title box reads LAST FILE,
''' and several tests compare the two. The other tests cover stepping and its ends, the timed auto
''' advance, scaling and shifting the picture, seeking by name or number, and a file that fails to
''' display.
''' </summary>
Public Class SlideShowTests

    ' Files 1 to 4 lie in the folder itself, in the order the system lists them; the damaged file
    ' follows from the subfolder trip, then files 6 to 10 from trip/more; _Deleted is left out.
    Private Shared ReadOnly Titles As New Dictionary(Of String, String) From {
        {"a_beach.jpg", "Sunset at the beach"}, {"b_tower.jpg", "Old tower"}, {"c_plain.jpg", "c_plain"},
        {"e_field.jpg", "e_field"}, {"d_damaged.jpg", "d_damaged"}, {"f_lake.jpg", "Lake in the morning"},
        {"g_xmp.jpg", "Harbour by night"}, {"h_iptc.jpg", "Market square"},
        {"i_coast.jpg", String.Join(" ", Enumerable.Repeat("Along the coast", 20))},
        {"j_snow.jpg", String.Join(" ", Enumerable.Repeat("Snow on the hills", 16))}}

    ''' <summary>Steps with Next from the first file to the last, noting each file's title.</summary>
    Private Shared Function Walk(show As Show) As Dictionary(Of String, String)
        ' Dictionary.Add throws on a repeated file, so a Next that failed to move on ends the walk
        ' with an error instead of looping forever.
        Dim seen As New Dictionary(Of String, String)
        ' The file is noted before Next is pressed. At the last file, Next stays put and writes
        ' LAST FILE into the title box, which ends the loop after that file was recorded once.
        Do
            seen.Add(show.File, show.Form.TxtTitle.Text)
            show.Form.BtnNext.PerformClick()
        Loop Until show.Form.TxtTitle.Text = "LAST FILE"
        Return seen
    End Function

    <Fact>
    Public Sub StartListsEveryPictureButTheDeletedOnesAndShowsTheFirst()
        Using show As New Show
            ' Numbering starts at 1, not 0.
            Assert.Equal(1, show.Index)
            Assert.True(show.Form.PictureBox1.Visible)
            Assert.Equal(Titles(show.File), show.Form.TxtTitle.Text)
            Dim files = Walk(show).Keys.ToList()
            ' Both sides are sorted, so this compares only the set of files; the listing order is
            ' checked by the next line alone.
            Assert.Equal(Titles.Keys.OrderBy(Function(f) f), files.OrderBy(Function(f) f))
            ' Position 4 is the fifth file: the four pictures of the folder itself come first,
            ' then the damaged one from trip.
            Assert.Equal("d_damaged.jpg", files(4))
        End Using
    End Sub

    <Fact>
    Public Sub CaptionsComeFromTheDescriptionXpCommentXmpOrIptcElseTheFileName()
        Using show As New Show
            Dim seen = Walk(show)
            ' Sorting both by file name compares every file's caption, whatever order Walk met
            ' them in.
            Assert.Equal(Titles.OrderBy(Function(t) t.Key), seen.OrderBy(Function(t) t.Key))
        End Using
        ' Straight to the long XP comment, before any long description has been read.
        Using show As New Show
            ' Seeking skips Walk, so this file's caption is the first long one read in this show.
            show.Reply = "SNOW"
            show.Form.BtnSeek.PerformClick()
            Assert.Equal(Titles("j_snow.jpg"), show.Form.TxtTitle.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheFileBoxShowsTheFolderAndTheMonthTaken()
        Using show As New Show
            ' The loop works wherever the system lists a_beach.
            While show.File <> "a_beach.jpg"
                show.Form.BtnNext.PerformClick()
            End While
            ' Expected: the folder path, the name without extension, four spaces, then the year
            ' and month taken as yyyy:MM.
            Assert.EndsWith("slides\a_beach    2019:07", show.Form.TxtFile.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NextPrevAndTheArrowKeysStepThroughTheFilesAndStopAtTheEnds()
        Using show As New Show
            ' Left at the first file stays there and writes FIRST FILE into the title box.
            show.Press(Keys.Left)
            Assert.Equal("FIRST FILE", show.Form.TxtTitle.Text)
            show.Form.BtnNext.PerformClick()
            Assert.Equal(2, show.Index)
            show.Press(Keys.Right)
            Assert.Equal(3, show.Index)
            show.Press(Keys.Left)
            Assert.Equal(2, show.Index)
            show.Form.BtnPrev.PerformClick()
            Assert.Equal(1, show.Index)
            show.Form.BtnPrev.PerformClick()
            Assert.Equal("FIRST FILE", show.Form.TxtTitle.Text)
            ' From number 1, nine presses reach file 10. The tenth finds no next file, so the
            ' index stays at 10 and the title reads LAST FILE.
            For i = 1 To Titles.Count
                show.Press(Keys.Right)
            Next
            Assert.Equal(Titles.Count, show.Index)
            Assert.Equal("LAST FILE", show.Form.TxtTitle.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AutoAdvancesEachIntervalUntilPausedOrStopped()
        Using show As New Show
            ' The first click starts the auto show and the second pauses it, renaming the button
            ' Resume. The third shows the interval list without stepping.
            show.Form.BtnAuto.PerformClick()
            show.Form.BtnAuto.PerformClick()
            Assert.Equal("Resume", show.Form.BtnAuto.Text)
            show.Form.BtnAuto.PerformClick()
            Assert.True(show.Form.LstAuto.Visible)
            Assert.Equal(1, show.Index)
            ' Choosing an interval steps at once, from 1 to 2.
            show.Form.LstAuto.SelectedIndex = 0
            Assert.Equal(2, show.Index)
            show.Form.BtnAuto.PerformClick()
            Assert.Equal("Resume", show.Form.BtnAuto.Text)
            Show.Wait(1.5)
            Assert.Equal(2, show.Index)
            ' Resuming steps at once to 3, and the next timed step must come within the three
            ' seconds waited.
            show.Form.BtnAuto.PerformClick()
            Assert.Equal(3, show.Index)
            Show.Wait(3, Function() show.Index = 4)
            Assert.Equal(4, show.Index)
            ' End stops the show, so the button reads Auto again and no step follows in the next
            ' 1.5 seconds.
            show.Form.BtnEnd.PerformClick()
            Assert.Equal("Auto", show.Form.BtnAuto.Text)
            Show.Wait(1.5)
            Assert.Equal(4, show.Index)
        End Using
    End Sub

    <Fact>
    Public Sub ExpandAndShrinkScaleThePictureAndTheArrowsShiftIt()
        Using show As New Show
            Dim box = show.Form.PictureBox1
            Dim size = box.Size
            show.Form.BtnExpand.PerformClick()
            ' Expand scales by 1.5, compared in whole pixels. Shrink divides again, so a 400 by
            ' 300 picture goes to 600 by 450 and back to exactly its first size.
            Assert.Equal(size.Width * 1.5, box.Width, 0)
            Assert.Equal(size.Height * 1.5, box.Height, 0)
            Dim place = box.Location
            ' Up moves the picture 100 down by raising Top, and two Downs bring it 100 above its
            ' place. Left and Right shift it the same way along X.
            show.Form.BtnUp.PerformClick()
            Assert.Equal(place.Y + 100, box.Top)
            show.Form.BtnDown.PerformClick()
            show.Form.BtnDown.PerformClick()
            Assert.Equal(place.Y - 100, box.Top)
            show.Form.BtnLeft.PerformClick()
            Assert.Equal(place.X + 100, box.Left)
            show.Form.BtnRight.PerformClick()
            show.Form.BtnRight.PerformClick()
            Assert.Equal(place.X - 100, box.Left)
            show.Form.BtnShrink.PerformClick()
            Assert.Equal(size, box.Size)
        End Using
    End Sub

    <Fact>
    Public Sub SeekFindsPartOfAFileNameOrANumber()
        Using show As New Show
            ' LAKE matches part of f_lake.jpg though the case differs.
            show.Reply = "LAKE"
            show.Form.BtnSeek.PerformClick()
            Assert.Equal("f_lake.jpg", show.File)
            show.Reply = "#2"
            show.Form.BtnSeek.PerformClick()
            Assert.Equal(2, show.Index)
            ' A number past the end goes to the last file, 10.
            show.Reply = "#99"
            show.Form.BtnSeek.PerformClick()
            Assert.Equal(Titles.Count, show.Index)
        End Using
    End Sub

    <Fact>
    Public Sub ADamagedFileShowsItsErrorAndTheShowGoesOn()
        Using show As New Show
            show.Reply = "#5"
            show.Form.BtnSeek.PerformClick()
            ' The message box text, captured by Show, is Error Displaying, the path with any
            ' separator before d_damaged.jpg, two spaces, then the number 5.
            Assert.Matches("^Error Displaying .*trip.d_damaged\.jpg  5$", show.Messages.Single())
            ' The picture is hidden for the damaged file, and Next shows file 6 as usual.
            Assert.False(show.Form.PictureBox1.Visible)
            show.Form.BtnNext.PerformClick()
            Assert.Equal(6, show.Index)
            Assert.True(show.Form.PictureBox1.Visible)
        End Using
    End Sub

End Class
