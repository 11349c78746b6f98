Imports System.Threading

''' <summary>
''' Tests that drive the Simple_VB_NET MainForm through its buttons and check what it shows against
''' what Linux reports for hn0. Each test runs its body through OnUiThread. It builds a form with
''' Shown, Started or Opened, acts on it, and pumps messages until the expected text appears. It
''' then closes the form inside Boxes, so a box shown on closing cannot block the shared UI thread.
''' Received-frame tests get their traffic from FromPeer, which sends UDP datagrams from the peer to
''' 192.0.2.1.
''' </summary>
Public Class SimpleVBNETTests

    ''' <summary>
    ''' Shown, Started and Opened form a chain: each later helper calls the one before and adds one
    ''' step, so a test picks the state it starts from.
    ''' </summary>
    Private Shared Function Shown() As Simple_VB_NET.MainForm
        Dim form As New Simple_VB_NET.MainForm()
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Initializes the manager and selects hn0, as a user does.
    ''' </summary>
    Private Shared Sub SelectHn0(form As Simple_VB_NET.MainForm)
        form.Init_Btn.PerformClick()
        ' First throws if Init produced no node named "hn0", which fails the test before any other
        ' assertion.
        form.NetTree.SelectedNode = form.NetTree.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "hn0")
    End Sub

    Private Shared Function Started() As Simple_VB_NET.MainForm
        Dim form = Shown()
        SelectHn0(form)
        Return form
    End Function

    Private Shared Function Opened() As Simple_VB_NET.MainForm
        Dim form = Started()
        form.Open_Btn.PerformClick()
        Return form
    End Function

    ''' <summary>
    ''' Whether the form shows hn0's transmitted counter as Linux reports it, and at least atLeast:
    ''' the lab's kernel sends frames of its own on hn0 too (ARP).
    ''' </summary>
    Private Shared Function ShowsTransmitted(form As Simple_VB_NET.MainForm, atLeast As Long) As Boolean
        ' Val gives 0 for non-numeric text. The shown value must also equal the live kernel
        ' counter exactly, so callers pump until both agree, because the kernel may still be
        ' adding its own frames.
        Dim shown = Val(form.FrameTranWithoutErr.Text)
        Return shown >= atLeast AndAlso shown = CLng(Hn0("statistics/tx_packets"))
    End Function

    ''' <summary>
    ''' Only the direct children's texts are returned, so nested groups such as "IP (1) " must be
    ''' looked up first and passed in.
    ''' </summary>
    Private Shared Function Details(node As TreeNode) As List(Of String)
        Return node.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToList()
    End Function

    <Fact>
    Public Sub InitializeListsTheAdaptersWithTheirConfiguration()
        OnUiThread(Sub()
                       Dim form = Started()
                       Dim adapter = form.NetTree.SelectedNode
                       ' Linux writes bytes as two lowercase hex digits; Hex drops the leading
                       ' zero and uppercases them, so "0a:1f" is expected as "A-1F".
                       Dim mac = String.Join("-", Hn0("address").Split(":"c).Select(Function(b) Hex(Convert.ToByte(b, 16))))
                       Assert.Contains("MAC Address: " & mac, Details(adapter))
                       Assert.Contains("Type = atEthernet", Details(adapter))
                       Assert.Equal({"192.0.2.1 ( 255.255.255.0 ) "}, Details(adapter.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "IP (1) ")))
                       Assert.Equal("hn0", form.AdapterName_Label.Text)
                       Assert.Contains("Type = UNKNOWN", Details(form.NetTree.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "lo")))
                       ' A box shown while the form closes is dismissed by Boxes rather than
                       ' waiting on the UI thread forever.
                       Boxes(AddressOf form.Close)
                   End Sub)
    End Sub

    <Fact>
    Public Sub OpenShowsOnLineAndCloseOffLine()
        OnUiThread(Sub()
                       Dim form = Opened()
                       Assert.Equal("ON LINE", form.ConnectStatus_Label.Text)
                       ' The expected text is Linux's speed value followed by " Mbps".
                       Assert.Equal(Hn0("speed") & " Mbps", form.LinkSpeed_Label.Text)
                       form.Close_Btn.PerformClick()
                       Assert.Equal("OFF LINE", form.ConnectStatus_Label.Text)
                       Boxes(AddressOf form.Close)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SyncSendSendsTheFramesAndTheTransmittedCounterGrows()
        OnUiThread(Sub()
                       Dim form = Opened()
                       Dim before = CLng(Hn0("statistics/tx_packets"))
                       ' The count is read before sending, so the check below needs at least three
                       ' new frames on top of it.
                       form.PktCount_Edit.Text = "3"
                       form.SyncSend_Btn.PerformClick()
                       Assert.Equal("3", form.SendPktCount_Label.Text)
                       Assert.True(Pump(Function() ShowsTransmitted(form, before + 3), 3000))
                       Boxes(AddressOf form.Close)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AsyncSendShowsTheCountFromOnAsyncSend()
        OnUiThread(Sub()
                       Dim form = Opened()
                       Dim calls As New List(Of Object)
                       ' Recording sender and thread lets Single prove the event fired exactly
                       ' once, on the UI thread, from the form's adapter.
                       AddHandler form.HNAdapter.OnAsyncSend, Sub(sender, e) calls.Add({sender, Thread.CurrentThread})
                       form.PktCount_Edit.Text = "4"
                       form.AsyncSend_Btn.PerformClick()
                       Assert.True(Pump(Function() form.SendPktCount_Label.Text = "4"))
                       Assert.Equal({form.HNAdapter, Thread.CurrentThread}, calls.Single())
                       Boxes(AddressOf form.Close)
                   End Sub)
    End Sub

    <Fact>
    Public Sub FramesFromThePeerShowPerSourceAndInTheFilterCounters()
        OnUiThread(Sub()
                       Dim form = Opened()
                       For i = 1 To 3
                           ' Each command sends one UDP datagram carrying "hello" plus a newline,
                           ' 6 bytes, to port 9 from the peer at 192.0.2.2.
                           FromPeer("echo hello > /dev/udp/192.0.2.1/9")
                       Next
                       Dim row As ListViewItem = Nothing
                       Assert.True(Pump(Function()
                                            row = form.IPStatistics_LV.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.Text = "192.0.2.2")
                                            Return row IsNot Nothing AndAlso row.SubItems(1).Text = "3"
                                        End Function))
                       ' Three UDP frames of 14 + 20 + 8 + 6 bytes.
                       Assert.Equal("144", row.SubItems(2).Text)
                       ' The byte count of a source goes on past 2^31.
                       row.SubItems(2).Text = "2147483600"
                       ' One more 48-byte frame is expected to lift the edited cell from
                       ' 2147483600 to 2147483648, one past the largest Integer. An empty Boxes
                       ' result shows that this step raises no error box.
                       FromPeer("echo hello > /dev/udp/192.0.2.1/9")
                       Assert.Empty(Boxes(Sub() Assert.True(Pump(Function() row.SubItems(1).Text = "4"))))
                       Assert.Equal("2147483648", row.SubItems(2).Text)
                       ' Every frame the filter gets is accepted or rejected, and each accepted one
                       ' is handed on.
                       Assert.True(Pump(Function() CLng(form.Processed.Text) >= 3 AndAlso
                                            form.Accepted.Text = form.Processed.Text AndAlso
                                            CLng(form.Received.Text) = CLng(form.Accepted.Text) + CLng(form.Rejected.Text), 3000))
                       Boxes(AddressOf form.Close)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AsyncStatisticsShowTheCounters()
        OnUiThread(Sub()
                       Dim form = Opened()
                       form.AsyncStatistics_Chk.Checked = True
                       Dim before = CLng(Hn0("statistics/tx_packets"))
                       form.PktCount_Edit.Text = "2"
                       form.SyncSend_Btn.PerformClick()
                       Assert.True(Pump(Function() ShowsTransmitted(form, before + 2), 3000))
                       Boxes(AddressOf form.Close)
                   End Sub)
    End Sub

    ''' <summary>
    ''' An adapter whose transmitted counter has a high word of 1 and a low word of 2^31 + 5.
    ''' </summary>
    Private Class LargeCounterAdapter
        Inherits AxHNPSSDK_XLib.AxHNAdapter

        ''' <summary>
        ''' The low word &amp;H80000005 is negative as an Integer (-2147483643). Taken as unsigned
        ''' it is 2147483653, so the 64-bit value is 1 * 4294967296 + 2147483653 = 6442450949.
        ''' </summary>
        Public Overrides Function Get_TranWithoutErr(ByRef pHiValue As Integer) As Integer
            pHiValue = 1
            Return &H80000005
        End Function
    End Class

    <Fact>
    Public Sub CountersWithALowWordOf2To31OrMoreShowTheir64BitValue()
        OnUiThread(Sub()
                       Dim form As New Simple_VB_NET.MainForm()
                       ' The adapter is replaced before Show and Open, so the form reads its
                       ' counters from the override.
                       form.HNAdapter = New LargeCounterAdapter()
                       form.Show()
                       SelectHn0(form)
                       form.Open_Btn.PerformClick()
                       ' The counter starts as "0", so any other text means the form has read the
                       ' override at least once.
                       Assert.True(Pump(Function() form.FrameTranWithoutErr.Text <> "0", 3000))
                       Assert.Equal("6442450949", form.FrameTranWithoutErr.Text)
                       Boxes(AddressOf form.Close)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheAboutBox()
        OnUiThread(Sub()
                       Dim form = Shown()
                       Assert.Equal({"About"}, Boxes(AddressOf form.About_Btn.PerformClick))
                       Boxes(AddressOf form.Close)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ErrorsShowTheirBoxesAndNoCountIsSent()
        OnUiThread(Sub()
                       Dim form = Shown()
                       ' With no adapter selected, Open reports an invalid handle, and Send and
                       ' Close report that the adapter is not opened. The trailing spaces are part
                       ' of the captions.
                       Assert.Equal({"HNERR_INVALID_HANDLE    "}, Boxes(AddressOf form.Open_Btn.PerformClick))
                       Assert.Equal({"HNERR_ADAPTER_NOT_OPENED "}, Boxes(AddressOf form.SyncSend_Btn.PerformClick))
                       Assert.Equal({"HNERR_ADAPTER_NOT_OPENED "}, Boxes(AddressOf form.AsyncSend_Btn.PerformClick))
                       Assert.Equal({"HNERR_ADAPTER_NOT_OPENED "}, Boxes(AddressOf form.Close_Btn.PerformClick))
                       SelectHn0(form)
                       form.Open_Btn.PerformClick()
                       ' A second Open on an opened adapter shows its own error box.
                       Assert.Equal({"HNERR_ADAPTER_ALREADY_OPENED"}, Boxes(AddressOf form.Open_Btn.PerformClick))
                       ' A count of zero must send nothing and show no box.
                       form.PktCount_Edit.Text = "0"
                       Assert.Empty(Boxes(AddressOf form.SyncSend_Btn.PerformClick))
                       Assert.Equal("0", form.SendPktCount_Label.Text)
                       Boxes(AddressOf form.Close)
                   End Sub)
    End Sub

End Class
