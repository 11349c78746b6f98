Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    '{{ Define Visual Basic Form}}

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents About_Btn As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AdapterName_Label As System.Windows.Forms.Label
    Friend WithEvents Init_Btn As System.Windows.Forms.Button
    Friend WithEvents HNPSManager As AxHNPSSDK_XLib.AxHNPSManager
    Friend WithEvents HNAdapterConfig As AxHNPSSDK_XLib.AxHNAdapterConfig
    Friend WithEvents NetTree As System.Windows.Forms.TreeView
    Friend WithEvents Open_Btn As System.Windows.Forms.Button
    Friend WithEvents Close_Btn As System.Windows.Forms.Button
    Friend WithEvents SyncSend_Btn As System.Windows.Forms.Button
    Friend WithEvents PktContent_Edit As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents HNAdapter As AxHNPSSDK_XLib.AxHNAdapter
    Friend WithEvents StatisticsTimer As System.Windows.Forms.Timer
    Friend WithEvents ConnectStatus_Label As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents AsyncStatistics_Chk As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents FrameTranWithoutErr As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PktCount_Edit As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents FrameTranWithErr As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents FrameRecvWithoutErr As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SendPktCount_Label As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LinkSpeed_Label As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents AsyncSend_Btn As System.Windows.Forms.Button
    Friend WithEvents FrameRecvWithErr As System.Windows.Forms.Label
    Friend WithEvents FrameMissed As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Accepted As System.Windows.Forms.Label
    Friend WithEvents Rejected As System.Windows.Forms.Label
    Friend WithEvents Processed As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Received As System.Windows.Forms.Label
    Friend WithEvents HNUserFilter As AxHNPSSDK_XLib.AxHNUserFilter
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents IPStatistics_LV As System.Windows.Forms.ListView

    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.HNUserFilter = New AxHNPSSDK_XLib.AxHNUserFilter
        Me.HNAdapter = New AxHNPSSDK_XLib.AxHNAdapter
        Me.PktContent_Edit = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.PktCount_Edit = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.SendPktCount_Label = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ConnectStatus_Label = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.LinkSpeed_Label = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.AsyncSend_Btn = New System.Windows.Forms.Button
        Me.SyncSend_Btn = New System.Windows.Forms.Button
        Me.Close_Btn = New System.Windows.Forms.Button
        Me.Open_Btn = New System.Windows.Forms.Button
        Me.HNAdapterConfig = New AxHNPSSDK_XLib.AxHNAdapterConfig
        Me.HNPSManager = New AxHNPSSDK_XLib.AxHNPSManager
        Me.Init_Btn = New System.Windows.Forms.Button
        Me.AdapterName_Label = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.About_Btn = New System.Windows.Forms.Button
        Me.NetTree = New System.Windows.Forms.TreeView
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.AsyncStatistics_Chk = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Processed = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Rejected = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Accepted = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Received = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.FrameMissed = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.FrameRecvWithErr = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.FrameRecvWithoutErr = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.FrameTranWithErr = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.FrameTranWithoutErr = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.IPStatistics_LV = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.StatisticsTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.HNUserFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HNAdapter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HNAdapterConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HNPSManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2})
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(568, 459)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.HNUserFilter, Me.HNAdapter, Me.PktContent_Edit, Me.Label4, Me.PktCount_Edit, Me.Label3, Me.SendPktCount_Label, Me.Label6, Me.ConnectStatus_Label, Me.Label5, Me.LinkSpeed_Label, Me.Label2, Me.AsyncSend_Btn, Me.SyncSend_Btn, Me.Close_Btn, Me.Open_Btn, Me.HNAdapterConfig, Me.HNPSManager, Me.Init_Btn, Me.AdapterName_Label, Me.Label1, Me.About_Btn, Me.NetTree})
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(560, 433)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'HNUserFilter
        '
        Me.HNUserFilter.ContainingControl = Me
        Me.HNUserFilter.Enabled = True
        Me.HNUserFilter.Location = New System.Drawing.Point(200, 16)
        Me.HNUserFilter.Name = "HNUserFilter"
        Me.HNUserFilter.OcxState = CType(resources.GetObject("HNUserFilter.OcxState"), System.Windows.Forms.AxHost.State)
        Me.HNUserFilter.Size = New System.Drawing.Size(28, 28)
        Me.HNUserFilter.TabIndex = 23
        '
        'HNAdapter
        '
        Me.HNAdapter.ContainingControl = Me
        Me.HNAdapter.Enabled = True
        Me.HNAdapter.Location = New System.Drawing.Point(144, 16)
        Me.HNAdapter.Name = "HNAdapter"
        Me.HNAdapter.OcxState = CType(resources.GetObject("HNAdapter.OcxState"), System.Windows.Forms.AxHost.State)
        Me.HNAdapter.Size = New System.Drawing.Size(28, 28)
        Me.HNAdapter.TabIndex = 22
        '
        'PktContent_Edit
        '
        Me.PktContent_Edit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PktContent_Edit.Location = New System.Drawing.Point(112, 408)
        Me.PktContent_Edit.Name = "PktContent_Edit"
        Me.PktContent_Edit.Size = New System.Drawing.Size(440, 20)
        Me.PktContent_Edit.TabIndex = 21
        Me.PktContent_Edit.Text = "Hello world"
        '
        'Label4
        '
        Me.Label4.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Label4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label4.Location = New System.Drawing.Point(8, 408)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Packet content"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PktCount_Edit
        '
        Me.PktCount_Edit.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.PktCount_Edit.Location = New System.Drawing.Point(112, 376)
        Me.PktCount_Edit.Name = "PktCount_Edit"
        Me.PktCount_Edit.TabIndex = 19
        Me.PktCount_Edit.Text = "10"
        '
        'Label3
        '
        Me.Label3.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Location = New System.Drawing.Point(8, 376)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Count of packets"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SendPktCount_Label
        '
        Me.SendPktCount_Label.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.SendPktCount_Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SendPktCount_Label.Location = New System.Drawing.Point(440, 373)
        Me.SendPktCount_Label.Name = "SendPktCount_Label"
        Me.SendPktCount_Label.Size = New System.Drawing.Size(120, 24)
        Me.SendPktCount_Label.TabIndex = 17
        Me.SendPktCount_Label.Text = "0"
        Me.SendPktCount_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Label6.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label6.Location = New System.Drawing.Point(328, 373)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 24)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Send packets count"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ConnectStatus_Label
        '
        Me.ConnectStatus_Label.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.ConnectStatus_Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ConnectStatus_Label.Location = New System.Drawing.Point(440, 341)
        Me.ConnectStatus_Label.Name = "ConnectStatus_Label"
        Me.ConnectStatus_Label.Size = New System.Drawing.Size(120, 24)
        Me.ConnectStatus_Label.TabIndex = 15
        Me.ConnectStatus_Label.Text = "OFF LINE"
        Me.ConnectStatus_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Location = New System.Drawing.Point(352, 341)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 24)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "ConnectStatus"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkSpeed_Label
        '
        Me.LinkSpeed_Label.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.LinkSpeed_Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LinkSpeed_Label.Location = New System.Drawing.Point(440, 309)
        Me.LinkSpeed_Label.Name = "LinkSpeed_Label"
        Me.LinkSpeed_Label.Size = New System.Drawing.Size(120, 24)
        Me.LinkSpeed_Label.TabIndex = 13
        Me.LinkSpeed_Label.Text = "0"
        Me.LinkSpeed_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Location = New System.Drawing.Point(352, 309)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 24)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "LinkSpeed"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AsyncSend_Btn
        '
        Me.AsyncSend_Btn.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.AsyncSend_Btn.Location = New System.Drawing.Point(232, 342)
        Me.AsyncSend_Btn.Name = "AsyncSend_Btn"
        Me.AsyncSend_Btn.Size = New System.Drawing.Size(104, 25)
        Me.AsyncSend_Btn.TabIndex = 11
        Me.AsyncSend_Btn.Text = "Async send"
        '
        'SyncSend_Btn
        '
        Me.SyncSend_Btn.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.SyncSend_Btn.Location = New System.Drawing.Point(232, 310)
        Me.SyncSend_Btn.Name = "SyncSend_Btn"
        Me.SyncSend_Btn.Size = New System.Drawing.Size(104, 25)
        Me.SyncSend_Btn.TabIndex = 10
        Me.SyncSend_Btn.Text = "Sync send"
        '
        'Close_Btn
        '
        Me.Close_Btn.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Close_Btn.Location = New System.Drawing.Point(120, 341)
        Me.Close_Btn.Name = "Close_Btn"
        Me.Close_Btn.Size = New System.Drawing.Size(104, 25)
        Me.Close_Btn.TabIndex = 9
        Me.Close_Btn.Text = "Close"
        '
        'Open_Btn
        '
        Me.Open_Btn.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Open_Btn.Location = New System.Drawing.Point(120, 309)
        Me.Open_Btn.Name = "Open_Btn"
        Me.Open_Btn.Size = New System.Drawing.Size(104, 25)
        Me.Open_Btn.TabIndex = 8
        Me.Open_Btn.Text = "Open"
        '
        'HNAdapterConfig
        '
        Me.HNAdapterConfig.ContainingControl = Me
        Me.HNAdapterConfig.Enabled = True
        Me.HNAdapterConfig.Location = New System.Drawing.Point(144, 56)
        Me.HNAdapterConfig.Name = "HNAdapterConfig"
        Me.HNAdapterConfig.OcxState = CType(resources.GetObject("HNAdapterConfig.OcxState"), System.Windows.Forms.AxHost.State)
        Me.HNAdapterConfig.Size = New System.Drawing.Size(28, 28)
        Me.HNAdapterConfig.TabIndex = 7
        '
        'HNPSManager
        '
        Me.HNPSManager.ContainingControl = Me
        Me.HNPSManager.Enabled = True
        Me.HNPSManager.Location = New System.Drawing.Point(56, 16)
        Me.HNPSManager.Name = "HNPSManager"
        Me.HNPSManager.OcxState = CType(resources.GetObject("HNPSManager.OcxState"), System.Windows.Forms.AxHost.State)
        Me.HNPSManager.Size = New System.Drawing.Size(28, 28)
        Me.HNPSManager.TabIndex = 6
        '
        'Init_Btn
        '
        Me.Init_Btn.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Init_Btn.Location = New System.Drawing.Point(8, 341)
        Me.Init_Btn.Name = "Init_Btn"
        Me.Init_Btn.Size = New System.Drawing.Size(104, 25)
        Me.Init_Btn.TabIndex = 5
        Me.Init_Btn.Text = "Initialize Manager"
        '
        'AdapterName_Label
        '
        Me.AdapterName_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AdapterName_Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AdapterName_Label.Location = New System.Drawing.Point(104, 277)
        Me.AdapterName_Label.Name = "AdapterName_Label"
        Me.AdapterName_Label.Size = New System.Drawing.Size(448, 23)
        Me.AdapterName_Label.TabIndex = 4
        Me.AdapterName_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 277)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Current adapter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'About_Btn
        '
        Me.About_Btn.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.About_Btn.Location = New System.Drawing.Point(8, 309)
        Me.About_Btn.Name = "About_Btn"
        Me.About_Btn.Size = New System.Drawing.Size(104, 25)
        Me.About_Btn.TabIndex = 2
        Me.About_Btn.Text = "About ..."
        '
        'NetTree
        '
        Me.NetTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NetTree.FullRowSelect = True
        Me.NetTree.HideSelection = False
        Me.NetTree.ImageIndex = -1
        Me.NetTree.Location = New System.Drawing.Point(0, 0)
        Me.NetTree.Name = "NetTree"
        Me.NetTree.SelectedImageIndex = -1
        Me.NetTree.Size = New System.Drawing.Size(560, 272)
        Me.NetTree.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.AsyncStatistics_Chk, Me.GroupBox3, Me.GroupBox2, Me.GroupBox1})
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(560, 433)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Statistics"
        Me.TabPage2.Visible = False
        '
        'AsyncStatistics_Chk
        '
        Me.AsyncStatistics_Chk.Location = New System.Drawing.Point(272, 296)
        Me.AsyncStatistics_Chk.Name = "AsyncStatistics_Chk"
        Me.AsyncStatistics_Chk.TabIndex = 3
        Me.AsyncStatistics_Chk.Text = "Async statistics"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Processed, Me.Label13, Me.Rejected, Me.Label15, Me.Accepted, Me.Label17, Me.Received, Me.Label19})
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(264, 168)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(296, 120)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "User (BPF) statistics"
        '
        'Processed
        '
        Me.Processed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Processed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Processed.Location = New System.Drawing.Point(152, 88)
        Me.Processed.Name = "Processed"
        Me.Processed.Size = New System.Drawing.Size(136, 23)
        Me.Processed.TabIndex = 15
        Me.Processed.Text = "0"
        Me.Processed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label13.Location = New System.Drawing.Point(152, 72)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 16)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Processed"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Rejected
        '
        Me.Rejected.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Rejected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Rejected.Location = New System.Drawing.Point(8, 88)
        Me.Rejected.Name = "Rejected"
        Me.Rejected.Size = New System.Drawing.Size(136, 23)
        Me.Rejected.TabIndex = 13
        Me.Rejected.Text = "0"
        Me.Rejected.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label15.Location = New System.Drawing.Point(8, 72)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 16)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Rejected"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Accepted
        '
        Me.Accepted.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Accepted.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Accepted.Location = New System.Drawing.Point(152, 40)
        Me.Accepted.Name = "Accepted"
        Me.Accepted.Size = New System.Drawing.Size(136, 23)
        Me.Accepted.TabIndex = 11
        Me.Accepted.Text = "0"
        Me.Accepted.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label17.Location = New System.Drawing.Point(152, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 16)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "Accepted"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Received
        '
        Me.Received.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Received.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Received.Location = New System.Drawing.Point(8, 40)
        Me.Received.Name = "Received"
        Me.Received.Size = New System.Drawing.Size(136, 23)
        Me.Received.TabIndex = 9
        Me.Received.Text = "0"
        Me.Received.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label19.Location = New System.Drawing.Point(8, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 16)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "Received"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.FrameMissed, Me.Label12, Me.FrameRecvWithErr, Me.Label11, Me.FrameRecvWithoutErr, Me.Label10, Me.FrameTranWithErr, Me.Label9, Me.FrameTranWithoutErr, Me.Label7})
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(264, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(296, 168)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Adapter statistics"
        '
        'FrameMissed
        '
        Me.FrameMissed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FrameMissed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FrameMissed.Location = New System.Drawing.Point(8, 136)
        Me.FrameMissed.Name = "FrameMissed"
        Me.FrameMissed.Size = New System.Drawing.Size(136, 23)
        Me.FrameMissed.TabIndex = 9
        Me.FrameMissed.Text = "0"
        Me.FrameMissed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label12.Location = New System.Drawing.Point(8, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 16)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "FrameMissed"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'FrameRecvWithErr
        '
        Me.FrameRecvWithErr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FrameRecvWithErr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FrameRecvWithErr.Location = New System.Drawing.Point(152, 88)
        Me.FrameRecvWithErr.Name = "FrameRecvWithErr"
        Me.FrameRecvWithErr.Size = New System.Drawing.Size(136, 23)
        Me.FrameRecvWithErr.TabIndex = 7
        Me.FrameRecvWithErr.Text = "0"
        Me.FrameRecvWithErr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label11.Location = New System.Drawing.Point(152, 72)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 16)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "FrameRecvWithErr"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'FrameRecvWithoutErr
        '
        Me.FrameRecvWithoutErr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FrameRecvWithoutErr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FrameRecvWithoutErr.Location = New System.Drawing.Point(8, 88)
        Me.FrameRecvWithoutErr.Name = "FrameRecvWithoutErr"
        Me.FrameRecvWithoutErr.Size = New System.Drawing.Size(136, 23)
        Me.FrameRecvWithoutErr.TabIndex = 5
        Me.FrameRecvWithoutErr.Text = "0"
        Me.FrameRecvWithoutErr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label10.Location = New System.Drawing.Point(8, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 16)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "FrameRecvWithoutErr"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'FrameTranWithErr
        '
        Me.FrameTranWithErr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FrameTranWithErr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FrameTranWithErr.Location = New System.Drawing.Point(152, 40)
        Me.FrameTranWithErr.Name = "FrameTranWithErr"
        Me.FrameTranWithErr.Size = New System.Drawing.Size(136, 23)
        Me.FrameTranWithErr.TabIndex = 3
        Me.FrameTranWithErr.Text = "0"
        Me.FrameTranWithErr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label9.Location = New System.Drawing.Point(152, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 16)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "FrameTranWithErr"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'FrameTranWithoutErr
        '
        Me.FrameTranWithoutErr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FrameTranWithoutErr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FrameTranWithoutErr.Location = New System.Drawing.Point(8, 40)
        Me.FrameTranWithoutErr.Name = "FrameTranWithoutErr"
        Me.FrameTranWithoutErr.Size = New System.Drawing.Size(136, 23)
        Me.FrameTranWithoutErr.TabIndex = 1
        Me.FrameTranWithoutErr.Text = "0"
        Me.FrameTranWithoutErr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label7.Location = New System.Drawing.Point(8, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "FrameTranWithoutErr"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.IPStatistics_LV})
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 432)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "IP Statistics"
        '
        'IPStatistics_LV
        '
        Me.IPStatistics_LV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IPStatistics_LV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.IPStatistics_LV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.IPStatistics_LV.FullRowSelect = True
        Me.IPStatistics_LV.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.IPStatistics_LV.Location = New System.Drawing.Point(8, 16)
        Me.IPStatistics_LV.Name = "IPStatistics_LV"
        Me.IPStatistics_LV.Size = New System.Drawing.Size(240, 408)
        Me.IPStatistics_LV.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.IPStatistics_LV.TabIndex = 0
        Me.IPStatistics_LV.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "IP Source"
        Me.ColumnHeader1.Width = 82
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Packets"
        Me.ColumnHeader2.Width = 73
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Bytes"
        '
        'StatisticsTimer
        '
        Me.StatisticsTimer.Interval = 1000
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(568, 459)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Simple"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.HNUserFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HNAdapter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HNAdapterConfig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HNPSManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    '{{End Visual Basic Form}}

End Class
