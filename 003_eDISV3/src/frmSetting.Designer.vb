<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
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
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.sbTest = New DevExpress.XtraEditors.SimpleButton()
        Me.sbSave = New DevExpress.XtraEditors.SimpleButton()
        Me.propertyGridControl1 = New DevExpress.XtraVerticalGrid.PropertyGridControl()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.propertyGridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl1.Controls.Add(Me.sbTest)
        Me.GroupControl1.Controls.Add(Me.sbSave)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(330, 45)
        Me.GroupControl1.TabIndex = 0
        '
        'sbTest
        '
        Me.sbTest.Location = New System.Drawing.Point(12, 12)
        Me.sbTest.Name = "sbTest"
        Me.sbTest.Size = New System.Drawing.Size(75, 23)
        Me.sbTest.TabIndex = 0
        Me.sbTest.Text = "Test"
        '
        'sbSave
        '
        Me.sbSave.Location = New System.Drawing.Point(93, 12)
        Me.sbSave.Name = "sbSave"
        Me.sbSave.Size = New System.Drawing.Size(75, 23)
        Me.sbSave.TabIndex = 1
        Me.sbSave.Text = "Save"
        '
        'propertyGridControl1
        '
        Me.propertyGridControl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.propertyGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.propertyGridControl1.Location = New System.Drawing.Point(0, 45)
        Me.propertyGridControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.propertyGridControl1.Name = "propertyGridControl1"
        Me.propertyGridControl1.OptionsBehavior.PropertySort = DevExpress.XtraVerticalGrid.PropertySort.NoSort
        Me.propertyGridControl1.Size = New System.Drawing.Size(330, 249)
        Me.propertyGridControl1.TabIndex = 1
        '
        'frmSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 294)
        Me.Controls.Add(Me.propertyGridControl1)
        Me.Controls.Add(Me.GroupControl1)
        Me.MaximumSize = New System.Drawing.Size(346, 333)
        Me.MinimumSize = New System.Drawing.Size(340, 326)
        Me.Name = "frmSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setting"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.propertyGridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Private WithEvents propertyGridControl1 As DevExpress.XtraVerticalGrid.PropertyGridControl
    Friend WithEvents sbSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbTest As DevExpress.XtraEditors.SimpleButton
End Class
