<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraForm27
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
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.lbKD = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.lbBoxNo = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.lbBoxCode = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.lbQty = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.lbPartNo = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.sbAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.lbLocation = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSN = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.sbClear = New DevExpress.XtraEditors.SimpleButton()
        Me.lbBarcode = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.lbStatus = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsView.ShowFooter = True
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 126)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1137, 563)
        Me.GridControl1.TabIndex = 3
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'lbKD
        '
        Me.lbKD.Appearance.ForeColor = System.Drawing.Color.Green
        Me.lbKD.Location = New System.Drawing.Point(449, 84)
        Me.lbKD.Name = "lbKD"
        Me.lbKD.Size = New System.Drawing.Size(4, 13)
        Me.lbKD.TabIndex = 14
        Me.lbKD.Text = "-"
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(400, 84)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(40, 13)
        Me.LabelControl9.TabIndex = 13
        Me.LabelControl9.Text = "KD Plant"
        '
        'lbBoxNo
        '
        Me.lbBoxNo.Appearance.ForeColor = System.Drawing.Color.Green
        Me.lbBoxNo.Location = New System.Drawing.Point(117, 84)
        Me.lbBoxNo.Name = "lbBoxNo"
        Me.lbBoxNo.Size = New System.Drawing.Size(4, 13)
        Me.lbBoxNo.TabIndex = 12
        Me.lbBoxNo.Text = "-"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(73, 84)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(38, 13)
        Me.LabelControl7.TabIndex = 11
        Me.LabelControl7.Text = "Box No."
        '
        'lbBoxCode
        '
        Me.lbBoxCode.Appearance.ForeColor = System.Drawing.Color.Green
        Me.lbBoxCode.Location = New System.Drawing.Point(117, 65)
        Me.lbBoxCode.Name = "lbBoxCode"
        Me.lbBoxCode.Size = New System.Drawing.Size(4, 13)
        Me.lbBoxCode.TabIndex = 10
        Me.lbBoxCode.Text = "-"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(65, 65)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl6.TabIndex = 9
        Me.LabelControl6.Text = "Box Code"
        '
        'lbQty
        '
        Me.lbQty.Appearance.ForeColor = System.Drawing.Color.Green
        Me.lbQty.Location = New System.Drawing.Point(449, 65)
        Me.lbQty.Name = "lbQty"
        Me.lbQty.Size = New System.Drawing.Size(4, 13)
        Me.lbQty.TabIndex = 8
        Me.lbQty.Text = "-"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(422, 65)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(18, 13)
        Me.LabelControl5.TabIndex = 7
        Me.LabelControl5.Text = "Qty"
        '
        'lbPartNo
        '
        Me.lbPartNo.Appearance.ForeColor = System.Drawing.Color.Green
        Me.lbPartNo.Location = New System.Drawing.Point(449, 46)
        Me.lbPartNo.Name = "lbPartNo"
        Me.lbPartNo.Size = New System.Drawing.Size(4, 13)
        Me.lbPartNo.TabIndex = 6
        Me.lbPartNo.Text = "-"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(400, 46)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(40, 13)
        Me.LabelControl4.TabIndex = 5
        Me.LabelControl4.Text = "Part No."
        '
        'sbAdd
        '
        Me.sbAdd.Location = New System.Drawing.Point(468, 12)
        Me.sbAdd.Name = "sbAdd"
        Me.sbAdd.Size = New System.Drawing.Size(74, 30)
        Me.sbAdd.TabIndex = 4
        Me.sbAdd.Text = "Add"
        '
        'lbLocation
        '
        Me.lbLocation.Appearance.ForeColor = System.Drawing.Color.Green
        Me.lbLocation.Location = New System.Drawing.Point(116, 46)
        Me.lbLocation.Name = "lbLocation"
        Me.lbLocation.Size = New System.Drawing.Size(4, 13)
        Me.lbLocation.TabIndex = 3
        Me.lbLocation.Text = "-"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(69, 46)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(40, 13)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Location"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 15.0!)
        Me.LabelControl1.Location = New System.Drawing.Point(23, 15)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(86, 24)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Serial No."
        '
        'txtSN
        '
        Me.txtSN.Location = New System.Drawing.Point(115, 12)
        Me.txtSN.Name = "txtSN"
        Me.txtSN.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 15.25!)
        Me.txtSN.Properties.Appearance.Options.UseFont = True
        Me.txtSN.Size = New System.Drawing.Size(338, 30)
        Me.txtSN.TabIndex = 0
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.sbClear)
        Me.GroupControl1.Controls.Add(Me.lbBarcode)
        Me.GroupControl1.Controls.Add(Me.LabelControl10)
        Me.GroupControl1.Controls.Add(Me.lbStatus)
        Me.GroupControl1.Controls.Add(Me.LabelControl8)
        Me.GroupControl1.Controls.Add(Me.lbKD)
        Me.GroupControl1.Controls.Add(Me.LabelControl9)
        Me.GroupControl1.Controls.Add(Me.lbBoxNo)
        Me.GroupControl1.Controls.Add(Me.LabelControl7)
        Me.GroupControl1.Controls.Add(Me.lbBoxCode)
        Me.GroupControl1.Controls.Add(Me.LabelControl6)
        Me.GroupControl1.Controls.Add(Me.lbQty)
        Me.GroupControl1.Controls.Add(Me.LabelControl5)
        Me.GroupControl1.Controls.Add(Me.lbPartNo)
        Me.GroupControl1.Controls.Add(Me.LabelControl4)
        Me.GroupControl1.Controls.Add(Me.sbAdd)
        Me.GroupControl1.Controls.Add(Me.lbLocation)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.txtSN)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(1137, 126)
        Me.GroupControl1.TabIndex = 2
        Me.GroupControl1.Text = "GroupControl1"
        '
        'sbClear
        '
        Me.sbClear.Location = New System.Drawing.Point(548, 12)
        Me.sbClear.Name = "sbClear"
        Me.sbClear.Size = New System.Drawing.Size(74, 30)
        Me.sbClear.TabIndex = 19
        Me.sbClear.Text = "Clear"
        '
        'lbBarcode
        '
        Me.lbBarcode.Appearance.ForeColor = System.Drawing.Color.Green
        Me.lbBarcode.Location = New System.Drawing.Point(449, 105)
        Me.lbBarcode.Name = "lbBarcode"
        Me.lbBarcode.Size = New System.Drawing.Size(4, 13)
        Me.lbBarcode.TabIndex = 18
        Me.lbBarcode.Text = "-"
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(404, 105)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(39, 13)
        Me.LabelControl10.TabIndex = 17
        Me.LabelControl10.Text = "Barcode"
        '
        'lbStatus
        '
        Me.lbStatus.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.lbStatus.Location = New System.Drawing.Point(117, 99)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(7, 23)
        Me.lbStatus.TabIndex = 16
        Me.lbStatus.Text = "-"
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(73, 105)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl8.TabIndex = 15
        Me.LabelControl8.Text = "Status"
        '
        'XtraForm27
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1137, 689)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.GroupControl1)
        Me.Name = "XtraForm27"
        Me.Text = "7.1 รับเข้า RM Stock"
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents lbKD As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbBoxNo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbBoxCode As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbQty As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbPartNo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbLocation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lbStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbBarcode As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbClear As DevExpress.XtraEditors.SimpleButton
End Class
