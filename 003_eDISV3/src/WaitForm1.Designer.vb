<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaitForm1
    Inherits DevExpress.XtraWaitForm.WaitForm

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
        Me.lbCaption = New DevExpress.XtraEditors.LabelControl()
        Me.lbDescription = New DevExpress.XtraEditors.LabelControl()
        Me.SuspendLayout()
        '
        'lbCaption
        '
        Me.lbCaption.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbCaption.Location = New System.Drawing.Point(20, 14)
        Me.lbCaption.Name = "lbCaption"
        Me.lbCaption.Size = New System.Drawing.Size(200, 22)
        Me.lbCaption.TabIndex = 0
        Me.lbCaption.Text = "Please Wait"
        '
        'lbDescription
        '
        Me.lbDescription.Location = New System.Drawing.Point(20, 44)
        Me.lbDescription.Name = "lbDescription"
        Me.lbDescription.Size = New System.Drawing.Size(200, 16)
        Me.lbDescription.TabIndex = 1
        Me.lbDescription.Text = "Loading ..."
        '
        'WaitForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(246, 73)
        Me.Controls.Add(Me.lbDescription)
        Me.Controls.Add(Me.lbCaption)
        Me.Name = "WaitForm1"
        Me.Text = "Please Wait"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lbCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbDescription As DevExpress.XtraEditors.LabelControl
End Class
