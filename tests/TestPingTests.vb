Public Class TestPingTests

    ''' <summary>
    ''' Show comes before PerformClick because WinForms raises Click from PerformClick only for a
    ''' control that can be selected, which needs a visible form.
    ''' </summary>
    Private Shared Function Opened() As TestPing.MainForm
        Dim form As New TestPing.MainForm()
        form.Show()
        form.Opne_Btn.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub LoadListsTheEthernetAdaptersOnly()
        OnUiThread(Sub()
                       Dim form As New TestPing.MainForm()
                       form.Show()
                       ' Compares the item strings to exactly one entry, so any extra adapter in
                       ' the list fails the test.
                       Assert.Equal({"hn0"}, form.Adapters_CmbBox.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
                       form.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub OpenFillsTheSourcesAndEnablesPingAndClear()
        OnUiThread(Sub()
                       Dim form = Opened()
                       Assert.Equal({"192.0.2.1"}, form.IPDst_CmbBox.Items.Cast(Of String)())
                       Assert.True(form.Ping_Btn.Enabled)
                       Assert.True(form.Clear_Btn.Enabled)
                       form.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub PingListsTheRepliesAndClearEmptiesThem()
        OnUiThread(Sub()
                       ' run.sh gives the tests a process id above 32767, the ping's identifier.
                       Assert.True(Diagnostics.Process.GetCurrentProcess().Id > 32767)
                       Dim form = Opened()
                       form.IPDst_TextBox.Text = "192.0.2.2"
                       form.SendCount_NUpDown.Value = 3
                       ' The click must add nothing to what Boxes returns. The replies come in
                       ' later, so Pump waits for three list items, and a false result fails the
                       ' test.
                       Assert.Empty(Boxes(AddressOf form.Ping_Btn.PerformClick))
                       Assert.True(Pump(Function() form.Result_ListBox.Items.Count = 3))
                       For Each reply As String In form.Result_ListBox.Items
                           ' Each reply must show 32 bytes and TTL 64, with any whole number of
                           ' milliseconds.
                           Assert.Matches("^Reply from 192\.0\.2\.2: bytes = 32 time = \d+ ms TTL=64$", reply)
                       Next
                       Assert.Equal("3", form.SendCount_Panel.Text)
                       Assert.Equal("3", form.RecvCount_Panel.Text)
                       form.Clear_Btn.PerformClick()
                       Assert.Empty(form.Result_ListBox.Items)
                       Assert.Equal("0", form.SendCount_Panel.Text)
                       Assert.Equal("0", form.RecvCount_Panel.Text)
                       form.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub PingWithoutAnArpReplySendsNothing()
        OnUiThread(Sub()
                       Dim form = Opened()
                       form.IPDst_TextBox.Text = "192.0.2.9"
                       ' Exactly one Boxes entry is expected. The list stays empty and the send
                       ' count stays "0".
                       Assert.Single(Boxes(AddressOf form.Ping_Btn.PerformClick))
                       Assert.Empty(form.Result_ListBox.Items)
                       Assert.Equal("0", form.SendCount_Panel.Text)
                       form.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesTheAdapter()
        OnUiThread(Sub()
                       Dim form = Opened()
                       ' IsOpened gives 1 after Opened and 0 after Close, and closing must add no
                       ' Boxes entry.
                       Assert.Equal(1, form.PSAdapter.IsOpened())
                       Assert.Empty(Boxes(AddressOf form.Close))
                       Assert.Equal(0, form.PSAdapter.IsOpened())
                   End Sub)
    End Sub

End Class
