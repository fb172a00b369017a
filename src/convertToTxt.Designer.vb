<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class convertToTxt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblOutputFilename = New System.Windows.Forms.Label()
        Me.txtOutputFilename = New System.Windows.Forms.TextBox()
        Me.chkGroupByType = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblOutputFilename
        '
        Me.lblOutputFilename.AutoSize = True
        Me.lblOutputFilename.Location = New System.Drawing.Point(12, 15)
        Me.lblOutputFilename.Name = "lblOutputFilename"
        Me.lblOutputFilename.Size = New System.Drawing.Size(58, 13)
        Me.lblOutputFilename.TabIndex = 0
        Me.lblOutputFilename.Text = "File name:"
        '
        'txtOutputFilename
        '
        Me.txtOutputFilename.Location = New System.Drawing.Point(76, 12)
        Me.txtOutputFilename.Name = "txtOutputFilename"
        Me.txtOutputFilename.Size = New System.Drawing.Size(196, 20)
        Me.txtOutputFilename.TabIndex = 1
        '
        'chkGroupByType
        '
        Me.chkGroupByType.AutoSize = True
        Me.chkGroupByType.Location = New System.Drawing.Point(76, 38)
        Me.chkGroupByType.Name = "chkGroupByType"
        Me.chkGroupByType.Size = New System.Drawing.Size(94, 17)
        Me.chkGroupByType.TabIndex = 2
        Me.chkGroupByType.Text = "Group by type"
        Me.chkGroupByType.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(197, 61)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'convertToTxt
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 96)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkGroupByType)
        Me.Controls.Add(Me.txtOutputFilename)
        Me.Controls.Add(Me.lblOutputFilename)
        Me.Name = "convertToTxt"
        Me.Text = "Convert to txt"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOutputFilename As Label
    Friend WithEvents txtOutputFilename As TextBox
    Friend WithEvents chkGroupByType As CheckBox
    Friend WithEvents btnOK As Button
End Class
