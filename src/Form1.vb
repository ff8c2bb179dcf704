' Runs a JPEG slide show over the .jpg files found under a chosen folder and its subfolders,
' skipping folders whose path ends in _Deleted, and captions each picture from metadata read
' straight out of the file's bytes. Startup builds the 1-based FileString list through the
' recursive directory readers. SlideDisplay is the routine the buttons, arrow keys and timer call
' to show file n: it resets per-file state, FileRead buffers the file into B1 and locates the
' Exif, IPTC, XMP and frame-size segments, the tag readers index the Exif tables, and the title,
' date and aspect found there caption and size the PictureBox. iLast holds the file on screen and
' handlers pass iLast plus or minus one, or iLast itself, which skips parsing and only rescales.
' Option Compare Text makes = comparisons, Select Case and InStr calls without a compare argument
' case-insensitive.
Option Compare Text
''' <summary>
''' All state lives in form-level fields shared between methods: B1 holds the current file's bytes,
''' the tag tables are filled slot by slot from 1 for the current file, and II is both the file
''' counter while directories load and the read cursor while a file is parsed, so those two
''' activities must not overlap.
''' </summary>
Public Class Form1
    Dim RootDirectory, TxtFileDirectory, PostRootDirectory, CurDirectory, WriteDirectory, FileDirectory As String
    Dim FileString() As String
    Dim FileDisplay, FileLast As String
    Dim RunFile, FilePrompt, CurFile, CurFileShort As String
    Dim ErrorMsg, FileErr, FileMatch As String
    Dim Z, ZShort, ZRoot, ZDateTime, ZLast As String
    Public PhotoDateTime As String
    Public LeadString, ShortString, StartString, TestString As String
    Dim Y, X, DateString, CaptionString, TitleString, CaptIPTC, EntryIPTC, CaptXMP, ErrorString As String
    Dim Year, Month As String
    ''' <summary>
    ''' InsertIPTC(1), InsertXMP(0) and InsertXMP(1) are the signatures the segment readers match
    ''' against; InsertsCreate fills them when the form loads.
    ''' </summary>
    Dim InsertIPTC(10), InsertXMP(10) As String
    ''' <summary>
    ''' Parallel arrays filled by DirectoryListReader at the same index as FileString; Form1_Load
    ''' gives them nRead + 1 entries and nothing here enlarges them.
    ''' </summary>
    Dim ArrayShort(), ArrayRoot(), ArraySize(), ArrayDateTime() As String
    Public C, C1, C2, I, J, K, K1, K2, L As Short
    Dim ShiftHoriz, ShiftVert, SizeHoriz, SizeVert As Short
    Dim Length, nCaps, iCaps, RootLength, TxtFileLength, FileDirectoryLength, nTitle, nCaptionOld, nCaptIPTC, _
        Order, ErrorCode As UInt16
    ''' <summary>
    ''' TagCode holds each slot's tag number; the other values here are image dimensions,
    ''' orientation and resolution read from the current file.
    ''' </summary>
    Dim TagCode(256), nVert, nHoriz, nRotate, ResHoriz, ResVert As UInt16
    ''' <summary>
    ''' Per tag slot: PositTag is the buffer position of the tag's value, and PositIndex is the
    ''' position of its 12-byte directory entry.
    ''' </summary>
    Dim PositTag(256), PositIndex(256) As UInt16
    Public nDirectory, iDirectory As UInt16
    ''' <summary>
    ''' iFile is the file requested and iLast the file last shown or attempted; the navigation
    ''' handlers compute the next file from iLast.
    ''' </summary>
    Public iFile, iLast As UInt16
    ''' <summary>
    ''' Each iTag field holds the slot in which TagIdentify found that tag code for the current
    ''' file, or 0 when it is absent; nTagOld counts primary directory entries and nTagTotal adds
    ''' the Exif directory entries appended after them.
    ''' </summary>
    Dim nTagOld, nTagTotal, nTagShort, nTag8769, nTitleOld, nError, nTry, nOrient, nArray, iTag, iTagError, _
    iTag00FE, iTag0100, iTag0101, iTag0112, iTag010E, iTag011A, iTag011B, iTag9C9B, iTag8769, iTag0131, iTag0132, iTag9003, iTagLast As UInt16
    Public II, JJ, IIError, IINext As UInt32
    Dim PositFFE1End, PositFFE1Last As UInt32
    Dim PositIPTC, PositXMP, PositCaptXMP, PositEndXMP As UInt32
    Public LenCaptXMP, nFiles As UInt16
    Dim iPositDateEnd, iPosit, jPosit As UInt16
    Public KK, LL, FillSpaces As UInt32
    Public Wait As UInt16
    Dim nRead As UInt32
    ''' <summary>
    ''' Buffer positions of markers and tag structures; being UInt16, a computed position above
    ''' 65535 raises an overflow when it is stored here.
    ''' </summary>
    Dim PositFFE1, PositTIFF, PositFFC0, Posit010E, Posit9C9B, _
        PositIndicesStart, PositCaptionOldIndex, PositIFDHead, PositDateTime As UInt16
    Dim OffsetNew As UInt16
    Dim OffsetPositFFE1 As UInt16
    Dim PositTagLast, PositTagLastEnd, PositTagFirst, PositIndexLast, PositIndexEnd As UInt16
    ''' <summary>
    ''' nTagEntries holds each tag's value size in bytes, which is component size times count,
    ''' forced to 4 for values stored inside the entry.
    ''' </summary>
    Dim Offset, OffsetTag(256), OffsetIFD, OffsetIPTC, OffsetXMP, nTagEntries(256), Count As UInt32
    Dim Format(256), Entries As UInt32
    Dim FileCount As UInt32
    Dim Aspect, ScaleFactor As Single
    ''' <summary>
    ''' B1(n) holds the byte at 1-based file position n, as FileGet reads it; CaptByte is scratch
    ''' space for building strings, BTagIndex keeps the raw 12 bytes of each entry, and BTagMult
    ''' keeps the bytes per component.
    ''' </summary>
    Dim B1(), B, BNext, BB(5), CaptByte(255), BTagIndex(256, 12), BTagMult(256) As Byte
    Dim iByte As Byte
    Dim MsgResponse As MsgBoxResult
    ''' <summary>
    ''' FlagAuto is set once a delay is picked from LstAuto, and it stays set until BtnEnd or
    ''' Startup clears it.
    ''' </summary>
    Dim FlagAuto, FlagExpand, FlagBack As Boolean
    Dim DateNow As Date = Now
    Public deltaT As TimeSpan


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' nRead caps how many file bytes are buffered, so B1 gets indices 0 to nRead.
        nRead = 65535
        ' Initial FileString capacity; DirectoryListReader enlarges the list by this amount
        ' whenever it fills up.
        nFiles = 2500
        nTry = 0
        ScaleFactor = 1.0
        ' FileNameClean removes every LeadString from a name, and treats a ShortString as the sign
        ' of a shortened name that goes to FileNameRepair.
        LeadString = Chr(226) & Chr(128) & Chr(142)
        ShortString = Chr(226) & Chr(128) & Chr(166)
        StartString = "--------------------------"
        ReDim FileString(nFiles)
        ReDim B1(nRead)
        ReDim Preserve ArrayShort(nRead), ArrayRoot(nRead), ArraySize(nRead), ArrayDateTime(nRead)
        ' The signature strings must exist before the first file is parsed, so InsertsCreate runs
        ' before Startup shows file 1.
        InsertsCreate()
        Startup()
    End Sub

    Private Sub BtnAuto_Click(sender As Object, e As EventArgs) Handles BtnAuto.Click
        ' The button text doubles as the state: Auto shows the delay list, Pause stops the timer
        ' and Resume restarts it. Resume with Wait still 0 means no delay was ever chosen, so the
        ' list is shown instead.
        If BtnAuto.Text = "Auto" Or (BtnAuto.Text = "Resume" And Wait = 0) Then   'No delay chosen yet
            LstAuto.Visible = True
            BtnAuto.Text = "Pause"
        ElseIf BtnAuto.Text = "Pause" Then
            Timer1.Enabled = False
            BtnAuto.Text = "Resume"
        ElseIf BtnAuto.Text = "Resume" Then
            ScaleFactor = 1.0
            ' Resuming moves at once to the file after the one on screen and starts a fresh
            ' interval; the pan buttons are hidden because the scale has just returned to 1.
            Timer1.Interval = Wait
            iFile = iLast + 1
            SlideDisplay(iFile)
            Timer1.Enabled = True
            BtnAuto.Text = "Pause"
            BtnUp.Visible = False
            BtnDown.Visible = False
            BtnLeft.Visible = False
            BtnRight.Visible = False
        End If
    End Sub

    Private Sub BtnDown_Click(sender As Object, e As EventArgs) Handles BtnDown.Click
        ' Subtracting from the top coordinate moves the image up by 100 pixels. The Up, Left and
        ' Right buttons shift the same stored offsets, which Position recalculates the next time
        ' SlideDisplay runs.
        ShiftVert -= 100
        PictureBox1.Location = New Point(ShiftHoriz, ShiftVert)
    End Sub

    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles BtnEnd.Click
        ' During a slide show the first press only stops the show. Otherwise the first press, with
        ' nTry at 0, reveals navigation and relabels the button End, and a second press before
        ' another slide is shown ends the program, because SlideDisplay sets nTry back to 0 after
        ' each successful display.
        If FlagAuto Then
            Timer1.Enabled = False
            FlagAuto = False
            BtnAuto.Text = "Auto"
        ElseIf nTry = 0 Then
            nTry += 1
            Timer1.Enabled = False
            BtnEnd.Text = "End"
            BtnRestart.Visible = True
            BtnNext.Visible = True
            BtnPrev.Visible = True
            BtnAuto.Visible = True
            BtnUp.Visible = False
            BtnDown.Visible = False
            BtnLeft.Visible = False
            BtnRight.Visible = False
            BtnAuto.Text = "Auto"
        Else
            End
        End If
    End Sub

    Private Sub BtnExpand_Click(sender As Object, e As EventArgs) Handles BtnExpand.Click

        If FlagAuto Then
            BtnAuto.Text = "Resume"
        Else
            BtnAuto.Text = "Auto"
        End If
        Timer1.Enabled = False
        FlagExpand = True
        ' Each press enlarges the picture by half again, for example 1.0 to 1.5 to 2.25; Position
        ' turns the factor into a box size.
        ScaleFactor *= 1.5
        BtnUp.Visible = True
        BtnDown.Visible = True
        BtnLeft.Visible = True
        BtnRight.Visible = True
        BtnNext.Visible = True
        BtnPrev.Visible = True
        BtnEnd.Text = "Stop"
        ' Passing iLast makes SlideDisplay skip re-reading the file and only recompute size and
        ' location with the new ScaleFactor.
        iFile = iLast
        SlideDisplay(iFile)
    End Sub

    Private Sub BtnLeft_Click(sender As Object, e As EventArgs) Handles BtnLeft.Click
        ShiftHoriz += 100
        PictureBox1.Location = New Point(ShiftHoriz, ShiftVert)
    End Sub

    Private Sub BtnNext_Click(sender As Object, e As EventArgs) Handles BtnNext.Click
        ScaleFactor = 1.0
        Timer1.Enabled = False
        ' At the end of the list the Next button hides and the title reads LAST FILE; the list
        ' does not wrap.
        If iLast < nArray Then
            iFile = iLast + 1
            Timer1.Enabled = False
            SlideDisplay(iFile)
            ' The timer restarts only while a slide show is running and not paused, so stepping by
            ' hand during a pause keeps the show paused.
            If (FlagAuto And (Not BtnAuto.Text = "Resume")) Then Timer1.Enabled = True
        Else
            BtnNext.Visible = False
            TxtTitle.Text = "LAST FILE"
        End If
        BtnPrev.Visible = True
        BtnUp.Visible = False
        BtnDown.Visible = False
        BtnLeft.Visible = False
        BtnRight.Visible = False
    End Sub

    Private Sub BtnPrev_Click(sender As Object, e As EventArgs) Handles BtnPrev.Click
        If FlagAuto Then
            BtnAuto.Text = "Resume"
        Else
            BtnAuto.Text = "Auto"
        End If
        ScaleFactor = 1.0
        Timer1.Enabled = False
        ' File numbers start at 1, so at the first file the Prev button hides instead of moving.
        If iLast > 1 Then
            iFile = iLast - 1
            SlideDisplay(iFile)
        Else
            BtnPrev.Visible = False
            TxtTitle.Text = "FIRST FILE"
        End If
        BtnNext.Visible = True
        BtnUp.Visible = False
        BtnDown.Visible = False
        BtnLeft.Visible = False
        BtnRight.Visible = False

    End Sub

    Private Sub BtnRestart_Click(sender As Object, e As EventArgs) Handles BtnRestart.Click
        Startup()
    End Sub

    Private Sub BtnRight_Click(sender As Object, e As EventArgs) Handles BtnRight.Click
        ShiftHoriz -= 100
        PictureBox1.Location = New Point(ShiftHoriz, ShiftVert)
    End Sub

    Private Sub BtnSeek_Click(sender As Object, e As EventArgs) Handles BtnSeek.Click
        Dim Y As String
        ' This local KK shadows the form field of the same name, so the search leaves the field
        ' untouched.
        Dim KK As UInt16
        Timer1.Enabled = False
        If FlagAuto Then
            BtnAuto.Text = "Resume"
        Else
            BtnAuto.Text = "Auto"
        End If
        ScaleFactor = 1.0
        ' A leading # jumps by file number. Any other text is searched for case-insensitively in
        ' the full paths, first from the file after iLast to the end and then from file 1,
        ' stopping at the first match that is not the file already on screen.
        Y = InputBox("FileName Excerpt to seek, or '#' with filenumber", FileString(iFile))
        KK = iLast
        If Mid(Y, 1, 1) = "#" Then
            ' Val reads the number after #, so #125 gives 125; a number above nArray shows the
            ' last file instead.
            KK = Val(Mid(Y, 2))
            If KK > nArray Then
                KK = nArray
                TitleString = "LAST FILE"
            End If
            SlideDisplay(KK)
        Else
            While KK < nArray
                KK += 1
                iPosit = InStr(UCase(FileString(KK)), Y, CompareMethod.Text)
                If iPosit > 0 Then
                    If KK <> iLast Then
                        SlideDisplay(KK)
                        Exit Sub
                    End If
                End If
            End While
            ' The second pass wraps around to cover files 1 to iLast - 1; if neither pass matches,
            ' the screen does not change.
            KK = 0
            While KK < iLast
                KK += 1
                iPosit = InStr(UCase(FileString(KK)), Y, CompareMethod.Text)
                If iPosit > 0 Then
                    If KK <> iLast Then
                        SlideDisplay(KK)
                        Exit Sub
                    End If
                End If
            End While
        End If
    End Sub

    Private Sub BtnShrink_Click(sender As Object, e As EventArgs) Handles BtnShrink.Click
        If FlagAuto Then
            Timer1.Enabled = False
            BtnAuto.Text = "Resume"
        End If
        ' Dividing by 1.5 undoes one BtnExpand press, so 1.5 returns to 1.0. The label is then set
        ' from FlagAuto, overriding the Resume assigned just before.
        ScaleFactor /= 1.5
        BtnUp.Visible = True
        BtnDown.Visible = True
        BtnLeft.Visible = True
        BtnRight.Visible = True
        BtnEnd.Text = "Stop"
        BtnAuto.Text = "Resume"
        Timer1.Enabled = False
        If FlagAuto Then
            BtnAuto.Text = "Resume"
        Else
            BtnAuto.Text = "Auto"
        End If
        iFile = iLast
        SlideDisplay(iFile)
    End Sub

    Private Sub BtnUp_Click(sender As Object, e As EventArgs) Handles BtnUp.Click
        ShiftVert += 100
        PictureBox1.Location = New Point(ShiftHoriz, ShiftVert)
    End Sub

    Private Sub LstAuto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstAuto.SelectedIndexChanged
        ' The chosen list item is taken as seconds and turned into timer milliseconds, so 5 gives
        ' 5000. Picking it starts the show at the file after iLast.
        Wait = 1000 * LstAuto.SelectedItem
        LstAuto.Visible = False
        Timer1.Interval = Wait
        iFile = iLast + 1
        SlideDisplay(iFile)
        Timer1.Enabled = True
        FlagAuto = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        iFile = iLast + 1
        ' Once the show runs past nArray, the timer stops and the restart and end controls appear.
        If iFile > nArray Then
            Timer1.Enabled = False
            BtnRestart.Visible = True
            BtnEnd.Visible = True
            BtnNext.Visible = False
            TxtTitle.Text = "LAST FILE"
        Else
            ' The timer is held off while SlideDisplay reads and loads the file, so no tick fires
            ' during the load, and is then enabled again to start a fresh interval.
            Timer1.Enabled = False
            SlideDisplay(iFile)
            Timer1.Enabled = True
        End If
    End Sub

    Public Sub CaptionInput()
        ' The 0x9C9B value uses two bytes per character. TagIdentify set nCaptionOld to half the
        ' byte count, and CaptByte grows first if that count exceeds its bounds.
        If nCaptionOld > UBound(CaptByte) Then ReDim CaptByte(nCaptionOld)
        For K = 1 To nCaptionOld
            ' Only the first byte of each pair is kept: a 6-byte value gives nCaptionOld 3 and
            ' takes value bytes 0, 2 and 4. Zero bytes are dropped when the string is built.
            CaptByte(K) = B1(PositTag(iTag9C9B) + 2 * (K - 1))
        Next K
        ' Fewer than three characters gets the placeholder and nCaptionOld 0. This includes every
        ' value of 4 bytes or less, since IndexRead forces those to 4 bytes, which is 2
        ' characters.
        If nCaptionOld < 3 Then
            CaptionString = ".   . "
            nCaptionOld = 0
        Else
            CaptionString = ""
            For K = 1 To nCaptionOld
                If CaptByte(K) <> 0 Then
                    CaptionString &= Chr(CaptByte(K))
                End If
            Next K
        End If
        ' CurFile is a full path, so this equality holds only when the whole path equals 0000.jpg,
        ' ignoring case. TitleNew instead searches for that name inside the path.
        If CurFile = "0000.jpg" Then
            CaptionString = ".   . "
            nCaptionOld = 0
        End If
        ' Pads the caption to at least five characters; TitleSelect trims the trailing spaces
        ' again later.
        While Len(CaptionString) < 5
            CaptionString &= " "
        End While
    End Sub

    Public Sub CaptionInputIPTC()
        ' Offsets are fixed from the FF of the FFED marker. The segment length is at +2 and a
        ' 24-byte signature starts at +4, compared with InsertIPTC(1). A two-byte big-endian
        ' caption length sits at +40 and the caption text starts at +42.
        Bytes2Num(1, PositIPTC + 2, OffsetIPTC)
        Bytes2Num(1, PositIPTC + 40, nCaptIPTC)
        ' Lengths over 255 are rejected, which keeps K inside CaptByte because CaptByte never has
        ' fewer than 256 entries. A rejection also clears PositIPTC, so no IPTC caption is used.
        If nCaptIPTC > 255 Then
            PositIPTC = 0
            nCaptIPTC = 0
            Exit Sub
        End If
        For K = 1 To 24
            If Chr(B1(PositIPTC + K + 3)) <> Mid(InsertIPTC(1), K, 1) Then
                PositIPTC = 0
                nCaptIPTC = 0
                Exit Sub
            End If
        Next K
        CaptIPTC = ""
        For K = 1 To nCaptIPTC
            CaptByte(K) = B1(PositIPTC + K + 41)
            If CaptByte(K) <> 0 Then
                CaptIPTC &= Chr(CaptByte(K))
            End If
        Next K
    End Sub

    Public Sub CaptionInputXMP()
        ' The scan runs from 48 bytes into the segment up to its end at PositXMP + length + 2. It
        ' is also bounded 15 bytes short of nRead.
        PositEndXMP = PositXMP + OffsetXMP + 2
        II = PositXMP + 48
        While II < PositEndXMP And II < (nRead - 15)
            ' Each pass skips to the next byte of value 60, then checks the bytes after it one at
            ' a time against a fixed eight-byte sequence. A mismatch returns to the outer loop
            ' from the byte just examined.
            While (B1(II) <> 60) And II < PositEndXMP And II < (nRead - 15)
                II += 1
            End While
            II += 1
            If B1(II) = 114 Then
                II += 1
                If B1(II) = 100 Then
                    II += 1
                    If B1(II) = 102 Then
                        II += 1
                        If B1(II) = 58 Then
                            II += 1
                            If B1(II) = 65 Then
                                II += 1
                                If B1(II) = 108 Then
                                    II += 1
                                    If B1(II) = 116 Then
                                        II += 1
                                        If B1(II) = 62 Then
                                            Dim EntryXMP As String = ""
                                            ' Once the sequence has matched, the next 48 bytes are
                                            ' searched for InsertXMP(0), the 29-character element
                                            ' that opens the default-language entry.
                                            For K = 1 To 48
                                                EntryXMP &= Chr(B1(II + K))
                                            Next K
                                            iPosit = InStr(EntryXMP, InsertXMP(0), CompareMethod.Text)
                                            If iPosit > 0 Then
                                                ' EntryXMP character 1 is B1(II + 1), so the element
                                                ' ends at II + iPosit + 28 and the caption text
                                                ' begins at II + iPosit + 29.
                                                II = II + iPosit + 29
                                                CaptXMP = ""
                                                PositCaptXMP = II
                                                ' The caption runs up to the next byte of value 60;
                                                ' reaching the segment end or nRead first discards
                                                ' it.
                                                While (B1(II) <> 60) And II < nRead And II < PositEndXMP
                                                    CaptXMP &= Chr(B1(II))
                                                    II += 1
                                                End While
                                                If (II = nRead) Or (II = PositEndXMP) Then
                                                    CaptXMP = ""
                                                Else
                                                    LenCaptXMP = Len(CaptXMP)
                                                    CaptXMP = Mid(CaptXMP, 1, LenCaptXMP)
                                                End If
                                            Else
                                                EntryXMP = ""
                                            End If
                                            ' After a match the scan skips past the next byte of
                                            ' value 62 and continues, so a later match in the same
                                            ' segment replaces CaptXMP and the last one found
                                            ' wins.
                                            II += 1
                                            While B1(II) <> 62
                                                II += 1
                                            End While
                                            II += 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End While
    End Sub

    Public Sub DateTimeFind()
        PhotoDateTime = ""
        ' Sources are tried in order: tag 0x9003, then tag 0x0132, then, only for paths containing
        ' SCAN, a date built from the caption. Any other file leaves PhotoDateTime empty.
        If iTag9003 > 0 Then
            PositDateTime = PositTag(iTag9003)       ' = Date-time taken
        ElseIf iTag0132 > 0 Then
            PositDateTime = PositTag(iTag0132)       ' = Date-time created
        ElseIf InStr(UCase(CurFile), "SCAN", CompareMethod.Text) > 0 Then
            ' The SCAN rule reads CaptionString, so it depends on TitleSelect having run first. It
            ' expects a one-digit month at character 7, a dash, then a two-digit year: month 5 and
            ' year 87 build 1987:05:00 followed by spaces. Years of 50 or less become 20xx, and an
            ' A before the year digit builds 200x.
            If Mid(CaptionString, 8, 1) = "-" Then
                If Mid(CaptionString, 9, 2) <> Mid(PhotoDateTime, 3, 2) Then
                    If Val(Mid(CaptionString, 9, 2)) > 50.0 Then
                        PhotoDateTime = "19" & Mid(CaptionString, 9, 2) & ":0" & Mid(CaptionString, 7, 1) & ":00          "
                    ElseIf Mid(CaptionString, 9, 1) = "A" Then
                        PhotoDateTime = "200" & Mid(CaptionString, 10, 1) & ":0" & Mid(CaptionString, 7, 1) & ":00          "
                    ElseIf Mid(CaptionString, 10, 1) = "A" Then
                        PhotoDateTime = "200" & Mid(CaptionString, 11, 1) & ":0" & Mid(CaptionString, 7, 1) & ":00          "
                    ElseIf Asc(Mid(CaptionString, 7, 1)) < 58 Then
                        PhotoDateTime = "20" & Mid(CaptionString, 9, 2) & ":0" & Mid(CaptionString, 7, 1) & ":00          "
                    End If
                End If
                Exit Sub
            ElseIf Mid(CaptionString, 9, 1) = "-" Then
                If Mid(CaptionString, 10, 2) <> Mid(PhotoDateTime, 3, 2) Then
                    If Val(Mid(CaptionString, 10, 2)) > 50.0 Then
                        PhotoDateTime = "19" & Mid(CaptionString, 10, 2) & ":" & Mid(CaptionString, 7, 2) & ":00          "
                    ElseIf Mid(CaptionString, 10, 1) = "A" Then
                        PhotoDateTime = "200" & Mid(CaptionString, 11, 1) & ":" & Mid(CaptionString, 7, 2) & ":00          "
                    ElseIf Mid(CaptionString, 11, 1) = "A" Then
                        PhotoDateTime = "200" & Mid(CaptionString, 12, 1) & ":" & Mid(CaptionString, 7, 2) & ":00          "
                    Else
                        If Asc(Mid(CaptionString, 7, 1)) < 58 Then
                            PhotoDateTime = "20" & Mid(CaptionString, 10, 2) & ":" & Mid(CaptionString, 7, 2) & ":00          "
                        End If
                    End If
                End If
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        If PositDateTime > 0 Then
            ' An Exif date string is read as 20 bytes, one character per byte.
            For K = 1 To 20
                CaptByte(K) = B1(PositDateTime + (K - 1))
                PhotoDateTime &= Chr(CaptByte(K))
            Next K
            ' A year below 1800 is taken as a misplaced pointer. The position moves back by the
            ' 0x9C9B value size and the 20 bytes are read again, without a second check.
            If Val(Mid(PhotoDateTime, 1, 4)) < 1800.0 Then            'Problem with offset in 9C9B data
                PositDateTime = PositDateTime - nTagEntries(iTag9C9B)   'Reassign pointer to correct value
                PhotoDateTime = ""
                For K = 1 To 20
                    CaptByte(K) = B1(PositDateTime + (K - 1))
                    PhotoDateTime &= Chr(CaptByte(K))
                Next K
            End If
        End If
    End Sub

    Public Sub Diagnostics()
        ' Shows the layout values from the last Position call and the current ScaleFactor in the
        ' labels.
        LblSizeHoriz.Text = "SizeH = " & Str(SizeHoriz)
        LblSizeHoriz.Visible = True
        LblSizeVert.Text = "SizeV = " & Str(SizeVert)
        LblSizeVert.Visible = True
        LblAspect.Text = "Aspect = " & Str(Aspect)
        LblAspect.Visible = True
        LblHoriz.Text = "ShiftH = " & Str(ShiftHoriz)
        LblHoriz.Visible = True
        LblVert.Text = "ShiftV = " & Str(ShiftVert)
        LblVert.Visible = True
        LblScale.Text = "Scale = " & Str(ScaleFactor)
        LblScale.Visible = True
    End Sub

    Public Sub DirectoryListReader(directoryPath As String)
        ' Lists only the files directly inside directoryPath; DirectoryReader supplies the
        ' recursion into subfolders.
        Dim Array() As String = System.IO.Directory.GetFiles(directoryPath)
        Dim Extension As String
        For Each str As String In Array
            Dim fileSelected As IO.FileInfo = New IO.FileInfo(str)
            Extension = System.IO.Path.GetExtension(str)

            ' Under Option Compare Text this test ignores case, so .JPG files are included as
            ' well.
            If Extension = ".jpg" Then
                ' II is the running count that DirectoryLoad starts at 0, so files from every
                ' folder land in one 1-based list.
                II += 1
                If II > UBound(FileString) Then ReDim Preserve FileString(II + nFiles)
                ArrayRoot(II) = System.IO.Path.GetDirectoryName(str) & "\"
                ArrayShort(II) = System.IO.Path.GetFileName(str)
                ArraySize(II) = fileSelected.Length
                ArrayDateTime(II) = fileSelected.LastWriteTime.ToString
                FileString(II) = ArrayRoot(II) & ArrayShort(II)
                iPosit = Len(ArrayRoot(II))
                If iPosit >= 9 Then
                    ' A file inside a folder whose path ends in _Deleted\ is taken back by
                    ' decrementing II, so the next file overwrites its slot. The nine-character
                    ' test matches the length of that suffix.
                    If Mid(ArrayRoot(II), iPosit - 8) = "_Deleted\" Then
                        K = 1
                        II -= 1
                    End If
                End If
            End If
        Next
    End Sub

    Public Sub DirectoryLoad(Directory)
        ' The count is reset before the recursive scan; afterwards nArray holds the number of
        ' listed files, numbered 1 to nArray.
        II = 0
        CurDirectory = Directory
        DirectoryReader(CurDirectory)
        nArray = II
    End Sub

    Public Sub DirectoryReader(RootPath As String)
        DirectoryListReader(RootPath)
        ' A folder's own files are listed before its subfolders are entered, so file numbers
        ' follow a depth-first order.
        For Each d As String In System.IO.Directory.GetDirectories(RootPath)
            ' DoEvents lets the form repaint and handle input while large trees are scanned.
            Application.DoEvents()
            DirectoryReader(d)
        Next
    End Sub

    Public Sub FileNameClean()
        ' Works on the field Z in place and splits it into ZRoot, the path through the last
        ' backslash, ZShort, the file name, and ZDateTime, a trailing date. All three stay empty
        ' for inputs of two characters or fewer, directory lines, entries ending in *.*, and lines
        ' containing the export file name tested below.
        ZShort = ""
        ZDateTime = ""
        ZRoot = ""
        K = Len(Z)
        If K > 2 Then
            While ((Mid(Z, K, 1) = " ") And (K > 1))
                K -= 1
            End While
            Z = Mid(Z, 1, K)
            If K > 2 Then
                If Mid(Z, K - 2, 3) <> "*.*" Then      'If "*.*" the DIR command offers directories
                    While Mid(Z, 1, 1) = " "
                        Z = Mid(Z, 2)
                    End While
                    While (Asc(Mid(Z, 1, 1)) < 65 And (Asc(Mid(Z, 1, 1)) > 90))
                        Z = Mid(Z, 1, 2)
                    End While
                    ' Every LeadString is cut out, three characters at a time, until none remains.
                    iPosit = InStr(Z, LeadString, CompareMethod.Text)
                    While iPosit > 0
                        Z = Mid(Z, 1, iPosit - 1) & Mid(Z, iPosit + 3)
                        iPosit = InStr(Z, LeadString, CompareMethod.Text)
                    End While
                    If Mid(Z, 1, 3) = LeadString Then Z = Mid(Z, 4)
                    If Asc(Mid(Z, 1, 1)) = 63 Then Z = Mid(Z, 2)
                    ' A ShortString anywhere in the name sends it with ZLast to FileNameRepair,
                    ' which only displays a rebuilt path.
                    If InStr(Z, ShortString, CompareMethod.Text) > 0 Then FileNameRepair(Z, ZLast)
                    K = Len(Z)
                    'Currently, Z = FileName and directory structure possibly with addendum
                    If K >= 2 Then
                        Dim LenZ As Integer = K
                        Dim JDate As Integer = K - 10
                        Dim KEnd As Integer
                        ' If the last four characters read as a year after 1900, ZDateTime takes
                        ' the ten characters starting at position K - 10 and the name part ends
                        ' before them. Otherwise the whole string is the name part.
                        If (Val(Mid(Z, JDate + 7, 4)) > 1900) Then
                            ZDateTime = Mid(Z, JDate, 10)
                            KEnd = JDate - 1
                        Else
                            ZDateTime = ""
                            KEnd = LenZ
                        End If
                        While (Mid(Z, KEnd, 1) = " ") And KEnd > 1    'Remove any spaces at end of first part of Z
                            KEnd -= 1
                        End While
                        If (Mid(Z, KEnd, 1) = "\") Or (Mid(Z, KEnd - 2, 3) = "*.*") Then     'If "*.*" the DIR command offers directories
                            K = 1
                        Else
                            If InStr(Z, "TreeSize Export.Txt", CompareMethod.Text) > 0 Then
                                K = 1
                            Else
                                ' N1 walks back to the last backslash of the name part:
                                ' C:\Pics\a.jpg gives ZRoot C:\Pics\ and ZShort a.jpg.
                                Dim N1 As Integer = KEnd - 1
                                While (Mid(Z, N1, 1) <> "\") And N1 > 1
                                    N1 -= 1
                                End While
                                Dim N2 As Integer = N1 - 1
                                While (Mid(Z, N2, 1) <> "\") And N2 > 1
                                    N2 -= 1
                                End While
                                ZShort = Mid(Z, N1 + 1, KEnd - N1)
                                ZRoot = Mid(Z, 1, N1)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub FileNameRepair(ByVal FileRepair, ByVal FileLast)
        ' Finds the first two backslashes and keeps the five characters before the second in
        ' TestString. It then joins the start of FileLast to the part of FileRepair from where
        ' FileLast occurs. Both parameters are ByVal, so the result exists only in the input box,
        ' whose reply goes to X.
        K1 = InStr(1, FileRepair, "\", CompareMethod.Text)
        K2 = InStr(K1 + 1, FileRepair, "\", CompareMethod.Text)
        TestString = Mid(FileRepair, K2 - 5, 5)
        iPosit = InStr(FileRepair, FileLast, CompareMethod.Text)
        FileRepair = Mid(FileLast, 1, K2 - 6) & Mid(FileRepair, iPosit)
        X = InputBox(FileRepair)
    End Sub

    Public Sub FileRead(ByVal iFile)

        ' The parameter shadows the form's iFile; the path comes from the 1-based FileString list.
        CurFile = FileString(iFile)
        Try            'Try to open the jpg file
            ' Binary mode lets FileGet read single bytes at a 1-based position. A failed open
            ' leaves ErrorMsg set, and SlideDisplay checks it before parsing.
            FileOpen(1, CurFile, OpenMode.Binary, OpenAccess.Read)
        Catch ex As Exception   'If cannot open, pop up message
            Z = MsgBox("Error Exception", , ex)
            ErrorMsg = "Error opening " & CurFile
            Exit Sub
        End Try

        II = 0                           'Input an array of fileread
        ' Each byte is stored in B1 at its own file position, so buffer index and file offset stay
        ' equal; every section reader relies on this.
        While (Not EOF(1)) And (II < nRead - 4)  '4 is a margin of safety
            II = II + 1                  'Pointer to input data in the array
            FileGet(1, B1(II), II)
            ' A 255 byte starts a marker; repeated 255 fill bytes are consumed, and the byte after
            ' them selects the section reader.
            If B1(II) = 255 Then        'Success, found beginning of a section
                II += 1                 'Point to the character after FF
                FileGet(1, B1(II), II)
                Do While (B1(II) = 255) And (II < (nRead - 3))
                    II += 1
                    FileGet(1, B1(II), II)
                Loop
                ' Each section reader records the position of the FF and may read ahead. The loop
                ' then continues from II, so bytes inside a section are also scanned for further
                ' markers.
                If B1(II) = 225 Then    'App1
                    InputFFE1()
                ElseIf B1(II) = 237 Then    'FFED
                    InputFFED()
                ElseIf B1(II) = 192 Then    'FFC0
                    ' Only the first FFC0 found sets the frame size.
                    If PositFFC0 = 0 Then
                        InputFFC0()
                    End If
                End If
            End If
            ' Reading stops early only when all four sections have been located, and nRead is then
            ' set to the stopping point. Otherwise reading runs to EOF or the buffer limit.
            If (PositFFE1 > 0) And (PositIPTC > 0) And (PositCaptXMP > 0) And (PositFFC0 > 0) Then
                nRead = II
                Exit While
            End If
        End While
        ' Fewer than 20 bytes counts as an empty file and sets ErrorMsg, so SlideDisplay reports
        ' the file instead of parsing it.
        If II < 20 Then
            FileClose(1)
            ErrorMsg = "Empty file " & CurFile
        End If
        FileClose(1)
    End Sub

    Public Sub FileSelectRun(ByRef FileNumber, ByRef RunFileName)

        ' Shows a file dialog filtered by FilePrompt and ends the program if no name comes back.
        ' Otherwise the chosen file is left open for input as file number 5, and its name is
        ' returned through RunFileName.
        RunFileName = ""
        OpenFileDialog1.Filter = FilePrompt

        'Next command generates the file selection dialog box
        OpenFileDialog1.ShowDialog()                 'Active Dialog Box
        RunFileName = OpenFileDialog1.FileName()     'Selected file name

        'End if "cancel" was clicked
        If RunFileName = "OpenFileDialog1" Or RunFileName = "" Then
            End
        End If

        FileOpen(5, RunFileName, OpenMode.Input)
    End Sub

    Public Sub IndexRead(ByVal KK)
        ' Decodes one 12-byte directory entry at KK into slot iTag. The caller must first set iTag
        ' and PositIndex(iTag) to this entry, because the format is read through PositIndex(iTag),
        ' not KK.
        For iByte = 1 To 12    'Read Tag Index Data
            BTagIndex(iTag, iByte) = B1(KK - 1 + iByte)
        Next iByte
        Bytes2Num(Order, KK, TagCode(iTag))  'Record tag code
        Bytes2Num(Order, PositIndex(iTag) + 2, Format(iTag))      'Data Format

        ' Maps the TIFF field type to bytes per component. An unknown type adds to nError and gets
        ' size 0, which makes its value count as inline below.
        Select Case Format(iTag)
            Case 1
                BTagMult(iTag) = 1      'File Byte
            Case 2
                BTagMult(iTag) = 1      'ASCII
            Case 3
                BTagMult(iTag) = 2      'SHORT
            Case 4
                BTagMult(iTag) = 4      'LONG
            Case 5
                BTagMult(iTag) = 8      'RATIONAL
            Case 6
                BTagMult(iTag) = 1      'UND
            Case 7
                BTagMult(iTag) = 1      'Unspecified
            Case 8
                BTagMult(iTag) = 2      'SSHOR
            Case 9
                BTagMult(iTag) = 4      'SLONG
            Case 10
                BTagMult(iTag) = 8      'SRATIONAL
            Case 11
                BTagMult(iTag) = 4      'FLOAT
            Case 12
                BTagMult(iTag) = 8      'DOUBLE
            Case Else
                BTagMult(iTag) = 0
                nError += 1
        End Select

        Bytes4Num(Order, KK + 4, Count)
        If Count > 4000 Then       'Guards against treating an XMP
            Count = 0       'error as a really long array.
            OffsetTag(iTag) = 0
            nTagEntries(iTag) = 0
            Exit Sub   'Extremely long array > largest TIFF
        End If            'or FFE1 data
        ' Value size in bytes: type 2 with count 20 gives 20, and type 3 with count 1 gives 2.
        nTagEntries(iTag) = BTagMult(iTag) * Count       'Record number of entries

        ' Values over 4 bytes, and the Exif directory pointer whatever its size, store an offset
        ' from the TIFF header start: offset 26 with PositTIFF 13 puts the value at 39.
        If nTagEntries(iTag) > 4 Or TagCode(iTag) = 34665 Then 'Tag behaves as a pointer
            Bytes4Num(Order, KK + 8, OffsetTag(iTag))
            ' If the value would end past the APP1 segment the offset is dropped, which leaves
            ' PositTag at the TIFF header start.
            If PositFFE1End < CLng(PositTIFF) + OffsetTag(iTag) + nTagEntries(iTag) Then
                Debug.Print(CurFileShort & "  Tag " & Str(TagCode(iTag)) & " beyond end of FFE1")
                OffsetTag(iTag) = 0         'Tag offset beyond end of FFE1; ignore.
            End If
            PositTag(iTag) = PositTIFF + OffsetTag(iTag)    'Record position of tag
        Else                                    'Tag data contained in index
            PositTag(iTag) = PositIndex(iTag) + 8     ' = 6 + 2
            nTagEntries(iTag) = 4                   'Forces short tag entries to 4.
        End If
    End Sub

    Public Sub Initialize()
        ' Clears per-file positions, tag slots 1 to 256 and captions before FileRead, so a zero in
        ' the readers' checks means not found in this file. Slot 0 is not touched.
        II = 1UI
        ErrorCode = 0
        PositTagFirst = 0US
        PositTagLast = 0US
        PositTagLastEnd = 0US
        PositIndexLast = 0US
        PositIFDHead = 0US
        PositIndexEnd = 0US
        PositTIFF = 0US
        PositFFE1 = 0US
        PositFFE1End = 0UI
        PositFFE1Last = 0UI
        PositFFC0 = 0US
        PositXMP = 0
        PositCaptXMP = 0
        Posit010E = 0US
        PositIPTC = 0
        PositDateTime = 0US
        PositCaptionOldIndex = 0US
        PositIndicesStart = 0US
        OffsetPositFFE1 = 0
        OffsetXMP = 0UI
        OffsetIPTC = 0UI
        OffsetIFD = 0UI
        Offset = 0UI
        iPositDateEnd = 0US
        iTag8769 = 0US
        iTag9C9B = 0US
        iTag00FE = 0US
        iTag0100 = 0US
        iTag0101 = 0US
        iTag010E = 0US
        iTag011A = 0US
        iTag011B = 0US
        iTag0131 = 0US
        iTag0132 = 0US
        iTag9003 = 0US
        nTagShort = 0US
        nTagOld = 0US
        nTagTotal = 0US
        nTag8769 = 0US
        nError = 0US
        nHoriz = 0US
        nVert = 0US
        nOrient = 0US
        SizeHoriz = 0S
        SizeVert = 0S
        ShiftHoriz = 0S
        ShiftVert = 0S
        Aspect = 0.0!
        ScaleFactor = 1.0!
        For K = 1 To 256
            PositTag(K) = 0US
            PositIndex(K) = 0US
            OffsetTag(K) = 0
            Format(K) = 0UI
            nTagEntries(K) = 0
            TagCode(K) = 0
        Next K
        TitleString = ""
        CaptXMP = ""
        CaptIPTC = ""
        CaptionString = ""
        ErrorMsg = ""
    End Sub

    Public Sub Input8769()
        While ErrorCode = 0
            ' IndexRead set the Exif pointer's PositTag to PositTIFF plus its offset, which is
            ' where this directory's entry count sits. Its entries follow every 12 bytes and are
            ' appended after the primary slots, so slot numbers continue from nTagOld + 1.
            II = PositTag(iTag8769)                'Pointer to tag 0x8769, Exif IFD
            Bytes2Num(Order, II, nTag8769)          'Number of tags in Exif IFD
            ' A count above 100 is treated as bad and cut to 1.
            If nTag8769 > 100 Then nTag8769 = 1    'Very few tags/Exif IFD
            nTagTotal = nTagOld + nTag8769         'Total tags in II primary IFD
            II += 2
            For iTag = nTagOld + 1 To nTagTotal
                PositIndex(iTag) = II
                Bytes2Num(Order, II, TagCode(iTag))   'Record tag code
                IndexRead(II)                       'Read, record index data
                TagIdentify()
                II += 12  'Point to next index entry
                ' An entry ending within 12 bytes of the segment end drops the Exif count, so
                ' nTagTotal falls back to the primary directory; slots already identified stay
                ' set.
                If II > PositFFE1End - 12 Then
                    nTag8769 = 0  'Invalidate offsets caused by incorrect tag count
                    nTagTotal = nTagOld
                    Exit Sub
                End If
            Next iTag
            ' The While runs at most one pass; a nonzero ErrorCode skips it entirely.
            Exit While
        End While
    End Sub

    Public Sub InputFFE1()
        ' Only the first APP1 segment carrying a TIFF header is taken as Exif, and PositFFE1 is
        ' the position of its FF byte.
        If PositFFE1 = 0 Then           'First instance of 2 byte marker
            PositFFE1 = II - 1      'FFE1 Section found; record beginning
            ' Reads the two length bytes, then positions PositFFE1 + 1 to + 13: the marker, the
            ' length, a six-byte identifier and the four-byte TIFF header at + 10.
            For K = 1 To 2                'Input FFE1 header
                II += 1
                FileGet(1, B1(II), II)
            Next K
            For II = PositFFE1 + 1 To PositFFE1 + 13
                FileGet(1, B1(II), II)
            Next II

            '====================================

            II = PositFFE1           'Verify existence of TIFF header
            ' II is back at PositFFE1, so FileRead resumes just after the FF and reads the segment
            ' body byte by byte.
            Order = 0
            If (((B1(II + 10) = 73) And (B1(II + 11) = 73)) And _
                ((B1(II + 12) = 42) And (B1(II + 13) = 0))) _
                Or II > nRead - 4 Then
                '49 49 is "II" in ASCII (Intel order); hex 2A = 42.
                'nRead - 4 is margin of safety
                Order = 2
                PositTIFF = II + 10      'PositTIFF = beginning of the TIFF section in FFE1
                ' JPEG segment lengths are big-endian, so Order 1 is passed whatever the TIFF
                ' order is. The length counts its own two bytes, so PositFFE1End is the first
                ' position after the segment: FF at 3 with length 4096 gives 4101, and PositTIFF
                ' 13.
                Bytes2Num(1, PositFFE1 + 2, OffsetPositFFE1)
                PositFFE1End = PositFFE1 + 2 + OffsetPositFFE1
            ElseIf (((B1(II + 10) = 77) And (B1(II + 11) = 77)) And _
                (B1(II + 12) = 0) And (B1(II + 13) = 42)) _
                Or II > nRead - 4 Then
                'MM corresponds to 4D 4D (Motorola Order); hex 2A = 42
                Order = 1
                PositTIFF = II + 10      'PositTIFF = beginning of the TIFF section in FFE1
                Bytes2Num(1, PositFFE1 + 2, OffsetPositFFE1)
                PositFFE1End = PositFFE1 + 2 + OffsetPositFFE1
            Else
                ' A segment without the header is forgotten, so a later APP1 can still be taken as
                ' Exif.
                PositFFE1 = 0
                PositTIFF = 0
            End If
            '================================================

        ElseIf (PositXMP = 0) And (II >= PositFFE1End) Then 'Second instance of 2 byte marker
            ' A further APP1 starting at or after PositFFE1End is tried as XMP, and only while no
            ' XMP section has been accepted.
            InputXMP()
        End If
    End Sub

    Public Sub InputXMP()
        ' PositXMP is the FF position. The big-endian length after the marker goes to OffsetXMP,
        ' and the bytes after it are compared with InsertXMP(1) one at a time, stopping at the
        ' first mismatch.
        PositXMP = II - 1                    'Record beginning of XMP section
        For K = 1 To 2                     'Skip marker header
            II += 1
            FileGet(1, B1(II), II)
        Next K
        Bytes2Num(1, II - 1, OffsetXMP)       'Number of bytes in XMP section
        K = 1                              'Verify that the section is an Adobe XMP block
        FileGet(1, B1(II + K), II + K)
        While K <= Len(InsertXMP(1)) And II + K < nRead
            If B1(II + K) = Asc(Mid(InsertXMP(1), K, 1)) Then
                K += 1
                FileGet(1, B1(II + K), II + K)
            Else
                Exit While
            End If
        End While
        ' InsertXMP(1) has 29 characters. Matching the first 28 leaves K at 29, which passes this
        ' test, so its final character never has to match.
        If K < Len(InsertXMP(1)) Then   'The section is not the adobe XMP section
            PositXMP = 0    'If not XMP, suppress this section.
            OffsetXMP = 0
        End If
    End Sub

    Public Sub InputFFC0()
        PositFFC0 = II - 1
        ' Reads the seven bytes after the marker: the length, one more byte, then the big-endian
        ' height at + 5 and width at + 7.
        For K = 2 To 8
            FileGet(1, B1(PositFFC0 + K), PositFFC0 + K)
        Next K
        KK = PositFFC0 + 5
        nVert = 256 * B1(KK) + B1(KK + 1)
        KK = PositFFC0 + 7
        nHoriz = 256 * B1(KK) + B1(KK + 1)
        ' Height over width: 3000 high by 4000 wide gives 0.75. Sizes of 16384 or more, or ratios
        ' outside 0.1 to 5, give 0, which SlideDisplay replaces with 0.5625.
        If nHoriz < 16384 And nVert < 16384 Then
            Aspect = nVert / nHoriz
        Else
            Aspect = 0
        End If
        If Aspect > 5 Or Aspect < 0.1 Then
            Aspect = 0
        End If
    End Sub

    Public Sub InputFFED()
        ' PositIPTC is the FF position and OffsetIPTC the big-endian segment length; a segment
        ' that would run past nRead is dropped.
        PositIPTC = II - 1
        For K = 1 To 2
            II += 1
            FileGet(1, B1(II), II)
        Next K
        Bytes2Num(1, II - 1, OffsetIPTC)
        If PositIPTC > (nRead - OffsetIPTC) Then
            PositIPTC = 0
            OffsetIPTC = 0
        Else
            ' The four bytes at PositIPTC + 18 to + 21 fall where the 8BIM part of InsertIPTC(1)
            ' lies. They are read into BB rather than B1, and the segment is dropped unless they
            ' equal the fixed values.
            For K = 1 To 4
                FileGet(1, BB(K), PositIPTC + K + 17)
            Next K
            If BB(1) = 56 And BB(2) = 66 And BB(3) = 73 And BB(4) = 77 Then
            Else
                PositIPTC = 0
                OffsetIPTC = 0
            End If
        End If
    End Sub

    Public Sub InputTitle()
        TitleString = ""
        ' Copies the 0x010E value byte by byte and drops zero bytes; an inline value is read as
        ' the 4 bytes IndexRead forced.
        If nTagEntries(iTag010E) > UBound(CaptByte) Then ReDim CaptByte(nTagEntries(iTag010E))
        For K = 1 To nTagEntries(iTag010E)
            CaptByte(K) = B1(PositTag(iTag010E) + K - 1)
            If CaptByte(K) <> 0 Then
                TitleString &= Chr(CaptByte(K))
            End If
        Next K
        nTitle = Len(TitleString)
        Posit010E = PositTag(iTag010E)
    End Sub

    Public Sub InsertsCreate()
        ' InsertIPTC(1) is 24 characters, the count CaptionInputIPTC compares. InsertXMP(1) is
        ' matched by InputXMP and InsertXMP(0) by CaptionInputXMP.
        InsertIPTC(1) = "Photoshop 3.0" & Chr(0) & "8BIM" & Chr(4) & Chr(4) & Chr(0) & Chr(0) & Chr(0) & Chr(0)
        InsertIPTC(2) = ""
        InsertIPTC(3) = "8BIM" & Chr(4) & "%" & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(16) & "o" & Chr(193) & "H/" & Chr(212) & Chr(169) & "@" & Chr(221) & Chr(146) & Chr(234) & Chr(202) & Chr(147) & Chr(177) & Chr(24) & " "
        InsertXMP(1) = "http://ns.adobe.com/xap/1.0/."

        InsertXMP(2) = "<?xpacket begin=" & Chr(34) & "..." & Chr(34) & " id=" & Chr(34) & "W5M0MpCehiHzreSzNTczkc9d" & Chr(34) & "?><x:xmpmeta xmlns:x=" & Chr(34) & "adobe:ns:meta/" & Chr(34) & "><rdf:RDF xmlns:rdf='" & Chr(34) & "http://www.w3.org/1999/02/22-rdf-syntax-ns#" & Chr(34) & ">"
        InsertXMP(3) = "<dc:description>.    <rdf:Alt>.     <rdf:li xml:lang=" & Chr(34) & "x-default" & Chr(34) & ">"
        InsertXMP(4) = "</rdf:li>. </rdf:Alt>.   </dc:description>.  </rdf:Description>. </rdf:RDF>.</x:xmpmeta>" & Chr(10)
        InsertXMP(5) = "                                                                            "
        InsertXMP(6) = "<?xpacket end=" & Chr(34) & "w" & Chr(34) & "?>"
        InsertXMP(0) = "<rdf:li xml:lang=" & Chr(34) & "x-default" & Chr(34) & ">"
    End Sub

    Public Sub OrientationFind()
        ' Takes a single byte at a fixed distance from the tag's PositTag: 11 in big-endian files
        ' and 8 in little-endian ones. nOrient stays 0 when the tag is absent.
        If iTag0112 > 0 Then
            If Order = 1 Then
                nOrient = B1(PositTag(iTag0112) + 11)
            ElseIf Order = 2 Then
                nOrient = B1(PositTag(iTag0112) + 8)
            End If
        End If
    End Sub

    Public Sub Position()
        ' Pictures whose height over width exceeds 0.5625 are fitted to a 900-pixel height centred
        ' at x 900; wider ones are fitted to a 1600-pixel width centred at x 875. Both keep their
        ' centre at y 470 as ScaleFactor changes.
        If Aspect > 0.5625 Then
            ' Aspect 0.75 at scale 1 gives 1200 by 900 at (300, 20); at scale 1.5 it gives 1800 by
            ' 1350 at (0, -205).
            ShiftVert = 20 + 450 * (1 - ScaleFactor)
            ShiftHoriz = 900 - 450 * ScaleFactor / Aspect
            SizeHoriz = 900 * ScaleFactor / Aspect
            SizeVert = 900 * ScaleFactor
        ElseIf Aspect = 0 Then
            ' Aspect 0 leaves the previous values, but SlideDisplay replaces 0 before it calls
            ' this.
            Exit Sub

        Else
            ' The fallback 0.5625 at scale 1 gives 1600 by 900 at (75, 20). Results go into Short
            ' fields, so a size past 32767 after repeated enlarging raises an overflow, which
            ' SlideDisplay reports as a display error.
            ShiftVert = 470 - 800 * Aspect * ScaleFactor
            ShiftHoriz = 75 + 800 * (1 - ScaleFactor)
            SizeHoriz = 1600 * ScaleFactor
            SizeVert = 1600 * Aspect * ScaleFactor
        End If
    End Sub

    Public Sub SlideDisplay(iFile)
        ' The parameter shadows the form's iFile; a number past the end shows a message and
        ' displays nothing.
        If iFile > nArray Then
            MsgBox("End of File ")
            iFile = nArray
        Else
            ' Asking for the file already shown skips reading and parsing, so BtnExpand and
            ' BtnShrink only resize it using the values kept from the last read.
            If iFile <> iLast Then   'iFile not current file
                LblIFile.Text = Str(iFile)
                Initialize()
                FileRead(iFile)     'Equivalent to FileOpen() and FileGet() for an array
                ' On a read error iLast still moves to this file, so Next and Prev step on from it
                ' rather than retrying it.
                If ErrorMsg <> "" Then
                    Timer1.Enabled = False
                    If FlagAuto Then
                        BtnAuto.Text = "Resume"
                    Else
                        BtnAuto.Text = "Auto"
                    End If
                    ScaleFactor = 1.0
                    MsgBox(ErrorMsg & " " & Str(iFile))
                    iLast = iFile       'Record iLast as current file to be displayed.
                    FileClose(1)          'File already opened; must be closed to open something else.
                    Exit Sub
                End If

                Try                 'Acquire file name and date-time
                    ' The order matters: TagIndicesFFE1Read fills the slots the others use,
                    ' TitleSelect sets CaptionString before DateTimeFind reads it, and
                    ' VertHorizFind may replace the aspect taken from FFC0.
                    If PositFFE1 > 0 Then
                        TagIndicesFFE1Read()
                        TitleSelect()
                        DateTimeFind()
                        VertHorizFind()
                        OrientationFind()
                    Else        'No file app1 data
                        TitleNew()
                    End If

                    CurFileShort = CurFile
                    ' Cuts the path at .JPG and keeps the last two folders plus the name:
                    ' C:\Pics\2001\Trip\img.jpg becomes 2001\Trip\img.
                    iPosit = InStr(UCase(CurFileShort), ".JPG", CompareMethod.Text)
                    CurFileShort = Mid(CurFileShort, 1, iPosit - 1)
                    K = Len(CurFileShort)
                    While (Mid(CurFileShort, K, 1) <> "\") And K > 2
                        K -= 1
                    End While
                    J = K - 1
                    While (Mid(CurFileShort, J, 1) <> "\") And J > 2
                        J -= 1
                    End While
                    J -= 1
                    While (Mid(CurFileShort, J, 1) <> "\") And J > 2
                        J -= 1
                    End While
                    CurFileShort = Mid(CurFileShort, J + 1)
                    ' If the title appears after the first character, the text from it onward is
                    ' dropped so the title is not shown twice. An empty title matches at 1 and
                    ' changes nothing.
                    iPosit = InStr(CurFileShort, TitleString, CompareMethod.Text)
                    If iPosit > 1 Then
                        CurFileShort = Mid(CurFileShort, 1, iPosit - 1)
                    End If
                    ' Appends the year and month, the first seven characters of an Exif date, then
                    ' keeps at most the last 95 characters.
                    CurFileShort = CurFileShort & "    " & Mid(PhotoDateTime, 1, 7)
                    While Len(CurFileShort) > 95
                        CurFileShort = Mid(CurFileShort, 2)
                    End While
                Catch erx As Exception      'If not read, pop an error message
                    Timer1.Enabled = False
                    ScaleFactor = 1.0
                    MsgBox("Error in caption " & CurFile & " " & Str(iFile))
                    iLast = iFile       'Record iLast as current file to be displayed.
                    FileClose(1)        'File already opened; must be closed to open something else.
                    Exit Sub
                End Try
            End If

            Try
                ' The box stays hidden until Load succeeds, so a failed load leaves it hidden.
                PictureBox1.Visible = False       'Initially invisible; appear & load successfully
                PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
                If Aspect > 0.0 Then
                    Call Position()
                    PictureBox1.Location = New Point(ShiftHoriz, ShiftVert)
                    PictureBox1.ClientSize = New Size(SizeHoriz, SizeVert)
                Else
                    ' An aspect of 0 is replaced by 0.5625, which Position's wide branch turns
                    ' into a 1600 by 900 box.
                    Aspect = 0.5625
                    Call Position()
                    PictureBox1.Location = New Point(ShiftHoriz, ShiftVert)
                    PictureBox1.ClientSize = New Size(SizeHoriz, SizeVert)
                End If

                PictureBox1.ImageLocation = CurFile.Replace("\", IO.Path.DirectorySeparatorChar)
                TxtFile.Text = CurFileShort
                TxtTitle.Text = TitleString
                TxtFile.Visible = True
                TxtTitle.Visible = True
                ' Load reads ImageLocation synchronously, so an unreadable image throws here and
                ' reaches the handler below.
                PictureBox1.Load()
                PictureBox1.Visible = True

                iLast = iFile       'Record iLast as current file to be displayed.

                BtnRestart.Visible = True
                BtnNext.Visible = True
                BtnPrev.Visible = True
                BtnEnd.Visible = True
                BtnAuto.Visible = True
                BtnExpand.Visible = True
                BtnShrink.Visible = True
                BtnEnd.Text = "Stop"
                ' Resetting nTry re-arms BtnEnd's two-press exit.
                nTry = 0

            Catch exx As Exception      'If not displayed, pop an error message
                ScaleFactor = 1.0
                Timer1.Enabled = False
                MsgBox("Error Displaying " & CurFile & " " & Str(iFile))
                iLast = iFile       'Record iLast as current file to be displayed.
                FileClose(1)        'File already opened; must be closed to open something else.
                Exit Sub
            End Try
        End If
    End Sub

    Public Sub Startup()
        'Select the slide directory and load its file list.
        Timer1.Enabled = False
        ' Clears auto mode and zoom before a folder is loaded; this runs when the form loads and
        ' from BtnRestart.
        FlagAuto = False
        ScaleFactor = 1.0
        FolderBrowserDialog1.Description = "Slide File Directory"
        Dim result As DialogResult
        result = FolderBrowserDialog1.ShowDialog
        ' Cancelling the folder dialog ends the program; otherwise a trailing backslash is added
        ' to the chosen path.
        If result = Windows.Forms.DialogResult.Cancel Then
            End
        Else
            CurDirectory = FolderBrowserDialog1.SelectedPath & "\"
        End If
        ChDir(CurDirectory)
        ' The whole tree is listed before anything is shown, and then file 1 is displayed.
        DirectoryLoad(CurDirectory)
        BtnPrev.Visible = False
        BtnSeek.Visible = True
        BtnNext.Visible = True
        BtnAuto.Visible = True
        BtnEnd.Visible = True
        BtnAuto.Text = "Auto"
        BtnEnd.Text = "Stop"
        BtnExpand.Visible = True
        BtnShrink.Visible = True
        BtnSeek.Visible = True
        LblIFile.Visible = True
        BtnUp.Visible = False
        BtnDown.Visible = False
        BtnLeft.Visible = False
        BtnRight.Visible = False
        iFile = 1
        SlideDisplay(iFile)
    End Sub

    Public Sub TagIdentify()
        ' Records the slot of each tag of interest; if a code occurs twice, the later slot wins.
        ' 270 is the image description used as a title, 256 and 257 are the image width and
        ' height, 274 is the orientation, and 0x8769 points to the Exif directory.
        If TagCode(iTag) = 270 Then
            iTag010E = iTag
            nTitleOld = nTagEntries(iTag)

        ElseIf TagCode(iTag) = &HE01 And Order = 1 Then
            iTag010E = iTag

        ElseIf TagCode(iTag) = 254 Then        '0x00FE Image type?

            iTag00FE = iTag

        ElseIf TagCode(iTag) = 256 Then        '0x0100

            iTag0100 = iTag

        ElseIf TagCode(iTag) = 257 Then        '0x0101

            iTag0101 = iTag

        ElseIf TagCode(iTag) = 274 Then  ' Orientation code 

            iTag0112 = iTag

        ElseIf TagCode(iTag) = &H9C9B Then

            iTag9C9B = iTag
            PositCaptionOldIndex = PositIndex(iTag)
            ' The value uses two bytes per character, so the character count is half its byte
            ' size.
            nCaptionOld = nTagEntries(iTag) / 2

        ElseIf TagCode(iTag) = &H132 Then

            iTag0132 = iTag

        ElseIf TagCode(iTag) = &H9003 Then

            iTag9003 = iTag

        ElseIf TagCode(iTag) = &H8769 Then 'Displacement to Exif IFD

            iTag8769 = iTag    '=34665

        End If
    End Sub

    Public Sub TagIndicesFFE1Read()

        II = PositTIFF                           'Position at beginning of TIFF section

        ' The 4-byte value at TIFF start + 4 is the offset of the primary directory, which holds a
        ' 2-byte entry count followed by 12-byte entries. PositTIFF 13 with offset 8 puts the
        ' count at 21 and the first entry at 23.
        Bytes4Num(Order, PositTIFF + 4, OffsetIFD)       'Displacement to Primary IFD
        PositIFDHead = PositTIFF + OffsetIFD         '= Address beginning of Primary IFD
        Bytes2Num(Order, PositIFDHead, nTagOld)  'nTagOld & nTagTotal same for now; nTagOld first IFD
        PositIndicesStart = PositIFDHead + 2     'Records number of bytes in header & index
        II = PositIndicesStart                   'Begin reading Primary IFD tag data
        PositTagLast = 0
        ' PositTagFirst starts at the segment end, or at 0xFFFF when that end lies past the buffer
        ' or does not fit. It is then lowered to the earliest out-of-line value found.
        If PositFFE1End > nRead Then             'Record displacement to first data item
            PositTagFirst = &HFFFF               'First data item is beyond EOF
        ElseIf PositFFE1End < (&HFFFF) Then
            PositTagFirst = PositFFE1End
        Else
            PositTagFirst = &HFFFF
        End If
        PositIndexLast = PositIndicesStart      'Initialize PositIndexLast'
        For iTag = 1 To nTagOld
            PositIndex(iTag) = PositIFDHead + 2 + (iTag - 1) * 12   'Record beginning of current index
            IndexRead(II)                        'Read & record Index data
            TagIdentify()
            ' Tracks the entry whose value lies furthest into the segment, skipping the Exif
            ' pointer, and records where that value ends.
            If PositTag(iTag) > PositTagLast And iTag <> iTag8769 Then
                PositTagLast = PositTag(iTag)    'Tag position #8769 forward
                PositIndexLast = PositIndex(iTag)    'invalid; reverse from FFE1
                PositTagLastEnd = PositTagLast + nTagEntries(iTag) 'End position of last tag data
                iTagLast = iTag                     'Record iTag of PositTagLast
            End If
            If (PositTag(iTag) < PositTagFirst) And (PositTag(iTag) > PositFFE1) _
                And (nTagEntries(iTag) > 4) Then  'Find first data position
                PositTagFirst = PositTag(iTag)    'Data of tags of more than 4 bytes
            End If
            If nTagEntries(iTag) < 5 Then
                nTagShort += 1                   'nTagShort = # of tags of < 5 options
            End If
            II += 12                                'Point to next Index
            ' An entry starting past the segment end sets ErrorCode 7 and returns, so the closing
            ' steps and Input8769 are skipped.
            If II > PositFFE1End Then
                iTagError = iTag
                ErrorCode = 7
            End If
            If ErrorCode > 0 Then
                Exit Sub
            End If
        Next
        PositIndexEnd = II                  'Records how far header for FFE1 compressed
        ' With no out-of-line values, both markers are placed 4 bytes past the entries, the size
        ' of the next-directory offset that follows them.
        If PositTagFirst = PositFFE1End Then    'No data (only TIFF & marker data)
            PositTagFirst = PositIndexEnd + 4   'Point to end of header
            PositTagLastEnd = PositTagFirst     'No data either term precedes or follows.

        ElseIf nTagShort = nTagOld Then         'Last tagged data entry < 4 bytes
            PositTagLastEnd = PositIndexEnd + 4   '= 6 +1+1
            'Data stored in the FFE1 header (6 bytes) following position 0
        End If
        ' Value data ending past the segment sets ErrorCode 6 and skips the Exif directory.
        ' Otherwise Input8769 appends its entries when the pointer was found.
        If PositTagLastEnd > PositFFE1End Then 'Tagged data beyond end of FFE1
            ErrorCode = 6
        Else
            If iTag8769 > 0 Then Input8769()   'Displacement to Exif IFD
        End If

    End Sub

    Public Sub TitleNew()
        ' For any other path the title is the file name between the last backslash and .JPG:
        ' C:\Pics\Beach.JPG gives Beach.
        If InStr(UCase(CurFile), "0000.JPG", CompareMethod.Text) > 0 Then
            TitleString = ".   . "  'displayed when 0000.jpg active
        Else
            K = Len(CurFile)
            While (Mid(CurFile, K, 1) <> "\") And K > 0
                K -= 1
            End While
            TitleString = Mid(CurFile, K + 1)
            K = InStr(UCase(TitleString), ".JPG", CompareMethod.Text)
            TitleString = Mid(TitleString, 1, K - 1)
        End If
        nTitle = Len(TitleString)
    End Sub

    Public Sub TitleSelect()                'Selects appropriate title if it exists; if not,
        'Assigns FileName (without extension & path) as title
        If iTag9C9B > 0 Then
            Call CaptionInput()
            TitleString = CaptionString
        ElseIf iTag010E > 0 Then
            Call InputTitle()
        ElseIf PositXMP > 0 Then
            Call CaptionInputXMP()
            TitleString = CaptXMP
        ElseIf PositIPTC > 0 Then
            Call CaptionInputIPTC()
            TitleString = CaptIPTC
        Else
            Call TitleNew()
        End If
        ' Trailing spaces are trimmed, so the placeholder .   . becomes .   . without its last
        ' space. An empty result, a result of one character, or the one fixed text tested below
        ' falls back to the file name.
        K = Len(TitleString)                'Remove all tail spaces
        If K > 1 Then
            While Mid(TitleString, K, 1) = " " And K > 1
                K -= 1
            End While
            TitleString = Mid(TitleString, 1, K)
        End If
        If TitleString = "OLYMPUS DIGITAL CAMERA" Then
            TitleNew()
        ElseIf TitleString = "" Or K = 1 Then
            TitleNew()
        End If

    End Sub

    Public Sub VertHorizFind()
        ' When width and height tags exist and no 0x00FE tag does, their values replace the
        ' frame-size aspect. Each value is read 10 bytes past PositTag in big-endian files and 8
        ' bytes past it in little-endian ones.
        If iTag0100 > 0 And (iTag0101 > 0) And iTag00FE = 0 Then
            If Order = 1 Then
                Bytes2Num(Order, PositTag(iTag0100) + 10, nHoriz)
                Bytes2Num(Order, PositTag(iTag0101) + 10, nVert)
            ElseIf Order = 2 Then
                Bytes2Num(Order, PositTag(iTag0100) + 8, nHoriz)
                Bytes2Num(Order, PositTag(iTag0101) + 8, nVert)
            End If
            Aspect = nVert / nHoriz

        ElseIf iTag011A > 0 And iTag011B > 0 Then
            ' This branch scales the current aspect by vertical over horizontal resolution.
            Bytes4Num(Order, PositTag(iTag011A) + 8, ResHoriz)
            Bytes4Num(Order, PositTag(iTag011B) + 8, ResVert)
            Aspect = Aspect * ResVert / ResHoriz
        End If
    End Sub

    Public Sub ConvertMonth(ByVal Y As String, ByRef Month As String)

        ' Maps a two-digit month to its name with a trailing space; 00 gives an empty string and
        ' any other input a dot followed by spaces.
        Select Case Y
            Case "00"
                Month = ""
            Case "01"
                Month = "January "
            Case "02"
                Month = "February "
            Case "03"
                Month = "March "
            Case "04"
                Month = "April "
            Case "05"
                Month = "May "
            Case "06"
                Month = "June "
            Case "07"
                Month = "July "
            Case "08"
                Month = "August "
            Case "09"
                Month = "September "
            Case "10"
                Month = "October "
            Case "11"
                Month = "November "
            Case "12"
                Month = "December "
            Case Else
                Month = ".    "
        End Select
    End Sub

    Public Sub Bytes2Num(Order As UInt32, KK As UInt32, ByRef D As UInt16)

        'Byte number corresponding to TIFF beginning minus to be added to tag Offset

        If Order = 1 Then       'If Order = 1 Then Motorola; if Order = 2 then Intel
            ' Order 1 reads big-endian and any other value little-endian: bytes 12 34 hex give
            ' 4660 with Order 1 and 13330 otherwise.
            D = 256 * B1(KK) + B1(KK + 1)   'B1(KK) most significant 
        Else
            D = 256 * B1(KK + 1) + B1(KK)
        End If

    End Sub

    Public Sub Bytes4Num(Order As UInt32, KK As UInt32, ByRef D As UInt32)

        If Order = 1 Then       'If Order = 1 Then Motorola; if Order = 2 then Intel
            ' The same rule over four bytes: 00 00 00 08 gives 8 with Order 1 and 134217728
            ' otherwise.
            D = B1(KK + 3) + 256 * B1(KK + 2) + 256 ^ 2 * B1(KK + 1) + 256 ^ 3 * B1(KK)
        Else
            D = B1(KK) + 256 * B1(KK + 1) + 256 ^ 2 * B1(KK + 2) + 256 ^ 3 * B1(KK + 3)
        End If

    End Sub

    Public Sub NumBytes2(Order As UInt32, D As UInt16, ByRef BB() As Byte)
        Dim D1Block, D2 As UInt16      'Partitioned counts
        ' Reverses Bytes2Num: splits D into high and low bytes and writes them to BB(1) and BB(2)
        ' in the requested order, so 4660 gives 18 then 52 for Order 1.
        D1Block = Int(D / 256)
        D2 = D - D1Block * 256
        If Order = 1 Then
            BB(1) = D1Block
            BB(2) = D2
        Else
            BB(1) = D2
            BB(2) = D1Block
        End If
    End Sub

    Public Sub NumBytes4(Order As UInt32, D As UInt32, ByRef BB() As Byte)
        'Decomposes the TIFF pointer used in extending the FFE1 field for the addition
        ' of a new section for iFile caption
        Dim D1Block, D23Block, D3Block, D4Block As UInt32      'Cascadingly divided
        ' Peels bytes off from the most significant down, so 16909060 gives 1, 2, 3, 4. Order 1
        ' writes them in that order to BB(1) to BB(4), any other order reversed. D is ByVal, so
        ' the caller's value is unchanged.
        D1Block = Int(D / 256 ^ 3)
        D = D - D1Block * 256 ^ 3       'Remaining value after first division
        D23Block = Int(D / 256 ^ 2)
        D = D - D23Block * 256 ^ 2
        D3Block = Int(D / 256)
        D4Block = D - D3Block * 256
        If Order = 1 Then
            BB(1) = D1Block
            BB(2) = D23Block
            BB(3) = D3Block
            BB(4) = D4Block
        Else
            BB(1) = D4Block
            BB(2) = D3Block
            BB(3) = D23Block
            BB(4) = D1Block

        End If
    End Sub

    Public Sub HexConvert(ByRef ZZ As String, ByRef D As UInt16)    'Input as hex output is Byte

        ' Converts only the first character: 0 to 9 become 0 to 9 and A to F become 10 to 15.
        ' Lowercase letters and other characters leave D unchanged.
        If Asc(ZZ) < 58 And Asc(ZZ) > 47 Then
            D = Asc(ZZ) - 48
        ElseIf Asc(ZZ) > 64 And Asc(ZZ) < 71 Then
            D = Asc(ZZ) - 55
        End If

    End Sub

    Public Sub Delay(DelaySeconds)
        Dim nowThen = Now
        Dim TimeVal = nowThen.AddSeconds(DelaySeconds)
        ' Spins on the calling thread until the time has passed without processing messages, so
        ' the form does not respond meanwhile.
        Do While Now < TimeVal
            'no content necessary
        Loop
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' ScaleFactor resets for every key that reaches this method, including keys passed on to
        ' the base class.
        ScaleFactor = 1.0
        ' Left and Right match only without modifier keys. Returning True consumes them, so a
        ' focused button does not also act on them.
        If keyData = Keys.Left Then
            FlagBack = True
            Timer1.Enabled = False
            If FlagAuto Then
                BtnAuto.Text = "Resume"
            Else
                BtnAuto.Text = "Auto"
            End If
            If iLast > 1 Then
                iFile = iLast - 1
                SlideDisplay(iFile)
            Else
                BtnPrev.Visible = False
                TxtTitle.Text = "FIRST FILE"
            End If

            Return True
        ElseIf keyData = Keys.Right Then
            If iLast < nArray Then
                iFile = iLast + 1
                Timer1.Enabled = False
                BtnAuto.Text = "Auto"
                SlideDisplay(iFile)
                ' Right during a slide show restarts the timer and shows Pause even if the show
                ' was paused, whereas Left leaves it paused under a Resume label.
                If FlagAuto Then
                    Timer1.Enabled = True
                    BtnAuto.Text = "Pause"
                End If
            Else
                BtnNext.Visible = False
                TxtTitle.Text = "LAST FILE"
            End If

            Return True

        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function

End Class
