<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraForm60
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
        Me.txtType = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMODEL = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.txtCode = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.txtFG = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.txtETEST = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSerial = New DevExpress.XtraEditors.TextEdit()
        Me.lbSN_Status = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.sbClear = New DevExpress.XtraEditors.SimpleButton()
        Me.txtMaterialName = New DevExpress.XtraEditors.MemoEdit()
        Me.txtDate = New DevExpress.XtraEditors.TextEdit()
        Me.txtMaterial = New DevExpress.XtraEditors.TextEdit()
        Me.sbEnter = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMODEL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtETEST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSerial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaterialName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaterial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 265)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1904, 776)
        Me.GridControl1.TabIndex = 15
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'txtType
        '
        Me.txtType.Location = New System.Drawing.Point(511, 124)
        Me.txtType.Name = "txtType"
        Me.txtType.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtType.Properties.ReadOnly = True
        Me.txtType.Size = New System.Drawing.Size(221, 20)
        Me.txtType.TabIndex = 92
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(471, 127)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl4.TabIndex = 91
        Me.LabelControl4.Text = "TYPE :"
        '
        'txtMODEL
        '
        Me.txtMODEL.Location = New System.Drawing.Point(511, 74)
        Me.txtMODEL.Name = "txtMODEL"
        Me.txtMODEL.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMODEL.Properties.ReadOnly = True
        Me.txtMODEL.Size = New System.Drawing.Size(221, 20)
        Me.txtMODEL.TabIndex = 90
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(464, 77)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(41, 13)
        Me.LabelControl13.TabIndex = 89
        Me.LabelControl13.Text = "MODEL :"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(511, 98)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCode.Properties.ReadOnly = True
        Me.txtCode.Size = New System.Drawing.Size(221, 20)
        Me.txtCode.TabIndex = 88
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(467, 101)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(35, 13)
        Me.LabelControl11.TabIndex = 87
        Me.LabelControl11.Text = "CODE :"
        '
        'txtFG
        '
        Me.txtFG.Location = New System.Drawing.Point(163, 17)
        Me.txtFG.Name = "txtFG"
        Me.txtFG.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFG.Size = New System.Drawing.Size(221, 20)
        Me.txtFG.TabIndex = 85
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(98, 20)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl6.TabIndex = 84
        Me.LabelControl6.Text = "SERIALNO :"
        '
        'txtETEST
        '
        Me.txtETEST.Location = New System.Drawing.Point(163, 149)
        Me.txtETEST.Name = "txtETEST"
        Me.txtETEST.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtETEST.Properties.Appearance.Options.UseBackColor = True
        Me.txtETEST.Properties.AppearanceFocused.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtETEST.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.txtETEST.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtETEST.Size = New System.Drawing.Size(595, 20)
        Me.txtETEST.TabIndex = 83
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(80, 152)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(77, 13)
        Me.LabelControl5.TabIndex = 82
        Me.LabelControl5.Text = "ETEST VALUES :"
        '
        'txtSerial
        '
        Me.txtSerial.Location = New System.Drawing.Point(163, 42)
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerial.Properties.ReadOnly = True
        Me.txtSerial.Size = New System.Drawing.Size(221, 20)
        Me.txtSerial.TabIndex = 81
        '
        'lbSN_Status
        '
        Me.lbSN_Status.Appearance.BackColor = System.Drawing.Color.White
        Me.lbSN_Status.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lbSN_Status.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbSN_Status.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbSN_Status.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbSN_Status.Location = New System.Drawing.Point(163, 175)
        Me.lbSN_Status.Name = "lbSN_Status"
        Me.lbSN_Status.Size = New System.Drawing.Size(595, 28)
        Me.lbSN_Status.TabIndex = 73
        Me.lbSN_Status.Text = "-"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(95, 49)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl1.TabIndex = 70
        Me.LabelControl1.Text = "SERIAL NO :"
        '
        'sbClear
        '
        Me.sbClear.Location = New System.Drawing.Point(459, 11)
        Me.sbClear.Name = "sbClear"
        Me.sbClear.Size = New System.Drawing.Size(74, 33)
        Me.sbClear.TabIndex = 68
        Me.sbClear.Text = "CLEAR ITEMS"
        '
        'txtMaterialName
        '
        Me.txtMaterialName.Location = New System.Drawing.Point(163, 100)
        Me.txtMaterialName.Name = "txtMaterialName"
        Me.txtMaterialName.Properties.ReadOnly = True
        Me.txtMaterialName.Size = New System.Drawing.Size(221, 43)
        Me.txtMaterialName.TabIndex = 54
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(511, 46)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Properties.ReadOnly = True
        Me.txtDate.Size = New System.Drawing.Size(221, 20)
        Me.txtDate.TabIndex = 50
        '
        'txtMaterial
        '
        Me.txtMaterial.Location = New System.Drawing.Point(163, 74)
        Me.txtMaterial.Name = "txtMaterial"
        Me.txtMaterial.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaterial.Properties.ReadOnly = True
        Me.txtMaterial.Size = New System.Drawing.Size(221, 20)
        Me.txtMaterial.TabIndex = 49
        '
        'sbEnter
        '
        Me.sbEnter.Location = New System.Drawing.Point(390, 10)
        Me.sbEnter.Name = "sbEnter"
        Me.sbEnter.Size = New System.Drawing.Size(63, 33)
        Me.sbEnter.TabIndex = 46
        Me.sbEnter.Text = "ENTER"
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(402, 49)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(103, 13)
        Me.LabelControl10.TabIndex = 44
        Me.LabelControl10.Text = "BASIC FINISH DATE :"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(68, 102)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(88, 13)
        Me.LabelControl3.TabIndex = 40
        Me.LabelControl3.Text = "MATERIAL NAME :"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(99, 76)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl2.TabIndex = 39
        Me.LabelControl2.Text = "MATERIAL :"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.txtType)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.txtMODEL)
        Me.PanelControl1.Controls.Add(Me.LabelControl13)
        Me.PanelControl1.Controls.Add(Me.txtCode)
        Me.PanelControl1.Controls.Add(Me.LabelControl11)
        Me.PanelControl1.Controls.Add(Me.txtFG)
        Me.PanelControl1.Controls.Add(Me.LabelControl6)
        Me.PanelControl1.Controls.Add(Me.txtETEST)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.txtSerial)
        Me.PanelControl1.Controls.Add(Me.lbSN_Status)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.sbClear)
        Me.PanelControl1.Controls.Add(Me.txtMaterialName)
        Me.PanelControl1.Controls.Add(Me.txtDate)
        Me.PanelControl1.Controls.Add(Me.txtMaterial)
        Me.PanelControl1.Controls.Add(Me.sbEnter)
        Me.PanelControl1.Controls.Add(Me.LabelControl10)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1904, 265)
        Me.PanelControl1.TabIndex = 14
        '
        'XtraForm60
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1904, 1041)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "XtraForm60"
        Me.Text = "E-Test Trial"
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMODEL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtETEST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSerial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaterialName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaterial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents txtType As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtMODEL As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Private WithEvents txtFG As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtETEST As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSerial As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbSN_Status As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtMaterialName As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtDate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtMaterial As DevExpress.XtraEditors.TextEdit
    Friend WithEvents sbEnter As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
End Class
