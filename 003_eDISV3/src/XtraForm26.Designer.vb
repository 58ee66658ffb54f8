<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraForm26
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
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPullCode = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtRemark = New DevExpress.XtraEditors.MemoEdit()
        Me.sbAdmin = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.sbAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.sbEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.sbDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.cboLocation = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.sbImport = New DevExpress.XtraEditors.SimpleButton()
        Me.sbClear = New DevExpress.XtraEditors.SimpleButton()
        Me.sbSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.txtImage = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPartno = New DevExpress.XtraEditors.TextEdit()
        Me.txtPartname = New DevExpress.XtraEditors.MemoEdit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupControl1.SuspendLayout
        CType(Me.txtPullCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtRemark.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupControl2.SuspendLayout
        CType(Me.cboLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtImage.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtPartno.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtPartname.Properties, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(327, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(810, 689)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = false
        Me.GridView1.OptionsView.ShowFooter = true
        Me.GridView1.RowHeight = 30
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LabelControl6)
        Me.GroupControl1.Controls.Add(Me.txtPullCode)
        Me.GroupControl1.Controls.Add(Me.LabelControl5)
        Me.GroupControl1.Controls.Add(Me.txtRemark)
        Me.GroupControl1.Controls.Add(Me.sbAdmin)
        Me.GroupControl1.Controls.Add(Me.GroupControl2)
        Me.GroupControl1.Controls.Add(Me.LabelControl4)
        Me.GroupControl1.Controls.Add(Me.cboLocation)
        Me.GroupControl1.Controls.Add(Me.sbImport)
        Me.GroupControl1.Controls.Add(Me.sbClear)
        Me.GroupControl1.Controls.Add(Me.sbSearch)
        Me.GroupControl1.Controls.Add(Me.txtImage)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.txtPartno)
        Me.GroupControl1.Controls.Add(Me.txtPartname)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(327, 689)
        Me.GroupControl1.TabIndex = 2
        Me.GroupControl1.Text = "Commponent "
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(29, 109)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl6.TabIndex = 44
        Me.LabelControl6.Text = "Pull Code"
        '
        'txtPullCode
        '
        Me.txtPullCode.Location = New System.Drawing.Point(80, 106)
        Me.txtPullCode.Name = "txtPullCode"
        Me.txtPullCode.Size = New System.Drawing.Size(237, 20)
        Me.txtPullCode.TabIndex = 2
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(29, 279)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(36, 13)
        Me.LabelControl5.TabIndex = 42
        Me.LabelControl5.Text = "Remark"
        '
        'txtRemark
        '
        Me.txtRemark.Location = New System.Drawing.Point(80, 277)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(237, 37)
        Me.txtRemark.TabIndex = 5
        '
        'sbAdmin
        '
        Me.sbAdmin.Location = New System.Drawing.Point(2, 343)
        Me.sbAdmin.Name = "sbAdmin"
        Me.sbAdmin.Size = New System.Drawing.Size(76, 23)
        Me.sbAdmin.TabIndex = 6
        Me.sbAdmin.Text = "Admin Log In"
        '
        'GroupControl2
        '
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl2.AppearanceCaption.ForeColor = System.Drawing.Color.Red
        Me.GroupControl2.AppearanceCaption.Options.UseFont = true
        Me.GroupControl2.AppearanceCaption.Options.UseForeColor = true
        Me.GroupControl2.Controls.Add(Me.sbAdd)
        Me.GroupControl2.Controls.Add(Me.sbEdit)
        Me.GroupControl2.Controls.Add(Me.sbDelete)
        Me.GroupControl2.Location = New System.Drawing.Point(80, 320)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(237, 56)
        Me.GroupControl2.TabIndex = 19
        Me.GroupControl2.Text = "Administrator Control"
        '
        'sbAdd
        '
        Me.sbAdd.Location = New System.Drawing.Point(5, 23)
        Me.sbAdd.Name = "sbAdd"
        Me.sbAdd.Size = New System.Drawing.Size(71, 23)
        Me.sbAdd.TabIndex = 0
        Me.sbAdd.Text = "Add"
        '
        'sbEdit
        '
        Me.sbEdit.Location = New System.Drawing.Point(82, 23)
        Me.sbEdit.Name = "sbEdit"
        Me.sbEdit.Size = New System.Drawing.Size(69, 23)
        Me.sbEdit.TabIndex = 1
        Me.sbEdit.Text = "Edit"
        '
        'sbDelete
        '
        Me.sbDelete.Location = New System.Drawing.Point(157, 23)
        Me.sbDelete.Name = "sbDelete"
        Me.sbDelete.Size = New System.Drawing.Size(69, 23)
        Me.sbDelete.TabIndex = 2
        Me.sbDelete.Text = "Delete"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(25, 254)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(40, 13)
        Me.LabelControl4.TabIndex = 18
        Me.LabelControl4.Text = "Location"
        '
        'cboLocation
        '
        Me.cboLocation.Location = New System.Drawing.Point(80, 251)
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLocation.Size = New System.Drawing.Size(237, 20)
        Me.cboLocation.TabIndex = 4
        '
        'sbImport
        '
        Me.sbImport.Location = New System.Drawing.Point(148, 417)
        Me.sbImport.Name = "sbImport"
        Me.sbImport.Size = New System.Drawing.Size(114, 37)
        Me.sbImport.TabIndex = 10
        Me.sbImport.Text = "Import"
        Me.sbImport.Visible = false
        '
        'sbClear
        '
        Me.sbClear.Location = New System.Drawing.Point(162, 382)
        Me.sbClear.Name = "sbClear"
        Me.sbClear.Size = New System.Drawing.Size(69, 23)
        Me.sbClear.TabIndex = 8
        Me.sbClear.Text = "Clear"
        '
        'sbSearch
        '
        Me.sbSearch.Location = New System.Drawing.Point(85, 382)
        Me.sbSearch.Name = "sbSearch"
        Me.sbSearch.Size = New System.Drawing.Size(71, 23)
        Me.sbSearch.TabIndex = 7
        Me.sbSearch.Text = "Search"
        '
        'txtImage
        '
        Me.txtImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtImage.Location = New System.Drawing.Point(80, 132)
        Me.txtImage.Name = "txtImage"
        Me.txtImage.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.txtImage.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        Me.txtImage.Properties.ZoomAccelerationFactor = 1.0R
        Me.txtImage.Size = New System.Drawing.Size(237, 113)
        Me.txtImage.TabIndex = 3
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(35, 132)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(30, 13)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "Image"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(15, 50)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Part Name"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(5, 26)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Part Number"
        '
        'txtPartno
        '
        Me.txtPartno.Location = New System.Drawing.Point(80, 23)
        Me.txtPartno.Name = "txtPartno"
        Me.txtPartno.Size = New System.Drawing.Size(237, 20)
        Me.txtPartno.TabIndex = 0
        '
        'txtPartname
        '
        Me.txtPartname.Location = New System.Drawing.Point(80, 49)
        Me.txtPartname.Name = "txtPartname"
        Me.txtPartname.Size = New System.Drawing.Size(237, 51)
        Me.txtPartname.TabIndex = 1
        '
        'XtraForm26
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1137, 689)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.GroupControl1)
        Me.Name = "XtraForm26"
        Me.Text = "Component Master"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupControl1.ResumeLayout(false)
        Me.GroupControl1.PerformLayout
        CType(Me.txtPullCode.Properties, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtRemark.Properties, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupControl2.ResumeLayout(false)
        CType(Me.cboLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtImage.Properties, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtPartno.Properties, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtPartname.Properties, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents sbImport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtImage As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPartno As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPartname As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboLocation As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents sbAdmin As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRemark As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPullCode As DevExpress.XtraEditors.TextEdit
End Class
