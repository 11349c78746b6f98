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

    Friend WithEvents Adapters_CmbBox As System.Windows.Forms.ComboBox
    Friend WithEvents IPDst_CmbBox As System.Windows.Forms.ComboBox
    Friend WithEvents Opne_Btn As System.Windows.Forms.Button
    Friend WithEvents Ping_Btn As System.Windows.Forms.Button
    Friend WithEvents Clear_Btn As System.Windows.Forms.Button
    Friend WithEvents Cards_Label As System.Windows.Forms.Label
    Friend WithEvents IPSrc_Label As System.Windows.Forms.Label
    Friend WithEvents IPDst_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents IPDst_Label As System.Windows.Forms.Label
    Friend WithEvents UseGateway_ChkBox As System.Windows.Forms.CheckBox
    Friend WithEvents IPGeteway_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents SendCount_Label As System.Windows.Forms.Label
    Friend WithEvents SendCount_NUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Result_ListBox As System.Windows.Forms.ListBox
    Friend WithEvents PSManager As AxHNPSSDK_XLib.AxHNPSManager
    Friend WithEvents PSAdapterConfig As AxHNPSSDK_XLib.AxHNAdapterConfig
    Friend WithEvents PSAdapter As AxHNPSSDK_XLib.AxHNAdapter
    Friend WithEvents Res_StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents SendDesc_Panel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents SendCount_Panel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents RecvDesc_Panel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents RecvCount_Panel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Pad_Panel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents PSUserFilterArp As AxHNPSSDK_XLib.AxHNUserFilter
    Friend WithEvents PSUserFilterIcmp As AxHNPSSDK_XLib.AxHNUserFilter
    Friend WithEvents PSPacket As AxHNPSSDK_XLib.AxHNPacket
    Friend WithEvents PadPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents RecvPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents RecvDescPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents SendPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents SendDescPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ResStatusBar As System.Windows.Forms.StatusBar

#Region " Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.Cards_Label = New System.Windows.Forms.Label()
        Me.Adapters_CmbBox = New System.Windows.Forms.ComboBox()
        Me.Opne_Btn = New System.Windows.Forms.Button()
        Me.IPDst_CmbBox = New System.Windows.Forms.ComboBox()
        Me.IPSrc_Label = New System.Windows.Forms.Label()
        Me.IPDst_TextBox = New System.Windows.Forms.TextBox()
        Me.IPDst_Label = New System.Windows.Forms.Label()
        Me.Ping_Btn = New System.Windows.Forms.Button()
        Me.UseGateway_ChkBox = New System.Windows.Forms.CheckBox()
        Me.IPGeteway_TextBox = New System.Windows.Forms.TextBox()
        Me.SendCount_Label = New System.Windows.Forms.Label()
        Me.SendCount_NUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Clear_Btn = New System.Windows.Forms.Button()
        Me.RecvDescPanel = New System.Windows.Forms.StatusBarPanel()
        Me.RecvPanel = New System.Windows.Forms.StatusBarPanel()
        Me.Result_ListBox = New System.Windows.Forms.ListBox()
        Me.PSManager = New AxHNPSSDK_XLib.AxHNPSManager()
        Me.PSAdapterConfig = New AxHNPSSDK_XLib.AxHNAdapterConfig()
        Me.PSAdapter = New AxHNPSSDK_XLib.AxHNAdapter()
        Me.Res_StatusBar = New System.Windows.Forms.StatusBar()
        Me.SendDesc_Panel = New System.Windows.Forms.StatusBarPanel()
        Me.SendCount_Panel = New System.Windows.Forms.StatusBarPanel()
        Me.RecvDesc_Panel = New System.Windows.Forms.StatusBarPanel()
        Me.RecvCount_Panel = New System.Windows.Forms.StatusBarPanel()
        Me.Pad_Panel = New System.Windows.Forms.StatusBarPanel()
        Me.PSUserFilterArp = New AxHNPSSDK_XLib.AxHNUserFilter()
        Me.PSUserFilterIcmp = New AxHNPSSDK_XLib.AxHNUserFilter()
        Me.PSPacket = New AxHNPSSDK_XLib.AxHNPacket()
        CType(Me.SendCount_NUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecvDescPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecvPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSAdapterConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSAdapter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SendDesc_Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SendCount_Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecvDesc_Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecvCount_Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pad_Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSUserFilterArp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSUserFilterIcmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PSPacket, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cards_Label
        '
        Me.Cards_Label.Location = New System.Drawing.Point(8, 2)
        Me.Cards_Label.Name = "Cards_Label"
        Me.Cards_Label.Size = New System.Drawing.Size(100, 16)
        Me.Cards_Label.TabIndex = 0
        Me.Cards_Label.Text = "Ethernet Cards"
        '
        'Adapters_CmbBox
        '
        Me.Adapters_CmbBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Adapters_CmbBox.Location = New System.Drawing.Point(8, 19)
        Me.Adapters_CmbBox.Name = "Adapters_CmbBox"
        Me.Adapters_CmbBox.Size = New System.Drawing.Size(328, 21)
        Me.Adapters_CmbBox.TabIndex = 1
        '
        'Opne_Btn
        '
        Me.Opne_Btn.Location = New System.Drawing.Point(344, 17)
        Me.Opne_Btn.Name = "Opne_Btn"
        Me.Opne_Btn.Size = New System.Drawing.Size(75, 25)
        Me.Opne_Btn.TabIndex = 2
        Me.Opne_Btn.Text = "Open"
        '
        'IPDst_CmbBox
        '
        Me.IPDst_CmbBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IPDst_CmbBox.Location = New System.Drawing.Point(48, 51)
        Me.IPDst_CmbBox.Name = "IPDst_CmbBox"
        Me.IPDst_CmbBox.Size = New System.Drawing.Size(128, 21)
        Me.IPDst_CmbBox.TabIndex = 1
        '
        'IPSrc_Label
        '
        Me.IPSrc_Label.Location = New System.Drawing.Point(8, 54)
        Me.IPSrc_Label.Name = "IPSrc_Label"
        Me.IPSrc_Label.Size = New System.Drawing.Size(40, 16)
        Me.IPSrc_Label.TabIndex = 3
        Me.IPSrc_Label.Text = "IP src"
        '
        'IPDst_TextBox
        '
        Me.IPDst_TextBox.Location = New System.Drawing.Point(224, 51)
        Me.IPDst_TextBox.Name = "IPDst_TextBox"
        Me.IPDst_TextBox.Size = New System.Drawing.Size(112, 20)
        Me.IPDst_TextBox.TabIndex = 4
        Me.IPDst_TextBox.Text = "10.0.0.112"
        '
        'IPDst_Label
        '
        Me.IPDst_Label.Location = New System.Drawing.Point(184, 54)
        Me.IPDst_Label.Name = "IPDst_Label"
        Me.IPDst_Label.Size = New System.Drawing.Size(40, 16)
        Me.IPDst_Label.TabIndex = 3
        Me.IPDst_Label.Text = "IP dst"
        '
        'Ping_Btn
        '
        Me.Ping_Btn.Enabled = False
        Me.Ping_Btn.Location = New System.Drawing.Point(344, 48)
        Me.Ping_Btn.Name = "Ping_Btn"
        Me.Ping_Btn.Size = New System.Drawing.Size(75, 25)
        Me.Ping_Btn.TabIndex = 2
        Me.Ping_Btn.Text = "Ping"
        '
        'UseGateway_ChkBox
        '
        Me.UseGateway_ChkBox.Location = New System.Drawing.Point(8, 81)
        Me.UseGateway_ChkBox.Name = "UseGateway_ChkBox"
        Me.UseGateway_ChkBox.Size = New System.Drawing.Size(96, 24)
        Me.UseGateway_ChkBox.TabIndex = 5
        Me.UseGateway_ChkBox.Text = "Use gateway"
        '
        'IPGeteway_TextBox
        '
        Me.IPGeteway_TextBox.Location = New System.Drawing.Point(104, 83)
        Me.IPGeteway_TextBox.Name = "IPGeteway_TextBox"
        Me.IPGeteway_TextBox.Size = New System.Drawing.Size(112, 20)
        Me.IPGeteway_TextBox.TabIndex = 4
        Me.IPGeteway_TextBox.Text = "10.0.0.23"
        '
        'SendCount_Label
        '
        Me.SendCount_Label.Location = New System.Drawing.Point(224, 84)
        Me.SendCount_Label.Name = "SendCount_Label"
        Me.SendCount_Label.Size = New System.Drawing.Size(40, 16)
        Me.SendCount_Label.TabIndex = 3
        Me.SendCount_Label.Text = "Count"
        '
        'SendCount_NUpDown
        '
        Me.SendCount_NUpDown.Location = New System.Drawing.Point(264, 83)
        Me.SendCount_NUpDown.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.SendCount_NUpDown.Name = "SendCount_NUpDown"
        Me.SendCount_NUpDown.Size = New System.Drawing.Size(72, 20)
        Me.SendCount_NUpDown.TabIndex = 7
        Me.SendCount_NUpDown.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Clear_Btn
        '
        Me.Clear_Btn.Enabled = False
        Me.Clear_Btn.Location = New System.Drawing.Point(344, 80)
        Me.Clear_Btn.Name = "Clear_Btn"
        Me.Clear_Btn.Size = New System.Drawing.Size(75, 25)
        Me.Clear_Btn.TabIndex = 2
        Me.Clear_Btn.Text = "Clear"
        '
        'RecvDescPanel
        '
        Me.RecvDescPanel.Text = "Recv"
        Me.RecvDescPanel.Width = 50
        '
        'RecvPanel
        '
        Me.RecvPanel.Text = "0"
        Me.RecvPanel.Width = 50
        '
        'Result_ListBox
        '
        Me.Result_ListBox.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Result_ListBox.ItemHeight = 14
        Me.Result_ListBox.Location = New System.Drawing.Point(0, 111)
        Me.Result_ListBox.Name = "Result_ListBox"
        Me.Result_ListBox.Size = New System.Drawing.Size(424, 158)
        Me.Result_ListBox.TabIndex = 9
        '
        'PSManager
        '
        Me.PSManager.Enabled = True
        Me.PSManager.Location = New System.Drawing.Point(8, 232)
        Me.PSManager.Name = "PSManager"
        Me.PSManager.OcxState = CType(resources.GetObject("PSManager.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PSManager.Size = New System.Drawing.Size(28, 28)
        Me.PSManager.TabIndex = 10
        '
        'PSAdapterConfig
        '
        Me.PSAdapterConfig.Enabled = True
        Me.PSAdapterConfig.Location = New System.Drawing.Point(40, 232)
        Me.PSAdapterConfig.Name = "PSAdapterConfig"
        Me.PSAdapterConfig.OcxState = CType(resources.GetObject("PSAdapterConfig.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PSAdapterConfig.Size = New System.Drawing.Size(28, 28)
        Me.PSAdapterConfig.TabIndex = 11
        '
        'PSAdapter
        '
        Me.PSAdapter.Enabled = True
        Me.PSAdapter.Location = New System.Drawing.Point(72, 232)
        Me.PSAdapter.Name = "PSAdapter"
        Me.PSAdapter.OcxState = CType(resources.GetObject("PSAdapter.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PSAdapter.Size = New System.Drawing.Size(28, 28)
        Me.PSAdapter.TabIndex = 12
        '
        'Res_StatusBar
        '
        Me.Res_StatusBar.Location = New System.Drawing.Point(0, 271)
        Me.Res_StatusBar.Name = "Res_StatusBar"
        Me.Res_StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.SendDesc_Panel, Me.SendCount_Panel, Me.RecvDesc_Panel, Me.RecvCount_Panel, Me.Pad_Panel})
        Me.Res_StatusBar.ShowPanels = True
        Me.Res_StatusBar.Size = New System.Drawing.Size(424, 20)
        Me.Res_StatusBar.TabIndex = 13
        '
        'SendDesc_Panel
        '
        Me.SendDesc_Panel.Text = "Send"
        Me.SendDesc_Panel.Width = 50
        '
        'SendCount_Panel
        '
        Me.SendCount_Panel.Text = "0"
        Me.SendCount_Panel.Width = 50
        '
        'RecvDesc_Panel
        '
        Me.RecvDesc_Panel.Text = "Recv"
        Me.RecvDesc_Panel.Width = 50
        '
        'RecvCount_Panel
        '
        Me.RecvCount_Panel.Text = "0"
        Me.RecvCount_Panel.Width = 50
        '
        'Pad_Panel
        '
        Me.Pad_Panel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.Pad_Panel.Width = 208
        '
        'PSUserFilterArp
        '
        Me.PSUserFilterArp.Enabled = True
        Me.PSUserFilterArp.Location = New System.Drawing.Point(104, 232)
        Me.PSUserFilterArp.Name = "PSUserFilterArp"
        Me.PSUserFilterArp.OcxState = CType(resources.GetObject("PSUserFilterArp.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PSUserFilterArp.Size = New System.Drawing.Size(28, 28)
        Me.PSUserFilterArp.TabIndex = 14
        '
        'PSUserFilterIcmp
        '
        Me.PSUserFilterIcmp.Enabled = True
        Me.PSUserFilterIcmp.Location = New System.Drawing.Point(136, 232)
        Me.PSUserFilterIcmp.Name = "PSUserFilterIcmp"
        Me.PSUserFilterIcmp.OcxState = CType(resources.GetObject("PSUserFilterIcmp.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PSUserFilterIcmp.Size = New System.Drawing.Size(28, 28)
        Me.PSUserFilterIcmp.TabIndex = 15
        '
        'PSPacket
        '
        Me.PSPacket.Enabled = True
        Me.PSPacket.Location = New System.Drawing.Point(168, 232)
        Me.PSPacket.Name = "PSPacket"
        Me.PSPacket.OcxState = CType(resources.GetObject("PSPacket.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PSPacket.Size = New System.Drawing.Size(28, 28)
        Me.PSPacket.TabIndex = 16
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 291)
        Me.Controls.Add(Me.PSPacket)
        Me.Controls.Add(Me.PSUserFilterIcmp)
        Me.Controls.Add(Me.PSUserFilterArp)
        Me.Controls.Add(Me.Res_StatusBar)
        Me.Controls.Add(Me.PSAdapter)
        Me.Controls.Add(Me.PSAdapterConfig)
        Me.Controls.Add(Me.PSManager)
        Me.Controls.Add(Me.Result_ListBox)
        Me.Controls.Add(Me.SendCount_NUpDown)
        Me.Controls.Add(Me.UseGateway_ChkBox)
        Me.Controls.Add(Me.IPDst_TextBox)
        Me.Controls.Add(Me.IPSrc_Label)
        Me.Controls.Add(Me.Opne_Btn)
        Me.Controls.Add(Me.Adapters_CmbBox)
        Me.Controls.Add(Me.Cards_Label)
        Me.Controls.Add(Me.IPDst_CmbBox)
        Me.Controls.Add(Me.IPDst_Label)
        Me.Controls.Add(Me.Ping_Btn)
        Me.Controls.Add(Me.IPGeteway_TextBox)
        Me.Controls.Add(Me.SendCount_Label)
        Me.Controls.Add(Me.Clear_Btn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TestPing"
        CType(Me.SendCount_NUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecvDescPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecvPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSAdapterConfig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSAdapter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SendDesc_Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SendCount_Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecvDesc_Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecvCount_Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pad_Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSUserFilterArp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSUserFilterIcmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PSPacket, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
