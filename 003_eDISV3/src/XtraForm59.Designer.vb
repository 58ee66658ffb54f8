<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraForm59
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtKey = New DevExpress.XtraEditors.TextEdit()
        Me.sbSave = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.txtKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(24, 27)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "E-Test Key :"
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(100, 24)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey.Properties.MaxLength = 1
        Me.txtKey.Size = New System.Drawing.Size(60, 20)
        Me.txtKey.TabIndex = 1
        '
        'sbSave
        '
        Me.sbSave.Location = New System.Drawing.Point(180, 22)
        Me.sbSave.Name = "sbSave"
        Me.sbSave.Size = New System.Drawing.Size(75, 23)
        Me.sbSave.TabIndex = 2
        Me.sbSave.Text = "Save"
        '
        'XtraForm59
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(290, 72)
        Me.Controls.Add(Me.sbSave)
        Me.Controls.Add(Me.txtKey)
        Me.Controls.Add(Me.LabelControl1)
        Me.Name = "XtraForm59"
        Me.Text = "Key E-Test"
        CType(Me.txtKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtKey As DevExpress.XtraEditors.TextEdit
    Friend WithEvents sbSave As DevExpress.XtraEditors.SimpleButton
End Class
