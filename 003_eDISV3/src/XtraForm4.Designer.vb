<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraForm4
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.lbCountStock = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.GaugeControl1 = New DevExpress.XtraGauges.Win.GaugeControl()
        Me.digitalGauge11 = New DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge()
        Me.DigitalBackgroundLayerComponent1 = New DevExpress.XtraGauges.Win.Gauges.Digital.DigitalBackgroundLayerComponent()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.lbConnect = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.sbFont = New DevExpress.XtraEditors.SimpleButton()
        Me.txtFont = New DevExpress.XtraEditors.TextEdit()
        Me.lbCount = New DevExpress.XtraEditors.LabelControl()
        Me.sbClear = New DevExpress.XtraEditors.SimpleButton()
        Me.lbPartcode = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.lbDateSys = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.lbStatus = New DevExpress.XtraEditors.LabelControl()
        Me.lbPartName = New DevExpress.XtraEditors.LabelControl()
        Me.lbPartNo = New DevExpress.XtraEditors.LabelControl()
        Me.lbReqTime = New DevExpress.XtraEditors.LabelControl()
        Me.lbStartCSN = New DevExpress.XtraEditors.LabelControl()
        Me.lbSheetNo = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPartNo = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtJIS = New DevExpress.XtraEditors.TextEdit()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.lbSN = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.digitalGauge11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DigitalBackgroundLayerComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.txtFont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPartNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJIS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Arial Narrow", 36.0!)
        Me.LabelControl13.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl13.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl13.Location = New System.Drawing.Point(957, 125)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(145, 41)
        Me.LabelControl13.TabIndex = 32
        Me.LabelControl13.Text = "ค้างส่ง"
        '
        'lbCountStock
        '
        Me.lbCountStock.AccessibleName = ""
        Me.lbCountStock.Appearance.BackColor = System.Drawing.Color.Red
        Me.lbCountStock.Appearance.Font = New System.Drawing.Font("Tahoma", 40.0!)
        Me.lbCountStock.Appearance.ForeColor = System.Drawing.Color.White
        Me.lbCountStock.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbCountStock.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lbCountStock.AutoEllipsis = True
        Me.lbCountStock.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbCountStock.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lbCountStock.Location = New System.Drawing.Point(957, 174)
        Me.lbCountStock.Name = "lbCountStock"
        Me.lbCountStock.Size = New System.Drawing.Size(145, 83)
        Me.lbCountStock.TabIndex = 31
        Me.lbCountStock.Text = "-"
        '
        'GroupControl2
        '
        Me.GroupControl2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl2.Controls.Add(Me.LabelControl12)
        Me.GroupControl2.Controls.Add(Me.GaugeControl1)
        Me.GroupControl2.Controls.Add(Me.LabelControl8)
        Me.GroupControl2.Controls.Add(Me.lbConnect)
        Me.GroupControl2.Controls.Add(Me.GroupControl3)
        Me.GroupControl2.Location = New System.Drawing.Point(1104, 5)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(259, 250)
        Me.GroupControl2.TabIndex = 30
        Me.GroupControl2.Text = "GroupControl2"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 28.25!)
        Me.LabelControl12.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl12.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl12.Location = New System.Drawing.Point(4, 61)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(250, 41)
        Me.LabelControl12.TabIndex = 34
        Me.LabelControl12.Text = "Time Now"
        '
        'GaugeControl1
        '
        Me.GaugeControl1.Gauges.AddRange(New DevExpress.XtraGauges.Base.IGauge() {Me.digitalGauge11})
        Me.GaugeControl1.Location = New System.Drawing.Point(4, 108)
        Me.GaugeControl1.Name = "GaugeControl1"
        Me.GaugeControl1.Size = New System.Drawing.Size(250, 87)
        Me.GaugeControl1.TabIndex = 33
        '
        'digitalGauge11
        '
        Me.digitalGauge11.AppearanceOff.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#E3E4E7")
        Me.digitalGauge11.AppearanceOn.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:#555B67")
        Me.digitalGauge11.BackgroundLayers.AddRange(New DevExpress.XtraGauges.Win.Gauges.Digital.DigitalBackgroundLayerComponent() {Me.DigitalBackgroundLayerComponent1})
        Me.digitalGauge11.Bounds = New System.Drawing.Rectangle(6, 6, 238, 75)
        Me.digitalGauge11.DigitCount = 6
        Me.digitalGauge11.Name = "digitalGauge11"
        Me.digitalGauge11.Padding = New DevExpress.XtraGauges.Core.Base.TextSpacing(26, 20, 26, 20)
        Me.digitalGauge11.Text = "00,000"
        '
        'DigitalBackgroundLayerComponent1
        '
        Me.DigitalBackgroundLayerComponent1.BottomRight = New DevExpress.XtraGauges.Core.Base.PointF2D(313.775!, 99.9625!)
        Me.DigitalBackgroundLayerComponent1.Name = "digitalBackgroundLayerComponent1"
        Me.DigitalBackgroundLayerComponent1.ShapeType = DevExpress.XtraGauges.Core.Model.DigitalBackgroundShapeSetType.SegmentedDigit7Seg
        Me.DigitalBackgroundLayerComponent1.TopLeft = New DevExpress.XtraGauges.Core.Base.PointF2D(26.0!, 0.0!)
        Me.DigitalBackgroundLayerComponent1.ZOrder = 1000
        '
        'LabelControl8
        '
        Me.LabelControl8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl8.Location = New System.Drawing.Point(61, 180)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(88, 13)
        Me.LabelControl8.TabIndex = 22
        Me.LabelControl8.Text = "Connect to Server"
        '
        'lbConnect
        '
        Me.lbConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbConnect.Appearance.BackColor = System.Drawing.Color.Green
        Me.lbConnect.Appearance.Font = New System.Drawing.Font("Tahoma", 28.25!)
        Me.lbConnect.Appearance.ForeColor = System.Drawing.Color.White
        Me.lbConnect.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbConnect.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbConnect.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lbConnect.Location = New System.Drawing.Point(4, 199)
        Me.lbConnect.Name = "lbConnect"
        Me.lbConnect.Size = New System.Drawing.Size(248, 46)
        Me.lbConnect.TabIndex = 21
        Me.lbConnect.Text = "0"
        '
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.sbFont)
        Me.GroupControl3.Controls.Add(Me.txtFont)
        Me.GroupControl3.Location = New System.Drawing.Point(5, 7)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(249, 48)
        Me.GroupControl3.TabIndex = 14
        Me.GroupControl3.Text = "ขนาดตัวอักษร"
        '
        'sbFont
        '
        Me.sbFont.Location = New System.Drawing.Point(64, 21)
        Me.sbFont.Name = "sbFont"
        Me.sbFont.Size = New System.Drawing.Size(52, 23)
        Me.sbFont.TabIndex = 1
        Me.sbFont.Text = "ตกลง"
        '
        'txtFont
        '
        Me.txtFont.Location = New System.Drawing.Point(5, 23)
        Me.txtFont.Name = "txtFont"
        Me.txtFont.Properties.Mask.EditMask = "d"
        Me.txtFont.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtFont.Size = New System.Drawing.Size(53, 20)
        Me.txtFont.TabIndex = 0
        '
        'lbCount
        '
        Me.lbCount.Appearance.BackColor = System.Drawing.Color.Green
        Me.lbCount.Appearance.Font = New System.Drawing.Font("Tahoma", 28.25!)
        Me.lbCount.Appearance.ForeColor = System.Drawing.Color.White
        Me.lbCount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbCount.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbCount.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lbCount.Location = New System.Drawing.Point(1171, 124)
        Me.lbCount.Name = "lbCount"
        Me.lbCount.Size = New System.Drawing.Size(66, 46)
        Me.lbCount.TabIndex = 29
        Me.lbCount.Text = "0"
        Me.lbCount.Visible = False
        '
        'sbClear
        '
        Me.sbClear.Appearance.Font = New System.Drawing.Font("Tahoma", 25.25!, System.Drawing.FontStyle.Bold)
        Me.sbClear.Appearance.ForeColor = System.Drawing.Color.Red
        Me.sbClear.Appearance.Options.UseFont = True
        Me.sbClear.Appearance.Options.UseForeColor = True
        Me.sbClear.Location = New System.Drawing.Point(1129, 176)
        Me.sbClear.Name = "sbClear"
        Me.sbClear.Size = New System.Drawing.Size(154, 81)
        Me.sbClear.TabIndex = 2
        Me.sbClear.Text = "CLEAR"
        '
        'lbPartcode
        '
        Me.lbPartcode.Appearance.Font = New System.Drawing.Font("Tahoma", 25.25!, System.Drawing.FontStyle.Bold)
        Me.lbPartcode.Appearance.ForeColor = System.Drawing.Color.Green
        Me.lbPartcode.Location = New System.Drawing.Point(789, 122)
        Me.lbPartcode.Name = "lbPartcode"
        Me.lbPartcode.Size = New System.Drawing.Size(15, 41)
        Me.lbPartcode.TabIndex = 27
        Me.lbPartcode.Text = "-"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!)
        Me.LabelControl6.Location = New System.Drawing.Point(664, 132)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(104, 29)
        Me.LabelControl6.TabIndex = 26
        Me.LabelControl6.Text = "Part Code"
        '
        'lbDateSys
        '
        Me.lbDateSys.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!, System.Drawing.FontStyle.Bold)
        Me.lbDateSys.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lbDateSys.Location = New System.Drawing.Point(787, 88)
        Me.lbDateSys.Name = "lbDateSys"
        Me.lbDateSys.Size = New System.Drawing.Size(10, 29)
        Me.lbDateSys.TabIndex = 25
        Me.lbDateSys.Text = "-"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!)
        Me.LabelControl4.Location = New System.Drawing.Point(613, 88)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(153, 29)
        Me.LabelControl4.TabIndex = 24
        Me.LabelControl4.Text = "Date Received"
        '
        'lbStatus
        '
        Me.lbStatus.AccessibleName = ""
        Me.lbStatus.Appearance.BackColor = System.Drawing.Color.White
        Me.lbStatus.Appearance.Font = New System.Drawing.Font("Tahoma", 30.0!)
        Me.lbStatus.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbStatus.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lbStatus.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lbStatus.AutoEllipsis = True
        Me.lbStatus.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbStatus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lbStatus.Location = New System.Drawing.Point(574, 174)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(377, 83)
        Me.lbStatus.TabIndex = 23
        Me.lbStatus.Text = "-"
        '
        'lbPartName
        '
        Me.lbPartName.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!, System.Drawing.FontStyle.Bold)
        Me.lbPartName.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lbPartName.Location = New System.Drawing.Point(787, 52)
        Me.lbPartName.Name = "lbPartName"
        Me.lbPartName.Size = New System.Drawing.Size(10, 29)
        Me.lbPartName.TabIndex = 22
        Me.lbPartName.Text = "-"
        '
        'lbPartNo
        '
        Me.lbPartNo.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!, System.Drawing.FontStyle.Bold)
        Me.lbPartNo.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lbPartNo.Location = New System.Drawing.Point(201, 52)
        Me.lbPartNo.Name = "lbPartNo"
        Me.lbPartNo.Size = New System.Drawing.Size(10, 29)
        Me.lbPartNo.TabIndex = 21
        Me.lbPartNo.Text = "-"
        '
        'lbReqTime
        '
        Me.lbReqTime.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!, System.Drawing.FontStyle.Bold)
        Me.lbReqTime.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lbReqTime.Location = New System.Drawing.Point(201, 88)
        Me.lbReqTime.Name = "lbReqTime"
        Me.lbReqTime.Size = New System.Drawing.Size(10, 29)
        Me.lbReqTime.TabIndex = 20
        Me.lbReqTime.Text = "-"
        '
        'lbStartCSN
        '
        Me.lbStartCSN.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!, System.Drawing.FontStyle.Bold)
        Me.lbStartCSN.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lbStartCSN.Location = New System.Drawing.Point(787, 8)
        Me.lbStartCSN.Name = "lbStartCSN"
        Me.lbStartCSN.Size = New System.Drawing.Size(10, 29)
        Me.lbStartCSN.TabIndex = 18
        Me.lbStartCSN.Text = "-"
        '
        'lbSheetNo
        '
        Me.lbSheetNo.Appearance.Font = New System.Drawing.Font("Tahoma", 25.25!, System.Drawing.FontStyle.Bold)
        Me.lbSheetNo.Appearance.ForeColor = System.Drawing.Color.Green
        Me.lbSheetNo.Location = New System.Drawing.Point(201, 0)
        Me.lbSheetNo.Name = "lbSheetNo"
        Me.lbSheetNo.Size = New System.Drawing.Size(15, 41)
        Me.lbSheetNo.TabIndex = 15
        Me.lbSheetNo.Text = "-"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!)
        Me.LabelControl9.Location = New System.Drawing.Point(653, 52)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(113, 29)
        Me.LabelControl9.TabIndex = 13
        Me.LabelControl9.Text = "Part Name"
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!)
        Me.LabelControl10.Location = New System.Drawing.Point(93, 52)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(87, 29)
        Me.LabelControl10.TabIndex = 12
        Me.LabelControl10.Text = "Part No."
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!)
        Me.LabelControl11.Location = New System.Drawing.Point(9, 88)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(171, 29)
        Me.LabelControl11.TabIndex = 11
        Me.LabelControl11.Text = "Req Arrive Time"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!)
        Me.LabelControl7.Location = New System.Drawing.Point(664, 8)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(102, 29)
        Me.LabelControl7.TabIndex = 9
        Me.LabelControl7.Text = "Start CSN"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!)
        Me.LabelControl5.Location = New System.Drawing.Point(76, 8)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(104, 29)
        Me.LabelControl5.TabIndex = 6
        Me.LabelControl5.Text = "Sheet No."
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Location = New System.Drawing.Point(26, 217)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(131, 33)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Serial No."
        '
        'txtPartNo
        '
        Me.txtPartNo.Location = New System.Drawing.Point(163, 219)
        Me.txtPartNo.Name = "txtPartNo"
        Me.txtPartNo.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold)
        Me.txtPartNo.Properties.Appearance.Options.UseFont = True
        Me.txtPartNo.Properties.AppearanceFocused.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPartNo.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.txtPartNo.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPartNo.Size = New System.Drawing.Size(405, 40)
        Me.txtPartNo.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Location = New System.Drawing.Point(26, 176)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(131, 33)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Sheet No."
        '
        'txtJIS
        '
        Me.txtJIS.Location = New System.Drawing.Point(163, 173)
        Me.txtJIS.Name = "txtJIS"
        Me.txtJIS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold)
        Me.txtJIS.Properties.Appearance.Options.UseFont = True
        Me.txtJIS.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Green
        Me.txtJIS.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.txtJIS.Properties.AppearanceFocused.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtJIS.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.txtJIS.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtJIS.Size = New System.Drawing.Size(405, 40)
        Me.txtJIS.TabIndex = 0
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'GridControl1
        '
        Me.GridControl1.AccessibleName = ""
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 264)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1368, 484)
        Me.GridControl1.TabIndex = 33
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowSort = False
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.lbSN)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.LabelControl13)
        Me.GroupControl1.Controls.Add(Me.lbCountStock)
        Me.GroupControl1.Controls.Add(Me.GroupControl2)
        Me.GroupControl1.Controls.Add(Me.lbCount)
        Me.GroupControl1.Controls.Add(Me.sbClear)
        Me.GroupControl1.Controls.Add(Me.lbPartcode)
        Me.GroupControl1.Controls.Add(Me.LabelControl6)
        Me.GroupControl1.Controls.Add(Me.lbDateSys)
        Me.GroupControl1.Controls.Add(Me.LabelControl4)
        Me.GroupControl1.Controls.Add(Me.lbStatus)
        Me.GroupControl1.Controls.Add(Me.lbPartName)
        Me.GroupControl1.Controls.Add(Me.lbPartNo)
        Me.GroupControl1.Controls.Add(Me.lbReqTime)
        Me.GroupControl1.Controls.Add(Me.lbStartCSN)
        Me.GroupControl1.Controls.Add(Me.lbSheetNo)
        Me.GroupControl1.Controls.Add(Me.LabelControl9)
        Me.GroupControl1.Controls.Add(Me.LabelControl10)
        Me.GroupControl1.Controls.Add(Me.LabelControl11)
        Me.GroupControl1.Controls.Add(Me.LabelControl7)
        Me.GroupControl1.Controls.Add(Me.LabelControl5)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.txtPartNo)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.txtJIS)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(1368, 264)
        Me.GroupControl1.TabIndex = 32
        '
        'lbSN
        '
        Me.lbSN.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!, System.Drawing.FontStyle.Bold)
        Me.lbSN.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbSN.Location = New System.Drawing.Point(201, 132)
        Me.lbSN.Name = "lbSN"
        Me.lbSN.Size = New System.Drawing.Size(10, 29)
        Me.lbSN.TabIndex = 34
        Me.lbSN.Text = "-"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!)
        Me.LabelControl3.Location = New System.Drawing.Point(78, 132)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(102, 29)
        Me.LabelControl3.TabIndex = 33
        Me.LabelControl3.Text = "Serial No."
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        Me.Timer3.Interval = 1000
        '
        'XtraForm4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1368, 748)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.GroupControl1)
        Me.Name = "XtraForm4"
        Me.Text = "3.1 Delivery Inspection Systems (COCKPIT)"
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.digitalGauge11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DigitalBackgroundLayerComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.txtFont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPartNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJIS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbCountStock As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbConnect As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents sbFont As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtFont As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbCount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbPartcode As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbDateSys As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbPartName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbPartNo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbReqTime As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbStartCSN As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbSheetNo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPartNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtJIS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents GaugeControl1 As DevExpress.XtraGauges.Win.GaugeControl
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents digitalGauge11 As DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge
    Private WithEvents DigitalBackgroundLayerComponent1 As DevExpress.XtraGauges.Win.Gauges.Digital.DigitalBackgroundLayerComponent
    Friend WithEvents lbSN As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
End Class
