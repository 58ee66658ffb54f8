<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraForm38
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
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.sbFont = New DevExpress.XtraEditors.SimpleButton()
        Me.txtFont = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.lbConnect = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.lbCountDelivery = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.lbCountStock = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lbCount = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup()
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.sbClear = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.DateEdit2 = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.DateEdit1 = New DevExpress.XtraEditors.DateEdit()
        Me.sbSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.txtFont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        '
        'sbFont
        '
        Me.sbFont.Location = New System.Drawing.Point(64, 20)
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
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(487, 50)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl6.TabIndex = 19
        Me.LabelControl6.Text = "( 30s )"
        '
        'LabelControl7
        '
        Me.LabelControl7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl7.Location = New System.Drawing.Point(1200, 3)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(88, 13)
        Me.LabelControl7.TabIndex = 18
        Me.LabelControl7.Text = "Connect to Server"
        '
        'lbConnect
        '
        Me.lbConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbConnect.Appearance.BackColor = System.Drawing.Color.Green
        Me.lbConnect.Appearance.Font = New System.Drawing.Font("Tahoma", 28.25!)
        Me.lbConnect.Appearance.ForeColor = System.Drawing.Color.White
        Me.lbConnect.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbConnect.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbConnect.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lbConnect.Location = New System.Drawing.Point(1200, 16)
        Me.lbConnect.Name = "lbConnect"
        Me.lbConnect.Size = New System.Drawing.Size(125, 46)
        Me.lbConnect.TabIndex = 17
        Me.lbConnect.Text = "0"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(943, 3)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl4.TabIndex = 16
        Me.LabelControl4.Text = "ส่งแล้ว"
        '
        'lbCountDelivery
        '
        Me.lbCountDelivery.Appearance.BackColor = System.Drawing.Color.Green
        Me.lbCountDelivery.Appearance.Font = New System.Drawing.Font("Tahoma", 28.25!)
        Me.lbCountDelivery.Appearance.ForeColor = System.Drawing.Color.White
        Me.lbCountDelivery.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbCountDelivery.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbCountDelivery.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lbCountDelivery.Location = New System.Drawing.Point(943, 16)
        Me.lbCountDelivery.Name = "lbCountDelivery"
        Me.lbCountDelivery.Size = New System.Drawing.Size(87, 46)
        Me.lbCountDelivery.TabIndex = 15
        Me.lbCountDelivery.Text = "0"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(1036, 3)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(29, 13)
        Me.LabelControl5.TabIndex = 14
        Me.LabelControl5.Text = "ค้างส่ง"
        '
        'lbCountStock
        '
        Me.lbCountStock.Appearance.BackColor = System.Drawing.Color.Red
        Me.lbCountStock.Appearance.Font = New System.Drawing.Font("Tahoma", 28.25!)
        Me.lbCountStock.Appearance.ForeColor = System.Drawing.Color.White
        Me.lbCountStock.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbCountStock.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbCountStock.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lbCountStock.Location = New System.Drawing.Point(1036, 16)
        Me.lbCountStock.Name = "lbCountStock"
        Me.lbCountStock.Size = New System.Drawing.Size(87, 46)
        Me.lbCountStock.TabIndex = 13
        Me.lbCountStock.Text = "0"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(627, 19)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(47, 13)
        Me.LabelControl2.TabIndex = 12
        Me.LabelControl2.Text = "Start CSN"
        '
        'lbCount
        '
        Me.lbCount.Appearance.BackColor = System.Drawing.Color.White
        Me.lbCount.Appearance.Font = New System.Drawing.Font("Tahoma", 28.25!)
        Me.lbCount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbCount.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbCount.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lbCount.Location = New System.Drawing.Point(545, 19)
        Me.lbCount.Name = "lbCount"
        Me.lbCount.Size = New System.Drawing.Size(66, 46)
        Me.lbCount.TabIndex = 11
        Me.lbCount.Text = "0"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.sbFont)
        Me.GroupControl2.Controls.Add(Me.txtFont)
        Me.GroupControl2.Location = New System.Drawing.Point(814, 18)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(123, 48)
        Me.GroupControl2.TabIndex = 10
        Me.GroupControl2.Text = "ขนาดตัวอักษร"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LabelControl6)
        Me.GroupControl1.Controls.Add(Me.LabelControl7)
        Me.GroupControl1.Controls.Add(Me.lbConnect)
        Me.GroupControl1.Controls.Add(Me.LabelControl4)
        Me.GroupControl1.Controls.Add(Me.lbCountDelivery)
        Me.GroupControl1.Controls.Add(Me.LabelControl5)
        Me.GroupControl1.Controls.Add(Me.lbCountStock)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.lbCount)
        Me.GroupControl1.Controls.Add(Me.GroupControl2)
        Me.GroupControl1.Controls.Add(Me.RadioGroup1)
        Me.GroupControl1.Controls.Add(Me.CheckEdit1)
        Me.GroupControl1.Controls.Add(Me.sbClear)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.DateEdit2)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.DateEdit1)
        Me.GroupControl1.Controls.Add(Me.sbSearch)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(1337, 68)
        Me.GroupControl1.TabIndex = 14
        '
        'RadioGroup1
        '
        Me.RadioGroup1.Location = New System.Drawing.Point(627, 33)
        Me.RadioGroup1.Name = "RadioGroup1"
        Me.RadioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "น้อยไปมาก"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "มากไปน้อย")})
        Me.RadioGroup1.Size = New System.Drawing.Size(181, 29)
        Me.RadioGroup1.TabIndex = 9
        '
        'CheckEdit1
        '
        Me.CheckEdit1.Location = New System.Drawing.Point(454, 33)
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = "Auto Refresh"
        Me.CheckEdit1.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.CheckEdit1.Size = New System.Drawing.Size(85, 19)
        Me.CheckEdit1.TabIndex = 8
        '
        'sbClear
        '
        Me.sbClear.Location = New System.Drawing.Point(372, 36)
        Me.sbClear.Name = "sbClear"
        Me.sbClear.Size = New System.Drawing.Size(75, 23)
        Me.sbClear.TabIndex = 7
        Me.sbClear.Text = "Clear"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(156, 19)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(48, 13)
        Me.LabelControl3.TabIndex = 6
        Me.LabelControl3.Text = "วันที่สิ้นสุด"
        '
        'DateEdit2
        '
        Me.DateEdit2.EditValue = Nothing
        Me.DateEdit2.Location = New System.Drawing.Point(156, 38)
        Me.DateEdit2.Name = "DateEdit2"
        Me.DateEdit2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit2.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit2.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.DateEdit2.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.DateEdit2.Size = New System.Drawing.Size(129, 20)
        Me.DateEdit2.TabIndex = 5
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(21, 19)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "วันที่เริ่มต้น"
        '
        'DateEdit1
        '
        Me.DateEdit1.EditValue = Nothing
        Me.DateEdit1.Location = New System.Drawing.Point(21, 38)
        Me.DateEdit1.Name = "DateEdit1"
        Me.DateEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit1.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit1.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.DateEdit1.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.DateEdit1.Size = New System.Drawing.Size(129, 20)
        Me.DateEdit1.TabIndex = 1
        '
        'sbSearch
        '
        Me.sbSearch.Location = New System.Drawing.Point(291, 36)
        Me.sbSearch.Name = "sbSearch"
        Me.sbSearch.Size = New System.Drawing.Size(75, 23)
        Me.sbSearch.TabIndex = 0
        Me.sbSearch.Text = "ค้นหา"
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsMenu.ShowConditionalFormattingItem = True
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupedColumns = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 68)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1337, 549)
        Me.GridControl1.TabIndex = 15
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'XtraForm38
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1337, 617)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.GroupControl1)
        Me.Name = "XtraForm38"
        Me.Text = "1.4 JIS Station (CONSOLE)"
        CType(Me.txtFont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents sbFont As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtFont As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbConnect As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbCountDelivery As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbCountStock As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbCount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RadioGroup1 As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents sbClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DateEdit2 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DateEdit1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents sbSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
