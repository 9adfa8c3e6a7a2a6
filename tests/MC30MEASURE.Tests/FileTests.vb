Imports System.IO
Imports System.Text
Imports MC30_MEASURE

''' <summary>The table's file jobs, through frmMain's own menus.</summary>
Public Class FileTests
    ''' <summary>
    ''' The table's files are both written and read in Shift_JIS here.
    ''' </summary>
    Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("shift_jis")
    Const HEADER As String = "No.,Sensitivity,Unit,Bias,Unit,DateTime,Note"

    ''' <summary>
    ''' Writes the lines in Shift_JIS with CRLF endings, including after the last line, to a new
    ''' temp file with a unique name.
    ''' </summary>
    Shared Function NewFile(ParamArray lines() As String) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "mc30" & Guid.NewGuid().ToString("N") & ".csv")
        IO.File.WriteAllText(file, String.Join(vbCrLf, lines) & vbCrLf, SJIS)
        Return file
    End Function

    Shared Function Shown() As frmMain
        Dim fm As New frmMain
        fm.Show()
        Return fm
    End Function

    Shared Function Rows(fm As frmMain) As String()
        ' Returns one string per row with its cells joined by commas, so an empty cell shows as
        ' nothing between two commas.
        Return fm.dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray()
    End Function

    Shared Sub Drop(fm As frmMain, file As String)
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {file}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        ' Calls the protected OnDragDrop by reflection with a one-file FileDrop, which raises the
        ' form's DragDrop event.
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(fm, {e})
    End Sub

    <Fact>
    Sub NewAsksWhenUnsaved()
        Using fm As frmMain = Shown()
            fm.dgv.Rows.Add("1", "   10.23", "mV/m/s2", "12.34", "V", "2026/12/16 10:20:30", "")
            ' Editing the note cell leaves the table unsaved, so New must ask first.
            fm.dgv.Item(6, 0).Value = "メモ"
            Dim box As Func(Of String) = AnswerBox(False)
            ' Cancel keeps the row; after OK the table empties and the title changes to the
            ' new-file title.
            fm.menuFileNew.PerformClick()
            Assert.Equal("測定結果が保存されていませんがよろしいですか？", box())
            Assert.Equal(1, fm.dgv.RowCount)
            box = AnswerBox(True)
            fm.menuFileNew.PerformClick()
            Assert.Equal(0, fm.dgv.RowCount)
            Assert.EndsWith(" - 新規作成", fm.Text)
        End Using
    End Sub

    <Fact>
    Sub OpenByDialogAndDrop()
        Dim good As String = NewFile(HEADER, "1,   10.23,mV/m/s2,12.34,V,2026/12/16 10:20:30,メモ", "2,    9.87,pC/G,,,2026/12/16 10:21:00,")
        Using fm As frmMain = Shown()
            AnswerFileDialog(good)
            fm.menuFileOpen.PerformClick()
            ' Cells keep their leading spaces, and the empty bias fields of the second line stay
            ' empty.
            Assert.Equal({"1,   10.23,mV/m/s2,12.34,V,2026/12/16 10:20:30,メモ", "2,    9.87,pC/G,,,2026/12/16 10:21:00,"}, Rows(fm))
            Assert.Equal("MC-30データ転送 - " & good, fm.Text)

            ' A short line fills its first columns; a file that another program holds open can't be read.
            Dim shortLine As String = NewFile(HEADER, "1,10.23")
            ' One box is armed for both drops, so the first, successful drop must bring up no box
            ' of its own.
            Dim box As Func(Of String) = AnswerBox(True)
            Drop(fm, shortLine)
            Assert.Equal({"1,10.23,,,,,"}, Rows(fm))
            Using New FileStream(shortLine, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                ' With the file held unshared, the read fails: the result is an error box, an
                ' empty table and the new-file title.
                Drop(fm, shortLine)
            End Using
            Assert.Equal("ファイルが正しく読み込めませんでした", box())
            Assert.Equal(0, fm.dgv.RowCount)
            Assert.EndsWith(" - 新規作成", fm.Text)
        End Using
    End Sub

    <Fact>
    Sub SaveAndSaveAs()
        Dim file As String = NewFile(HEADER, "1,   10.23,mV/m/s2,12.34,V,2026/12/16 10:20:30,")
        Using fm As frmMain = Shown()
            Drop(fm, file)
            fm.dgv.Item(6, 0).Value = "センサーA, 左"
            fm.menuFileSave.PerformClick()
            ' The note's comma is written unquoted, and once CRs are removed each line ends in LF.
            ' Reloading still puts the whole note back in the last column.
            Assert.Equal(HEADER & vbLf & "1,   10.23,mV/m/s2,12.34,V,2026/12/16 10:20:30,センサーA, 左" & vbLf, IO.File.ReadAllText(file, SJIS).Replace(vbCr, ""))
            Assert.False(CBool(Field(fm, "_modify")))
            Drop(fm, file)
            Assert.Equal("センサーA, 左", fm.dgv.Item(6, 0).Value)

            Dim copy As String = file & ".copy.csv"
            AnswerFileDialog(copy)
            fm.menuFileSaveAs.PerformClick()
            ' Save As writes the same bytes under the new name and retitles the form with it.
            Assert.Equal(IO.File.ReadAllBytes(file), IO.File.ReadAllBytes(copy))
            Assert.Equal("MC-30データ転送 - " & copy, fm.Text)
        End Using
    End Sub

    ''' <summary>Whether the No. cell of a page's table row holds ink.</summary>
    Shared Function Inked(page As Image, row As Integer) As Boolean
        ' The preview draws a page at 100 dpi, one pixel a page unit.
        Dim bm As New Bitmap(page)
        ' Row r's No. cell is taken as x 35 to 75 and y 104+24r to 118+24r, so row 40 spans y 1064
        ' to 1078.
        For x As Integer = 35 To 75
            For y As Integer = 104 + row * 24 To 118 + row * 24
                If bm.GetPixel(x, y).GetBrightness() < 0.5 Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Sub PrintPages()
        Using fm As frmMain = Shown()
            For i As Integer = 1 To 81
                fm.dgv.Rows.Add(i.ToString, "10.00", "mV/G", "1.00", "V", "2026/12/16 10:20:30", "")
            Next
            Dim pages As New List(Of Printing.PreviewPageInfo())
            Dim maximum As Decimal
            OnModal(Of frmPreview)(Sub(d)
                                       maximum = d.numPage.Maximum
                                       For n As Integer = 1 To 2
                                           ' ResetPageEvent is invoked before each print, so the
                                           ' second pass must start again from page one and give
                                           ' three pages too.
                                           CType(Field(d, "ResetPageEvent"), [Delegate]).DynamicInvoke()
                                           Dim pc As New Printing.PreviewPrintController
                                           d.preview.Document.PrintController = pc
                                           d.preview.Document.Print()
                                           pages.Add(pc.GetPreviewPageInfo())
                                       Next
                                       d.Close()
                                   End Sub)
            fm.menuFilePrint.PerformClick()
            ' 81 rows fill three pages; the first reaches row 40 and the last holds a single row.
            Assert.Equal(3D, maximum)
            Assert.Equal({3, 3}, pages.Select(Function(p) p.Length))
            ' Only the second pass's pages are examined.
            Assert.True(Inked(pages(1)(0).Image, 1) AndAlso Inked(pages(1)(0).Image, 40))
            Assert.True(Inked(pages(1)(2).Image, 1))
            Assert.False(Inked(pages(1)(2).Image, 2))
        End Using
    End Sub

    <Fact>
    Sub ExitAsksWhenUnsaved()
        ' No Using here, because a confirmed exit disposes the form itself.
        Dim fm As frmMain = Shown()
        Drop(fm, NewFile(HEADER, "1,   10.23,mV/m/s2,12.34,V,2026/12/16 10:20:30,"))
        ' Loading a file leaves the table unmodified; editing the note then sets _modify.
        Assert.False(CBool(Field(fm, "_modify")))
        fm.dgv.Item(6, 0).Value = "メモ"
        Assert.True(CBool(Field(fm, "_modify")))
        Dim box As Func(Of String) = AnswerBox(False)
        fm.menuFileExit.PerformClick()
        Assert.Equal("測定結果が保存されていませんがよろしいですか？", box())
        Assert.False(fm.IsDisposed)
        box = AnswerBox(True)
        fm.menuFileExit.PerformClick()
        Assert.True(fm.IsDisposed)
    End Sub
End Class
