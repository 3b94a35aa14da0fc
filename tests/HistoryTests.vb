''' <summary>
''' Exercises the input history held in RIREKI_D: stock_p's ordering, the write and read of the
''' history file, AUTO_CONP's list order, and whether the history survives a dialog or a restart.
''' Most tests start from NewHistory, which calls INI_DEF, sizes RIREKI_D from INI_D(1), then types
''' each input into CB_AC and stocks it.
''' </summary>
Public Class HistoryTests
    Private Sub NewHistory(ByVal ParamArray inputs() As String)
        INI_DEF()
        ReDim RIREKI_D(INI_D(1) - 1)
        For Each s As String In inputs
            Forms.Fm_main.CB_AC.Text = s
            stock_p()
        Next
    End Sub

    <Fact>
    Public Sub StockP_MovesARepeatedInputToTheNewestSlot()
        NewHistory("a", "b", "c", "a")
        ' The default size is 30, so Skip(26) leaves the last four slots: the repeated a moves to
        ' the end and the earlier slots are empty.
        Assert.Equal({Nothing, "b", "c", "a"}, RIREKI_D.Skip(26))
    End Sub

    <Fact>
    Public Sub WriteThenRead_GiveTheSameEntries()
        NewHistory("x1", "山田", "x3")
        RIREKI_TF = Path.GetTempFileName()
        RIREKI_WRITE()
        ReDim RIREKI_D(INI_D(1) - 1)
        RIREKI_READ()
        File.Delete(RIREKI_TF)
        Assert.Equal({"x1", "山田", "x3"}, RIREKI_D.Skip(27))
    End Sub

    <Fact>
    Public Sub AutoConp_OrdersTheListAsChosen()
        NewHistory("b", "c", "a")
        Dim items = Function() Forms.Fm_main.CB_AC.Items.Cast(Of String)().ToArray()
        ' Slot 2 picks the order: 1 is ascending, 2 is descending and 3 is the order of input;
        ' with slot 0 off the list is emptied.
        INI_D(2) = "1"
        AUTO_CONP()
        Assert.Equal({"a", "b", "c"}, items())
        INI_D(2) = "2"
        AUTO_CONP()
        Assert.Equal({"c", "b", "a"}, items())
        INI_D(2) = "3"
        AUTO_CONP()
        Assert.Equal({"b", "c", "a"}, items())
        INI_D(0) = "False"
        AUTO_CONP()
        Assert.Empty(items())
    End Sub

    <Fact>
    Public Sub HistoryDialog_ReadsBackTheEditedFileWhenClosed()
        NewHistory("old")
        RIREKI_TF = Path.GetTempFileName()
        Dim op As FM_acoption = Forms.FM_acoption
        op.Show()
        Assert.Equal("old", File.ReadAllLines(RIREKI_TF)(0))
        File.WriteAllText(RIREKI_TF, "edited" & vbCrLf)
        op.Close()
        File.Delete(RIREKI_TF)
        Assert.Equal({"edited"}, Forms.Fm_main.CB_AC.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub MainWindow_KeepsTheHistoryAcrossAStart()
        ShowMain()
        Forms.Fm_main.CB_AC.Text = "kept"
        T_ADD()
        Dim tf As String = RIREKI_TF
        Forms.Fm_main.Close()
        ' RIREKI_D is emptied here, so kept can only come back from the history file written on
        ' close.
        ReDim RIREKI_D(INI_D(1) - 1)
        Forms.Fm_main.Show()
        Try
            Assert.Equal(tf, RIREKI_TF)
            Assert.Contains("kept", Forms.Fm_main.CB_AC.Items.Cast(Of String)())
        Finally
            CloseMain()
        End Try
    End Sub
End Class
