<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineTypeFromFile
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
        Me.ButtonFile = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.LabelAvailableLineTypes = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCANCEL = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ButtonFile
        '
        Me.ButtonFile.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonFile.Location = New System.Drawing.Point(13, 13)
        Me.ButtonFile.Name = "ButtonFile"
        Me.ButtonFile.Size = New System.Drawing.Size(75, 23)
        Me.ButtonFile.TabIndex = 0
        Me.ButtonFile.Text = "File..."
        Me.ButtonFile.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(95, 13)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(393, 20)
        Me.TextBox1.TabIndex = 1
        '
        'ListView1
        '
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(12, 65)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(476, 229)
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'LabelAvailableLineTypes
        '
        Me.LabelAvailableLineTypes.AutoSize = True
        Me.LabelAvailableLineTypes.Location = New System.Drawing.Point(10, 49)
        Me.LabelAvailableLineTypes.Name = "LabelAvailableLineTypes"
        Me.LabelAvailableLineTypes.Size = New System.Drawing.Size(100, 13)
        Me.LabelAvailableLineTypes.TabIndex = 3
        Me.LabelAvailableLineTypes.Text = "Available line types:"
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOK.Enabled = False
        Me.ButtonOK.Location = New System.Drawing.Point(332, 300)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 4
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'ButtonCANCEL
        '
        Me.ButtonCANCEL.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCANCEL.Location = New System.Drawing.Point(413, 300)
        Me.ButtonCANCEL.Name = "ButtonCANCEL"
        Me.ButtonCANCEL.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCANCEL.TabIndex = 5
        Me.ButtonCANCEL.Text = "Cancel"
        Me.ButtonCANCEL.UseVisualStyleBackColor = False
        '
        'LineTypeFromFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCANCEL
        Me.ClientSize = New System.Drawing.Size(500, 327)
        Me.Controls.Add(Me.ButtonCANCEL)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.LabelAvailableLineTypes)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ButtonFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LineTypeFromFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LineTypeFromFile"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonFile As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents LabelAvailableLineTypes As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCANCEL As System.Windows.Forms.Button
End Class
