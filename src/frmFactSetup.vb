''' <summary>
''' Reads device setup values from the INI file named by the file property, lists them with readable
''' labels, and on OK sends them to the device through comm. The file and comm properties must be
''' set before the form loads or OK is clicked. On OK, three requests go out in a fixed order: the
''' PC's current date and time, a clear of the measurement data, and then the stored setup values.
''' </summary>
Public Class frmFactSetup
    Private _comm As clsCommMC30
    Private _file As String
    Private _type As Integer
    Private _a As Integer
    Private _v As Integer
    Private _link As Integer
    Private _mode As Integer
    Private _auto As Integer
    Private _bl As Integer

    Public Property comm() As clsCommMC30
        Get
            Return _comm
        End Get
        Set(ByVal value As clsCommMC30)
            _comm = value
        End Set
    End Property

    Public Property file() As String
        Get
            Return _file
        End Get
        Set(ByVal value As String)
            _file = value
        End Set
    End Property

    Private Sub frmFactSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If a key is missing, these defaults apply. For example, a missing Mode reads as 1 and is
        ' listed as "repeat".
        _type = clsIniFile.GetInt("Setup", "Type", 0, file)
        _a = clsIniFile.GetInt("Setup", "A", 1, file)
        _v = clsIniFile.GetInt("Setup", "V", 0, file)
        _link = clsIniFile.GetInt("Setup", "Link", 0, file)
        _mode = clsIniFile.GetInt("Setup", "Mode", 1, file)
        _auto = clsIniFile.GetInt("Setup", "Auto", 1, file)
        _bl = clsIniFile.GetInt("Setup", "BL", 1, file)

        ' Each label tests for a single value, and any other integer gets the second label. For
        ' example, an _a of 0 or 2 shows "4.0mA".
        Me.listSetup.Items.Add("測定センサータイプ:" & vbTab & _
                                If(_type = 0, "preamp", "charge"))
        Me.listSetup.Items.Add("プリアンプ電流:" & vbTab & _
                                If(_a = 1, "2.0mA", "4.0mA"))
        Me.listSetup.Items.Add("プリアンプ電圧:" & vbTab & _
                                If(_v = 0, "15V", "24V"))
        Me.listSetup.Items.Add("測定モード:" & vbTab & _
                                If(_mode = 0, "single", "repeat"))
        Me.listSetup.Items.Add("PC_LINK:" & vbTab & vbTab & _
                                If(_link = 0, "ON", "OFF"))
        Me.listSetup.Items.Add("オートパワーオフ:" & vbTab & _
                                If(_auto = 0, "ON", "OFF"))
        Me.listSetup.Items.Add("LCDバックライト:" & vbTab & _
                                If(_bl = 0, "Hi", "Lo"))
        Me.listSetup.Items.Add("")
        ' These two lines describe what OK does, not values read from the file.
        Me.listSetup.Items.Add("日時:" & vbTab & vbTab & "PCの現在日時")
        Me.listSetup.Items.Add("測定データ:" & vbTab & "全消去")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Cursor = Cursors.WaitCursor
        ' AndAlso stops at the first request that returns False. Later requests are not sent, but
        ' earlier ones have already gone out.
        If comm.ReqDateTime(Now) AndAlso _
            comm.ReqMClear() AndAlso _
            comm.ReqUserSetup(_type, _a, _v, _link, _mode, _auto, _bl) Then
            Me.Cursor = Cursors.Default
            MessageBox.Show("出荷設定を更新しました")
            ' The form closes only when every request succeeds. On error it stays open so OK can
            ' be retried.
            Me.Close()
        Else
            Me.Cursor = Cursors.Default
            MessageBox.Show("通信エラーが発生しました")
        End If

    End Sub
End Class
