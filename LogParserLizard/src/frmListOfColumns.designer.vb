<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListOfColumns
    Inherits System.Windows.Forms.Form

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
        Me.txtColumns = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtColumns
        '
        Me.txtColumns.Location = New System.Drawing.Point(12, 14)
        Me.txtColumns.Multiline = True
        Me.txtColumns.Name = "txtColumns"
        Me.txtColumns.ReadOnly = True
        Me.txtColumns.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtColumns.Size = New System.Drawing.Size(378, 241)
        Me.txtColumns.TabIndex = 0
        '
        'frmListOfColumns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(401, 266)
        Me.Controls.Add(Me.txtColumns)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListOfColumns"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "List Of Columns"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtColumns As System.Windows.Forms.TextBox
End Class
