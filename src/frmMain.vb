' Main window for a measuring device reached over a serial port through the shared _comm object,
' which collects each measurement into the grid and mirrors the device's LCD image. Timer1 polls
' the link: each tick clears _comm.IsAck, reopens the port if needed and sends a data request, and
' _comm_OnData sends the next request after each row it adds. Grid contents move to and from
' Shift-JIS CSV files and print through a preview dialog. _filename and _modify are shared by the
' open, save, new and close paths so that unsaved rows are confirmed before they are discarded.
Imports System.IO

Public Class frmMain
    Const LINE_PER_PAGE As Integer = 40
    Const GRID_TOP As Integer = 100
    Const GRID_YSTEP = 24
    ''' <summary>
    ''' Bottom of the printed table: 100 + 41 * 24 = 1084, which leaves room for one header row plus
    ''' LINE_PER_PAGE (40) data rows.
    ''' </summary>
    Const GRID_BOTTOM As Integer = GRID_TOP + 41 * GRID_YSTEP
    Const FD_FILTER As String = "MC-30 Measure file(*.csv)|*.csv|All files(*.*)|*.*"

    Const CSV_HEADER As String = "No.,Sensitivity,Unit,Bias,Unit,DateTime,Note"

    ''' <summary>
    ''' Number of Timer1 ticks without an ack that are tolerated; the controls are disabled on the
    ''' third consecutive missed tick.
    ''' </summary>
    Const MAX_RETRY_ACK As Integer = 2


    Dim _comm As New clsCommMC30
    Dim _bmDisconnect As Bitmap

    Dim _title As String
    Dim _filename As String
    Dim _modify As Boolean


    Dim _printPages As Integer
    Dim _printPage As Integer

    ''' <summary>
    ''' Count of consecutive Timer1 ticks in which _comm.IsAck was still False; it is reset to 0
    ''' whenever an ack is seen.
    ''' </summary>
    Dim _retryAck As Integer

    Dim _call As Integer = 0
    Dim _penBtn As New Pen(Brushes.Red, 1)

    Dim _iniApp As String
    Dim _iniFactory As String

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _title = "MC-30" & Me.Text
        statusProduct.Text = "株式会社welrivo MC-30" & statusProduct.Text
        Me.Text = _title
        ' The settings file sits next to the executable with the same name and an .ini extension,
        ' while the factory settings file is a fixed name in the same folder.
        _iniApp = Path.ChangeExtension(System.Reflection.Assembly.GetExecutingAssembly().Location, "ini")
        _iniFactory = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "MC30_Factory.ini")

        'iniファイル読み込みCOMポート
        Try
            ' If the stored port name cannot be applied, the exception is swallowed and the port
            ' name already held by _comm stays.
            _comm.PortName = clsIniFile.GetString("Setup", "Port", "COM1", _iniApp)
        Catch ex As Exception
            '無視
        End Try

        'iniファイルCUIロックが読み込み
        menuSetupLinkCUI.Checked = If(clsIniFile.GetInt("Current", "menuSetupLinkCUI", 1, _iniApp) = 1, True, False)
        ' The menu check state is the single source for UnlockCui; a missing ini key defaults to
        ' 1, so it starts checked.
        _comm.UnlockCui = menuSetupLinkCUI.Checked


        AddHandler _comm.OnData, AddressOf _comm_OnData
        AddHandler _comm.OnLcd, AddressOf _comm_OnLcd

        ' Placeholder image shown in picLcd while there is no connection; _comm_OnData recognises
        ' it by reference to know an LCD refresh is still needed.
        _bmDisconnect = New Bitmap(clsCommMC30.BMW, clsCommMC30.BMH)
        _penBtn.DashStyle = Drawing2D.DashStyle.Dot

        Using gr As Graphics = Graphics.FromImage(_bmDisconnect)
            gr.Clear(Color.Gray)
            Dim st As New StringFormat()
            st.Alignment = StringAlignment.Center
            st.LineAlignment = StringAlignment.Center

            gr.DrawString("Disconnection", New Font(Me.Font.FontFamily, 12), Brushes.Yellow,
                          New RectangleF(0, 0, clsCommMC30.BMW, clsCommMC30.BMH), st)
        End Using

        viewConnect(_comm.IsAck)


        SetTitle()

        'コマンドラインから起動された場合(D&D起動含む)
        Dim args As String() = System.Environment.GetCommandLineArgs()

        Dim trimMode As Boolean = False
        Dim designated As Boolean = False
        Dim debugMode As Boolean = False

        ' args(0) is the executable path and is skipped. "DEBUG" can appear anywhere; the first
        ' other argument is tried as the port name, and only if that succeeds does the next one
        ' count as a file. Only the first existing file is opened, because trimMode is set once
        ' one has been loaded.
        For i As Integer = 1 To args.Count - 1
            If args(i) = "DEBUG" Then
                debugMode = True
            Else
                If Not designated Then
                    Try
                        _comm.PortName = args(i)
                        designated = True
                    Catch ex As Exception
                        '開けなかった。
                    End Try
                Else
                    If Not trimMode Then
                        If File.Exists(args(i)) Then
                            OpenFile(args(i))
                            trimMode = True
                        End If
                    End If
                End If
            End If
        Next

        If debugMode Then
            menuSetupPID.Visible = True
            menuSetupCalb.Visible = True
        End If

        Timer1.Start()

    End Sub

    Private Sub SetTitle()
        If _filename = "" Then
            Me.Text = _title & " - 新規作成"
        Else
            Me.Text = _title & " - " & _filename
        End If
    End Sub

    Private Sub btnSW1_Click(sender As Object, e As EventArgs) Handles btnSW1.Click
        _comm.sendSW1()

    End Sub

    Private Sub btnSW2_Click(sender As Object, e As EventArgs) Handles btnSW2.Click
        _comm.sendSW2()
    End Sub

    Private Sub btnSW3_Click(sender As Object, e As EventArgs) Handles btnSW3.Click
        _comm.sendSW3()
    End Sub

    Private Sub btnSW23_Click(sender As Object, e As EventArgs) Handles btnSW23.Click
        _comm.sendSW23()
    End Sub

    Private Sub menuSetupPort_DropDownOpening(sender As Object, e As EventArgs) Handles menuSetupPort.DropDownOpening

        'すべて削除する
        menuSetupPort.DropDownItems.Clear()
        'ポート名の取得
        Dim ms As ToolStripMenuItem
        Dim ports As String() = System.IO.Ports.SerialPort.GetPortNames()
        For Each port_name As String In ports
            ms = CType(menuSetupPort.DropDownItems.Add(port_name), ToolStripMenuItem)

            If _comm.PortName = port_name Then
                ms.Checked = True
            End If
        Next port_name
    End Sub

    Private Sub menuSetupPort_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles menuSetupPort.DropDownItemClicked
        If _comm.IsOpen Then
            _comm.Close()
            _comm.IsAck = False
            viewConnect(_comm.IsAck)
        End If

        _comm.PortName = e.ClickedItem.Text
        clsIniFile.WriteString("Setup", "Port", _comm.PortName, _iniApp)

    End Sub

    ''' <summary>
    ''' The event may arrive off the UI thread, so it re-invokes itself on the UI thread before
    ''' touching controls.
    ''' </summary>
    Private Sub _comm_OnData(data As clsCommMC30.stData)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of clsCommMC30.stData)(AddressOf _comm_OnData), data)
            Exit Sub
        End If

        ' Reference comparison: if the disconnect image is still shown, data arriving means the
        ' link is back, so a fresh LCD image is requested.
        If picLcd.Image Is _bmDisconnect Then
            _comm.SendLcd()     ' LCD取得
        End If

        ' Nothing means there is no measurement to add, and no further data request is sent from
        ' here.
        If data Is Nothing Then
            Exit Sub
        End If

        dgv.Rows.Add()

        Dim n As Integer = dgv.RowCount - 1

        ' The No. column is the 1-based row count, so the third row added shows "3". The Note
        ' column (6) is left empty for the user to fill in.
        dgv.Item(0, n).Value = dgv.RowCount.ToString
        dgv.Item(1, n).Value = data.sensivity
        dgv.Item(2, n).Value = data.s_unit
        dgv.Item(3, n).Value = data.bias
        dgv.Item(4, n).Value = data.b_unit
        dgv.Item(5, n).Value = data.datetime

        dgv.FirstDisplayedScrollingRowIndex = dgv.Rows.Count - 1
        dgv.CurrentCell = Nothing

        _modify = True

        ' Requests the next measurement, so data keeps flowing as a chain of request and reply
        ' alongside the request Timer1 sends.
        _comm.SendDReq(1)
    End Sub

    Private Sub _comm_OnLcd(bm As Bitmap)
        If Me.InvokeRequired Then
            ' During shutdown the form can be disposed before a pending LCD event arrives, so the
            ' call is skipped and any Invoke failure is ignored.
            If Me.IsDisposed Then Exit Sub
            Try
                Me.Invoke(New Action(Of Bitmap)(AddressOf _comm_OnLcd), bm)
            Catch ex As Exception
                '終了時のエラーは無視
            End Try

            Exit Sub
        End If

        picLcd.Image = bm

        _call += 1
    End Sub

    ''' <summary>
    ''' When connected, picLcd is left alone because _comm_OnLcd supplies the image; only the
    ''' disconnected state forces the placeholder.
    ''' </summary>
    Private Sub viewConnect(ByVal connect As Boolean)
        If connect Then

        Else
            picLcd.Image = _bmDisconnect
        End If
        btnSW1.Enabled = connect
        btnSW2.Enabled = connect
        btnSW3.Enabled = connect
        btnSW23.Enabled = connect

        btnTrim.Enabled = connect
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        '定期的に接続状況を確認する
        If _comm.IsAck Then
            viewConnect(True)
            _retryAck = 0

        Else
            ' With MAX_RETRY_ACK = 2: tick 1 raises the count 0 to 1 and tick 2 raises it 1 to 2,
            ' so only on tick 3 is 2 >= 2 true and the controls are disabled.
            If _retryAck >= MAX_RETRY_ACK Then
                viewConnect(False)
            End If
            _retryAck += 1
        End If

        ' Cleared every tick, so the next tick sees True only if an ack was recorded in between.
        _comm.IsAck = False

        '一応Port存在チェック。
        If _comm.OpenMC30() Then
            _comm.SendDReq(1)

        Else
            ' A failure to open the port disables the controls at once, without waiting for the
            ' retry count.
            viewConnect(False)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when there are no unsaved changes or the user chooses OK; returns False only if
    ''' the user cancels.
    ''' </summary>
    Private Function QueryModify() As Boolean
        If _modify Then
            If MessageBox.Show("測定結果が保存されていませんがよろしいですか？", _title, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub menuFileNew_Click(sender As Object, e As EventArgs) Handles menuFileNew.Click
        If QueryModify() = False Then Exit Sub

        dgv.Rows.Clear()
        _filename = ""
        _modify = False
        SetTitle()
    End Sub

    ''' <summary>
    ''' The first line is skipped as the header written by menuFileSave_Click. On any error the grid
    ''' is cleared and the form returns to an untitled, unmodified state. The Boolean result is
    ''' ignored by every caller shown.
    ''' </summary>
    Private Function OpenFile(filename As String) As Boolean
        Try
            dgv.Rows.Clear()

            Using sr As New StreamReader(filename, System.Text.Encoding.GetEncoding("shift_jis"))
                Dim values As String()

                sr.ReadLine()  'column

                Do While Not sr.EndOfStream
                    ' At most seven fields: Note, the last, keeps any commas that were typed in it.
                    values = sr.ReadLine().Split(New Char() {","c}, 7)

                    ' A line with fewer fields fills only the first columns.
                    Dim num As Integer = values.Count - 1
                    Dim row As Integer = dgv.Rows.Add
                    For i As Integer = 0 To num
                        dgv.Item(i, row).Value = values(i)
                    Next
                Loop
            End Using

            _filename = filename
            SetTitle()
            ' Must come after the load loop: writing Note cells raises dgv_CellValueChanged, which
            ' sets _modify to True.
            _modify = False

            Return True

        Catch ex As Exception

            MessageBox.Show("ファイルが正しく読み込めませんでした", _title)

            dgv.Rows.Clear()
            _filename = ""
            SetTitle()
            _modify = False
        End Try

        Return False
    End Function

    Private Sub menuFileOpen_Click(sender As Object, e As EventArgs) Handles menuFileOpen.Click
        If QueryModify() = False Then Exit Sub

        Dim dlg As New OpenFileDialog
        dlg.FileName = _filename
        dlg.Filter = FD_FILTER

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then

            OpenFile(dlg.FileName)
        End If

    End Sub

    ''' <summary>
    ''' With no filename it falls through to Save As, which sets _filename and calls back here.
    ''' Cancelling that dialog leaves nothing written and _modify unchanged.
    ''' </summary>
    Private Sub menuFileSave_Click(sender As Object, e As EventArgs) Handles menuFileSave.Click
        If _filename = "" Then
            menuFileSaveAs_Click(sender, e)
            Exit Sub
        End If

        Using sw As New StreamWriter(_filename, False, System.Text.Encoding.GetEncoding("shift_jis"))

            sw.WriteLine(CSV_HEADER)
            For n As Integer = 0 To dgv.RowCount - 1
                Dim buf As String = ""

                buf += dgv.Item(0, n).Value + ","
                buf += dgv.Item(1, n).Value + ","
                buf += dgv.Item(2, n).Value + ","
                buf += dgv.Item(3, n).Value + ","
                buf += dgv.Item(4, n).Value + ","
                buf += dgv.Item(5, n).Value + ","
                ' The Note is written without quoting; a comma inside it survives reloading only
                ' because OpenFile splits each line into at most seven fields.
                buf += dgv.Item(6, n).Value

                sw.WriteLine(buf)
            Next
        End Using
        _modify = False

    End Sub

    Private Sub menuFileSaveAs_Click(sender As Object, e As EventArgs) Handles menuFileSaveAs.Click
        Dim dlg As New SaveFileDialog
        dlg.FileName = _filename
        dlg.Filter = FD_FILTER

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _filename = dlg.FileName
            SetTitle()
            menuFileSave_Click(sender, e)

        End If

    End Sub

    Private Sub menuFilePrint_Click(sender As Object, e As EventArgs) Handles menuFilePrint.Click

        If (dgv.RowCount = 0) Then
            MessageBox.Show("印刷するデータがありません", _title)
            Exit Sub
        End If

        ' Ceiling of rows / 40: 40 rows give floor(39/40)+1 = 1 page, and 41 rows give
        ' floor(40/40)+1 = 2 pages.
        _printPages = CInt(Math.Floor((dgv.RowCount - 1) / LINE_PER_PAGE) + 1)
        _printPage = 0

        Dim pd As New Printing.PrintDocument()
        AddHandler pd.PrintPage, AddressOf pd_PrintPage

        Dim preview As New frmPreview()
        AddHandler preview.ResetPage, AddressOf preview_ResetPage

        preview.preview.Document = pd
        preview.pages = _printPages

        preview.ShowDialog()
    End Sub

    ''' <summary>
    ''' pd_PrintPage advances _printPage across calls, so it must return to 0 before the document is
    ''' rendered again from the start.
    ''' </summary>
    Private Sub preview_ResetPage()
        _printPage = 0
    End Sub

    Private Sub pd_PrintPage(sender As Object, e As Printing.PrintPageEventArgs)
        ' Index of the first grid row on this page; for example, the second page (_printPage = 1)
        ' starts at row 40.
        Dim base As Integer = _printPage * LINE_PER_PAGE

        Dim gr As Graphics = e.Graphics
        Dim st As New StringFormat()
        st.Alignment = StringAlignment.Center
        st.LineAlignment = StringAlignment.Near

        Dim ft As Font = New Font("ＭＳ Pゴシック", 16)
        gr.DrawString(
            "測定データ", ft, Brushes.Black,
            New RectangleF(0, 50, e.PageBounds.Width, 50), st)

        ft = New Font("ＭＳ Pゴシック", 11)
        st.LineAlignment = StringAlignment.Near
        gr.DrawString("ファイル名 = " & _filename, ft, Brushes.Black,
                      New Point(30, 75))

        gr.DrawString(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss"), ft, Brushes.Black,
                      New Point(630, 75))

        ' 42 horizontal lines from y = 100 to 1084 enclose the header row and 40 data rows.
        For i As Integer = 0 To 41
            Dim y As Integer = i * GRID_YSTEP + GRID_TOP
            gr.DrawLine(Pens.Black, 30, y, e.PageBounds.Right - 40, y)
        Next

        st.LineAlignment = StringAlignment.Center
        ' Column edges sit at x = 30, 80, 170, 240, 310, 380 and 550, with the Note column
        ' extending to 40 units short of the page's right edge.
        Dim right As Integer = e.PageBounds.Right - 40
        gr.DrawLine(Pens.Black, 30, GRID_TOP, 30, GRID_BOTTOM)
        gr.DrawString("No.", ft, Brushes.Black, New Rectangle(30, GRID_TOP, 50, GRID_YSTEP), st)

        gr.DrawLine(Pens.Black, 80, GRID_TOP, 80, GRID_BOTTOM)
        gr.DrawString("Sensitivity", ft, Brushes.Black, New Rectangle(80, GRID_TOP, 90, GRID_YSTEP), st)

        gr.DrawLine(Pens.Black, 170, GRID_TOP, 170, GRID_BOTTOM)
        gr.DrawString("Unit", ft, Brushes.Black, New Rectangle(170, GRID_TOP, 70, GRID_YSTEP), st)

        gr.DrawLine(Pens.Black, 240, GRID_TOP, 240, GRID_BOTTOM)
        gr.DrawString("Bias", ft, Brushes.Black, New Rectangle(240, GRID_TOP, 70, GRID_YSTEP), st)

        gr.DrawLine(Pens.Black, 310, GRID_TOP, 310, GRID_BOTTOM)
        gr.DrawString("Unit", ft, Brushes.Black, New Rectangle(310, GRID_TOP, 70, GRID_YSTEP), st)

        gr.DrawLine(Pens.Black, 380, GRID_TOP, 380, GRID_BOTTOM)
        gr.DrawString("Date Time", ft, Brushes.Black, New Rectangle(380, GRID_TOP, 170, GRID_YSTEP), st)

        gr.DrawLine(Pens.Black, 550, GRID_TOP, 550, GRID_BOTTOM)
        gr.DrawString("Note", ft, Brushes.Black, New Rectangle(550, GRID_TOP, right - 550, GRID_YSTEP), st)

        gr.DrawLine(Pens.Black, right, GRID_TOP, right, GRID_BOTTOM)

        For i As Integer = 0 To LINE_PER_PAGE - 1
            Dim n As Integer = base + i
            If n >= dgv.RowCount Then Exit For

            ' Row i is drawn one step below the header, so the first data row is at y = 124.
            Dim y As Integer = (i + 1) * GRID_YSTEP + GRID_TOP

            gr.DrawString(dgv.Item(0, n).Value, ft, Brushes.Black, New Rectangle(30, y, 50, GRID_YSTEP), st)
            gr.DrawString(dgv.Item(1, n).Value, ft, Brushes.Black, New Rectangle(80, y, 90, GRID_YSTEP), st)
            gr.DrawString(dgv.Item(2, n).Value, ft, Brushes.Black, New Rectangle(170, y, 70, GRID_YSTEP), st)
            gr.DrawString(dgv.Item(3, n).Value, ft, Brushes.Black, New Rectangle(240, y, 70, GRID_YSTEP), st)
            gr.DrawString(dgv.Item(4, n).Value, ft, Brushes.Black, New Rectangle(310, y, 70, GRID_YSTEP), st)
            gr.DrawString(dgv.Item(5, n).Value, ft, Brushes.Black, New Rectangle(380, y, 170, GRID_YSTEP), st)
            gr.DrawString(dgv.Item(6, n).Value, ft, Brushes.Black, New Rectangle(550, y, right - 550, GRID_YSTEP), st)

        Next i

        ' Page counter drawn one row step below the table, at 1084 + 24 = 1108.
        gr.DrawString(
            String.Format("( {0} / {1} )", _printPage + 1, _printPages),
            ft, Brushes.Black, New Rectangle(0, 1108, e.PageBounds.Width, GRID_YSTEP), st)

        _printPage += 1

        ' Tells the print system whether to call this handler again for the next page.
        e.HasMorePages = (_printPage < _printPages)

    End Sub

    Private Sub menuFileExit_Click(sender As Object, e As EventArgs) Handles menuFileExit.Click
        Me.Close()
    End Sub

    Private Sub btnTrim_Click(sender As Object, e As EventArgs) Handles btnTrim.Click
        _comm.SendTrim(True)

    End Sub


    Private Sub MainForm_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        If btnTrim.Visible = False Then
            ' Requires all three of Shift, Ctrl and Alt to be held during the double-click, plus
            ' confirmation of the warning, before the trim button and factory menu become visible.
            ' They stay visible from then on.
            If (Control.ModifierKeys And (Keys.Shift Or Keys.Control Or Keys.Alt)) = (Keys.Shift Or Keys.Control Or Keys.Alt) Then
                If (MessageBox.Show("トリムモードへ移行します。" & vbCrLf & "移行する場合、製品の校正値が無効になります。", _title, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK) Then
                    btnTrim.Visible = True
                    menuSetupSeparator.Visible = True
                    menuSetupFactory.Visible = True
                End If
            End If
        End If
    End Sub

    Private Sub menuSetupUser_Click(sender As Object, e As EventArgs) Handles menuSetupUser.Click
        Dim fm As New frmUserSetup
        fm.comm = _comm
        fm.ShowDialog()

    End Sub

    Private Sub dgv_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellValueChanged
        ' Only edits to the Note column on real rows mark the data as changed; rows added by
        ' _comm_OnData set _modify themselves.
        If e.ColumnIndex <> 6 Or e.RowIndex < 0 Then Exit Sub
        _modify = True
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '保存済みであれば問合せしない

        If QueryModify() = False Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    Private Sub frmMain_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        'イベント引数eのDataプロパティにあるFileDropは、ドラッグされてきたデータです。
        'このデータがファイルのときには、値にTrueが入っています。
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            'ファイルの時は、Copyのマウスカーソルに変更します。
            'ifにかかって*いない*で違うファイルが直接入っている等の事があるので、あった場合の処理を書きます。
            Dim fileProperty As String() = e.Data.GetData(DataFormats.FileDrop)
            ' The drop effect is set to Copy only for exactly one existing file; otherwise it
            ' keeps its default, so the drop is refused.
            If fileProperty.Count <> 1 Then
                Exit Sub
            End If
            If System.IO.File.Exists(fileProperty(0)) = False Then
                Exit Sub
            End If
            e.Effect = DragDropEffects.Copy

        End If

    End Sub


    Private Sub frmMain_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim fileProperty As String() = e.Data.GetData(DataFormats.FileDrop)
        ' Repeats the DragEnter checks, then asks about unsaved changes before replacing the grid.
        If fileProperty.Count <> 1 Then
            Exit Sub
        End If
        If System.IO.File.Exists(fileProperty(0)) = False Then
            Exit Sub
        End If
        If QueryModify() = False Then Exit Sub

        OpenFile(fileProperty(0))
    End Sub

    Private Sub picLcd_DoubleClick(sender As Object, e As EventArgs) Handles picLcd.DoubleClick
        ' Copies whatever picLcd currently shows, including the disconnect placeholder.
        Clipboard.SetImage(picLcd.Image)

    End Sub


    Private Sub menuSetupPID_Click(sender As Object, e As EventArgs) Handles menuSetupPID.Click
        Dim fm As New frmPID
        fm.comm = _comm
        fm.ShowDialog()
    End Sub

    Private Sub menuSetupCalb_Click(sender As Object, e As EventArgs) Handles menuSetupCalb.Click
        Dim fm As New frmCalb
        fm.comm = _comm
        fm.ShowDialog()

    End Sub

    Private Sub picLcd_MouseClick(sender As Object, e As MouseEventArgs) Handles picLcd.MouseClick

    End Sub

    Private Sub menuSetupLinkCUI_Click(sender As Object, e As EventArgs) Handles menuSetupLinkCUI.Click
        ' Toggles the check, applies it to _comm, and stores it as "1" or "0" so MainForm_Load
        ' restores it.
        menuSetupLinkCUI.Checked = If(menuSetupLinkCUI.Checked, False, True)
        _comm.UnlockCui = menuSetupLinkCUI.Checked

        clsIniFile.WriteString("Current", "menuSetupLinkCUI", If(menuSetupLinkCUI.Checked, "1", "0"), _iniApp)

    End Sub

    Private Sub menuSetupFactory_Click(sender As Object, e As EventArgs) Handles menuSetupFactory.Click
        Dim fm As New frmFactSetup
        fm.comm = _comm
        ' The factory dialog is given the path to the factory ini file computed in MainForm_Load.
        fm.file = _iniFactory
        fm.ShowDialog()
    End Sub

    Private Sub MenuStrip1_MenuActivate(sender As Object, e As EventArgs) Handles MenuStrip1.MenuActivate
        ' Commits a Note cell still being edited, so dgv_CellValueChanged sets _modify and the
        ' value is included before any menu command such as Save or Exit runs.
        dgv.EndEdit()

    End Sub

End Class
