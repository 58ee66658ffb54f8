Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraForm57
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraForm57))
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.GalleryControl1 = New DevExpress.XtraBars.Ribbon.GalleryControl()
        Me.GalleryControlClient1 = New DevExpress.XtraBars.Ribbon.GalleryControlClient()
        Me.PanelControl10 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.DateEdit1 = New DevExpress.XtraEditors.DateEdit()
        Me.cboSN = New DevExpress.XtraEditors.LookUpEdit()
        Me.cboPart = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.lbSN_Status = New DevExpress.XtraEditors.LabelControl()
        Me.txtType = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.sbClear = New DevExpress.XtraEditors.SimpleButton()
        Me.txtMODEL = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMaterialName = New DevExpress.XtraEditors.MemoEdit()
        Me.txtCode = New DevExpress.XtraEditors.TextEdit()
        Me.txtDate = New DevExpress.XtraEditors.TextEdit()
        Me.txtMaterial = New DevExpress.XtraEditors.TextEdit()
        Me.sbEnter = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PanelControl6 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl7 = New DevExpress.XtraEditors.PanelControl()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.lbCompQty = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl8 = New DevExpress.XtraEditors.PanelControl()
        Me.GridControl2 = New DevExpress.XtraGrid.GridControl()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PanelControl9 = New DevExpress.XtraEditors.PanelControl()
        Me.lbTempBarcode = New DevExpress.XtraEditors.LabelControl()
        Me.lbComponentStatus = New DevExpress.XtraEditors.LabelControl()
        Me.txtBarcode = New DevExpress.XtraEditors.TextEdit()
        Me.PanelControl11 = New DevExpress.XtraEditors.PanelControl()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.GridControl3 = New DevExpress.XtraGrid.GridControl()
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PanelControl12 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.GalleryControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GalleryControl1.SuspendLayout()
        CType(Me.PanelControl10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl10.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.DateEdit1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMODEL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaterialName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaterial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl6.SuspendLayout()
        CType(Me.PanelControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl7.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.SuspendLayout()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        CType(Me.PanelControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl8.SuspendLayout()
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl9.SuspendLayout()
        CType(Me.txtBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl11.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.GridControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl12.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelControl4
        '
        Me.PanelControl4.Controls.Add(Me.GalleryControl1)
        Me.PanelControl4.Controls.Add(Me.PanelControl10)
        Me.PanelControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl4.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(520, 821)
        Me.PanelControl4.TabIndex = 4
        '
        'GalleryControl1
        '
        Me.GalleryControl1.Controls.Add(Me.GalleryControlClient1)
        Me.GalleryControl1.DesignGalleryGroupIndex = 0
        Me.GalleryControl1.DesignGalleryItemIndex = 0
        Me.GalleryControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GalleryControl1.Gallery.ShowItemText = True
        Me.GalleryControl1.Location = New System.Drawing.Point(2, 42)
        Me.GalleryControl1.Name = "GalleryControl1"
        Me.GalleryControl1.Size = New System.Drawing.Size(516, 777)
        Me.GalleryControl1.TabIndex = 4
        Me.GalleryControl1.Text = "GalleryControl1"
        '
        'GalleryControlClient1
        '
        Me.GalleryControlClient1.GalleryControl = Me.GalleryControl1
        Me.GalleryControlClient1.Location = New System.Drawing.Point(2, 2)
        Me.GalleryControlClient1.Size = New System.Drawing.Size(495, 773)
        '
        'PanelControl10
        '
        Me.PanelControl10.Controls.Add(Me.LabelControl21)
        Me.PanelControl10.Controls.Add(Me.PictureBox4)
        Me.PanelControl10.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl10.Location = New System.Drawing.Point(2, 2)
        Me.PanelControl10.Name = "PanelControl10"
        Me.PanelControl10.Size = New System.Drawing.Size(516, 40)
        Me.PanelControl10.TabIndex = 3
        '
        'LabelControl21
        '
        Me.LabelControl21.Location = New System.Drawing.Point(57, 11)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(85, 13)
        Me.LabelControl21.TabIndex = 30
        Me.LabelControl21.Text = "IMAGES EXAMPLE"
        '
        'PictureBox4
        '
        Me.PictureBox4.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(40, 36)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox4.TabIndex = 29
        Me.PictureBox4.TabStop = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LabelControl6)
        Me.PanelControl1.Controls.Add(Me.DateEdit1)
        Me.PanelControl1.Controls.Add(Me.cboSN)
        Me.PanelControl1.Controls.Add(Me.cboPart)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.lbSN_Status)
        Me.PanelControl1.Controls.Add(Me.txtType)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.sbClear)
        Me.PanelControl1.Controls.Add(Me.txtMODEL)
        Me.PanelControl1.Controls.Add(Me.LabelControl13)
        Me.PanelControl1.Controls.Add(Me.txtMaterialName)
        Me.PanelControl1.Controls.Add(Me.txtCode)
        Me.PanelControl1.Controls.Add(Me.txtDate)
        Me.PanelControl1.Controls.Add(Me.txtMaterial)
        Me.PanelControl1.Controls.Add(Me.sbEnter)
        Me.PanelControl1.Controls.Add(Me.LabelControl11)
        Me.PanelControl1.Controls.Add(Me.LabelControl10)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1904, 220)
        Me.PanelControl1.TabIndex = 11
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(81, 12)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(61, 13)
        Me.LabelControl6.TabIndex = 78
        Me.LabelControl6.Text = "DATE NOW :"
        '
        'DateEdit1
        '
        Me.DateEdit1.EditValue = Nothing
        Me.DateEdit1.Location = New System.Drawing.Point(149, 3)
        Me.DateEdit1.Name = "DateEdit1"
        Me.DateEdit1.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DateEdit1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 16.25!)
        Me.DateEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.DateEdit1.Properties.Appearance.Options.UseFont = True
        Me.DateEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit1.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit1.Size = New System.Drawing.Size(221, 34)
        Me.DateEdit1.TabIndex = 77
        '
        'cboSN
        '
        Me.cboSN.Location = New System.Drawing.Point(522, 38)
        Me.cboSN.Name = "cboSN"
        Me.cboSN.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 16.25!)
        Me.cboSN.Properties.Appearance.Options.UseFont = True
        Me.cboSN.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.cboSN.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSN.Properties.NullText = ""
        Me.cboSN.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cboSN.Size = New System.Drawing.Size(222, 34)
        Me.cboSN.TabIndex = 76
        '
        'cboPart
        '
        Me.cboPart.Location = New System.Drawing.Point(148, 40)
        Me.cboPart.Name = "cboPart"
        Me.cboPart.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 16.25!)
        Me.cboPart.Properties.Appearance.Options.UseFont = True
        Me.cboPart.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.cboPart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPart.Properties.NullText = ""
        Me.cboPart.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cboPart.Size = New System.Drawing.Size(222, 34)
        Me.cboPart.TabIndex = 75
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(91, 50)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(51, 13)
        Me.LabelControl5.TabIndex = 74
        Me.LabelControl5.Text = "PART NO :"
        '
        'lbSN_Status
        '
        Me.lbSN_Status.Appearance.BackColor = System.Drawing.Color.White
        Me.lbSN_Status.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lbSN_Status.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbSN_Status.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbSN_Status.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbSN_Status.Location = New System.Drawing.Point(149, 174)
        Me.lbSN_Status.Name = "lbSN_Status"
        Me.lbSN_Status.Size = New System.Drawing.Size(595, 28)
        Me.lbSN_Status.TabIndex = 73
        Me.lbSN_Status.Text = "-"
        '
        'txtType
        '
        Me.txtType.Location = New System.Drawing.Point(523, 130)
        Me.txtType.Name = "txtType"
        Me.txtType.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtType.Properties.ReadOnly = True
        Me.txtType.Size = New System.Drawing.Size(221, 20)
        Me.txtType.TabIndex = 72
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(483, 133)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl4.TabIndex = 71
        Me.LabelControl4.Text = "TYPE :"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(419, 49)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(97, 13)
        Me.LabelControl1.TabIndex = 70
        Me.LabelControl1.Text = "E-TEST SERIAL NO :"
        '
        'sbClear
        '
        Me.sbClear.Location = New System.Drawing.Point(819, 40)
        Me.sbClear.Name = "sbClear"
        Me.sbClear.Size = New System.Drawing.Size(74, 33)
        Me.sbClear.TabIndex = 68
        Me.sbClear.Text = "CLEAR ITEMS"
        '
        'txtMODEL
        '
        Me.txtMODEL.Location = New System.Drawing.Point(149, 148)
        Me.txtMODEL.Name = "txtMODEL"
        Me.txtMODEL.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMODEL.Properties.ReadOnly = True
        Me.txtMODEL.Size = New System.Drawing.Size(221, 20)
        Me.txtMODEL.TabIndex = 67
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(102, 151)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(41, 13)
        Me.LabelControl13.TabIndex = 66
        Me.LabelControl13.Text = "MODEL :"
        '
        'txtMaterialName
        '
        Me.txtMaterialName.Location = New System.Drawing.Point(149, 101)
        Me.txtMaterialName.Name = "txtMaterialName"
        Me.txtMaterialName.Properties.ReadOnly = True
        Me.txtMaterialName.Size = New System.Drawing.Size(221, 43)
        Me.txtMaterialName.TabIndex = 54
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(523, 104)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCode.Properties.ReadOnly = True
        Me.txtCode.Size = New System.Drawing.Size(221, 20)
        Me.txtCode.TabIndex = 51
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(523, 78)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Properties.ReadOnly = True
        Me.txtDate.Size = New System.Drawing.Size(221, 20)
        Me.txtDate.TabIndex = 50
        '
        'txtMaterial
        '
        Me.txtMaterial.Location = New System.Drawing.Point(149, 75)
        Me.txtMaterial.Name = "txtMaterial"
        Me.txtMaterial.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaterial.Properties.ReadOnly = True
        Me.txtMaterial.Size = New System.Drawing.Size(221, 20)
        Me.txtMaterial.TabIndex = 49
        '
        'sbEnter
        '
        Me.sbEnter.Location = New System.Drawing.Point(750, 39)
        Me.sbEnter.Name = "sbEnter"
        Me.sbEnter.Size = New System.Drawing.Size(63, 33)
        Me.sbEnter.TabIndex = 46
        Me.sbEnter.Text = "ENTER"
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(479, 107)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(35, 13)
        Me.LabelControl11.TabIndex = 45
        Me.LabelControl11.Text = "CODE :"
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(414, 81)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(103, 13)
        Me.LabelControl10.TabIndex = 44
        Me.LabelControl10.Text = "BASIC FINISH DATE :"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(54, 103)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(88, 13)
        Me.LabelControl3.TabIndex = 40
        Me.LabelControl3.Text = "MATERIAL NAME :"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(85, 77)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl2.TabIndex = 39
        Me.LabelControl2.Text = "MATERIAL :"
        '
        'PictureBox6
        '
        Me.PictureBox6.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(40, 36)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox6.TabIndex = 28
        Me.PictureBox6.TabStop = False
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(50, 12)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(77, 13)
        Me.LabelControl8.TabIndex = 7
        Me.LabelControl8.Text = "PRINT HISTORY"
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(2, 42)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(590, 544)
        Me.GridControl1.TabIndex = 2
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'PanelControl6
        '
        Me.PanelControl6.Controls.Add(Me.GridControl1)
        Me.PanelControl6.Controls.Add(Me.PanelControl7)
        Me.PanelControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl6.Location = New System.Drawing.Point(2, 2)
        Me.PanelControl6.Name = "PanelControl6"
        Me.PanelControl6.Size = New System.Drawing.Size(594, 588)
        Me.PanelControl6.TabIndex = 2
        '
        'PanelControl7
        '
        Me.PanelControl7.Controls.Add(Me.PictureBox3)
        Me.PanelControl7.Controls.Add(Me.LabelControl18)
        Me.PanelControl7.Controls.Add(Me.lbCompQty)
        Me.PanelControl7.Controls.Add(Me.LabelControl16)
        Me.PanelControl7.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl7.Location = New System.Drawing.Point(2, 2)
        Me.PanelControl7.Name = "PanelControl7"
        Me.PanelControl7.Size = New System.Drawing.Size(590, 40)
        Me.PanelControl7.TabIndex = 1
        '
        'PictureBox3
        '
        Me.PictureBox3.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(40, 36)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 28
        Me.PictureBox3.TabStop = False
        '
        'LabelControl18
        '
        Me.LabelControl18.Location = New System.Drawing.Point(193, 11)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(30, 13)
        Me.LabelControl18.TabIndex = 11
        Me.LabelControl18.Text = "ITEMS"
        '
        'lbCompQty
        '
        Me.lbCompQty.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbCompQty.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbCompQty.Location = New System.Drawing.Point(168, 11)
        Me.lbCompQty.Name = "lbCompQty"
        Me.lbCompQty.Size = New System.Drawing.Size(8, 13)
        Me.lbCompQty.TabIndex = 10
        Me.lbCompQty.Text = "X"
        '
        'LabelControl16
        '
        Me.LabelControl16.Location = New System.Drawing.Point(50, 11)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(106, 13)
        Me.LabelControl16.TabIndex = 7
        Me.LabelControl16.Text = "COMPONENT CHECK :"
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.PanelControl6)
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl3.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(598, 592)
        Me.PanelControl3.TabIndex = 3
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        '
        'SplitContainerControl2.Panel1
        '
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.PanelControl3)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        '
        'SplitContainerControl2.Panel2
        '
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.PanelControl5)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(1379, 592)
        Me.SplitContainerControl2.SplitterPosition = 598
        Me.SplitContainerControl2.TabIndex = 3
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'PanelControl5
        '
        Me.PanelControl5.Controls.Add(Me.PanelControl8)
        Me.PanelControl5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl5.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl5.Name = "PanelControl5"
        Me.PanelControl5.Size = New System.Drawing.Size(776, 592)
        Me.PanelControl5.TabIndex = 5
        '
        'PanelControl8
        '
        Me.PanelControl8.Controls.Add(Me.GridControl2)
        Me.PanelControl8.Controls.Add(Me.PanelControl9)
        Me.PanelControl8.Controls.Add(Me.txtBarcode)
        Me.PanelControl8.Controls.Add(Me.PanelControl11)
        Me.PanelControl8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl8.Location = New System.Drawing.Point(2, 2)
        Me.PanelControl8.Name = "PanelControl8"
        Me.PanelControl8.Size = New System.Drawing.Size(772, 588)
        Me.PanelControl8.TabIndex = 3
        '
        'GridControl2
        '
        Me.GridControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl2.Location = New System.Drawing.Point(2, 147)
        Me.GridControl2.MainView = Me.GridView2
        Me.GridControl2.Name = "GridControl2"
        Me.GridControl2.Size = New System.Drawing.Size(768, 439)
        Me.GridControl2.TabIndex = 23
        Me.GridControl2.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.GridControl2
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.ReadOnly = True
        Me.GridView2.OptionsView.ShowFooter = True
        Me.GridView2.OptionsView.ShowGroupPanel = False
        '
        'PanelControl9
        '
        Me.PanelControl9.Controls.Add(Me.lbTempBarcode)
        Me.PanelControl9.Controls.Add(Me.lbComponentStatus)
        Me.PanelControl9.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl9.Location = New System.Drawing.Point(2, 78)
        Me.PanelControl9.Name = "PanelControl9"
        Me.PanelControl9.Size = New System.Drawing.Size(768, 69)
        Me.PanelControl9.TabIndex = 22
        '
        'lbTempBarcode
        '
        Me.lbTempBarcode.Appearance.BackColor = System.Drawing.Color.White
        Me.lbTempBarcode.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lbTempBarcode.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbTempBarcode.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbTempBarcode.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbTempBarcode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbTempBarcode.Location = New System.Drawing.Point(2, 39)
        Me.lbTempBarcode.Name = "lbTempBarcode"
        Me.lbTempBarcode.Size = New System.Drawing.Size(764, 28)
        Me.lbTempBarcode.TabIndex = 19
        Me.lbTempBarcode.Text = "-"
        '
        'lbComponentStatus
        '
        Me.lbComponentStatus.Appearance.Font = New System.Drawing.Font("Tahoma", 15.25!)
        Me.lbComponentStatus.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lbComponentStatus.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbComponentStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbComponentStatus.Location = New System.Drawing.Point(2, 2)
        Me.lbComponentStatus.Name = "lbComponentStatus"
        Me.lbComponentStatus.Size = New System.Drawing.Size(764, 37)
        Me.lbComponentStatus.TabIndex = 8
        Me.lbComponentStatus.Text = "-"
        '
        'txtBarcode
        '
        Me.txtBarcode.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtBarcode.EditValue = ""
        Me.txtBarcode.Location = New System.Drawing.Point(2, 42)
        Me.txtBarcode.Name = "txtBarcode"
        Me.txtBarcode.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBarcode.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 18.25!)
        Me.txtBarcode.Properties.Appearance.Options.UseBackColor = True
        Me.txtBarcode.Properties.Appearance.Options.UseFont = True
        Me.txtBarcode.Properties.AppearanceFocused.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBarcode.Properties.AppearanceFocused.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBarcode.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.txtBarcode.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBarcode.Size = New System.Drawing.Size(768, 36)
        Me.txtBarcode.TabIndex = 21
        '
        'PanelControl11
        '
        Me.PanelControl11.Controls.Add(Me.PictureBox2)
        Me.PanelControl11.Controls.Add(Me.LabelControl9)
        Me.PanelControl11.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl11.Location = New System.Drawing.Point(2, 2)
        Me.PanelControl11.Name = "PanelControl11"
        Me.PanelControl11.Size = New System.Drawing.Size(768, 40)
        Me.PanelControl11.TabIndex = 20
        '
        'PictureBox2
        '
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(40, 36)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 27
        Me.PictureBox2.TabStop = False
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(49, 11)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(147, 13)
        Me.LabelControl9.TabIndex = 7
        Me.LabelControl9.Text = "SCAN COMPONENT BARCODE "
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 220)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.SplitContainerControl2)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.PanelControl2)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.PanelControl4)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(1904, 821)
        Me.SplitContainerControl1.SplitterPosition = 1379
        Me.SplitContainerControl1.TabIndex = 12
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.GridControl3)
        Me.PanelControl2.Controls.Add(Me.PanelControl12)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl2.Location = New System.Drawing.Point(0, 592)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(1379, 229)
        Me.PanelControl2.TabIndex = 2
        '
        'GridControl3
        '
        Me.GridControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl3.Location = New System.Drawing.Point(2, 42)
        Me.GridControl3.MainView = Me.GridView3
        Me.GridControl3.Name = "GridControl3"
        Me.GridControl3.Size = New System.Drawing.Size(1375, 185)
        Me.GridControl3.TabIndex = 27
        Me.GridControl3.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView3})
        '
        'GridView3
        '
        Me.GridView3.GridControl = Me.GridControl3
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsBehavior.ReadOnly = True
        Me.GridView3.OptionsView.ShowGroupPanel = False
        '
        'PanelControl12
        '
        Me.PanelControl12.Controls.Add(Me.PictureBox6)
        Me.PanelControl12.Controls.Add(Me.LabelControl8)
        Me.PanelControl12.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl12.Location = New System.Drawing.Point(2, 2)
        Me.PanelControl12.Name = "PanelControl12"
        Me.PanelControl12.Size = New System.Drawing.Size(1375, 40)
        Me.PanelControl12.TabIndex = 26
        '
        'XtraForm57
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1904, 1041)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "XtraForm57"
        Me.Text = "Ass'y Console For ETEST"
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        CType(Me.GalleryControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GalleryControl1.ResumeLayout(False)
        CType(Me.PanelControl10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl10.ResumeLayout(False)
        Me.PanelControl10.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.DateEdit1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMODEL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaterialName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaterial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl6.ResumeLayout(False)
        CType(Me.PanelControl7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl7.ResumeLayout(False)
        Me.PanelControl7.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        CType(Me.PanelControl8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl8.ResumeLayout(False)
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl9.ResumeLayout(False)
        CType(Me.txtBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl11.ResumeLayout(False)
        Me.PanelControl11.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.GridControl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl12.ResumeLayout(False)
        Me.PanelControl12.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl4 As PanelControl
    Friend WithEvents GalleryControl1 As DevExpress.XtraBars.Ribbon.GalleryControl
    Friend WithEvents GalleryControlClient1 As DevExpress.XtraBars.Ribbon.GalleryControlClient
    Friend WithEvents PanelControl10 As PanelControl
    Friend WithEvents LabelControl21 As LabelControl
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents PanelControl1 As PanelControl
    Friend WithEvents LabelControl6 As LabelControl
    Friend WithEvents DateEdit1 As DateEdit
    Friend WithEvents cboSN As LookUpEdit
    Friend WithEvents cboPart As LookUpEdit
    Friend WithEvents LabelControl5 As LabelControl
    Friend WithEvents lbSN_Status As LabelControl
    Friend WithEvents txtType As TextEdit
    Friend WithEvents LabelControl4 As LabelControl
    Friend WithEvents LabelControl1 As LabelControl
    Friend WithEvents sbClear As SimpleButton
    Friend WithEvents txtMODEL As TextEdit
    Friend WithEvents LabelControl13 As LabelControl
    Friend WithEvents txtMaterialName As MemoEdit
    Friend WithEvents txtCode As TextEdit
    Friend WithEvents txtDate As TextEdit
    Friend WithEvents txtMaterial As TextEdit
    Friend WithEvents sbEnter As SimpleButton
    Friend WithEvents LabelControl11 As LabelControl
    Friend WithEvents LabelControl10 As LabelControl
    Friend WithEvents LabelControl3 As LabelControl
    Friend WithEvents LabelControl2 As LabelControl
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents LabelControl8 As LabelControl
    Friend WithEvents GridControl1 As GridControl
    Friend WithEvents GridView1 As GridView
    Friend WithEvents PanelControl6 As PanelControl
    Friend WithEvents PanelControl7 As PanelControl
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents LabelControl18 As LabelControl
    Friend WithEvents lbCompQty As LabelControl
    Friend WithEvents LabelControl16 As LabelControl
    Friend WithEvents PanelControl3 As PanelControl
    Friend WithEvents SplitContainerControl2 As SplitContainerControl
    Friend WithEvents PanelControl5 As PanelControl
    Friend WithEvents PanelControl8 As PanelControl
    Friend WithEvents GridControl2 As GridControl
    Friend WithEvents GridView2 As GridView
    Friend WithEvents PanelControl9 As PanelControl
    Friend WithEvents lbTempBarcode As LabelControl
    Friend WithEvents lbComponentStatus As LabelControl
    Friend WithEvents txtBarcode As TextEdit
    Friend WithEvents PanelControl11 As PanelControl
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents LabelControl9 As LabelControl
    Friend WithEvents SplitContainerControl1 As SplitContainerControl
    Friend WithEvents PanelControl2 As PanelControl
    Friend WithEvents GridControl3 As GridControl
    Friend WithEvents GridView3 As GridView
    Friend WithEvents PanelControl12 As PanelControl
End Class
