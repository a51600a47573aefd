<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolygonForm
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
        Me.LabelNumberofVertices = New System.Windows.Forms.Label()
        Me.GroupBoxCenterPoint = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.CheckBoxSpecifyCenter = New System.Windows.Forms.CheckBox()
        Me.GroupBoxRadius = New System.Windows.Forms.GroupBox()
        Me.LabelRadius = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.CheckBoxSpecifyRadius = New System.Windows.Forms.CheckBox()
        Me.GroupBoxRotaion = New System.Windows.Forms.GroupBox()
        Me.LabelAngle = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.CheckBoxSpecifyRotation = New System.Windows.Forms.CheckBox()
        Me.PolygonSide = New System.Windows.Forms.NumericUpDown()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBoxCenterPoint.SuspendLayout()
        Me.GroupBoxRadius.SuspendLayout()
        Me.GroupBoxRotaion.SuspendLayout()
        CType(Me.PolygonSide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelNumberofVertices
        '
        Me.LabelNumberofVertices.AutoSize = True
        Me.LabelNumberofVertices.BackColor = System.Drawing.Color.Transparent
        Me.LabelNumberofVertices.ForeColor = System.Drawing.Color.Black
        Me.LabelNumberofVertices.Location = New System.Drawing.Point(5, 14)
        Me.LabelNumberofVertices.Name = "LabelNumberofVertices"
        Me.LabelNumberofVertices.Size = New System.Drawing.Size(99, 13)
        Me.LabelNumberofVertices.TabIndex = 1
        Me.LabelNumberofVertices.Text = "Number of Vertices:"
        '
        'GroupBoxCenterPoint
        '
        Me.GroupBoxCenterPoint.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxCenterPoint.Controls.Add(Me.Label7)
        Me.GroupBoxCenterPoint.Controls.Add(Me.TextBox3)
        Me.GroupBoxCenterPoint.Controls.Add(Me.Label6)
        Me.GroupBoxCenterPoint.Controls.Add(Me.TextBox2)
        Me.GroupBoxCenterPoint.Controls.Add(Me.Label5)
        Me.GroupBoxCenterPoint.Controls.Add(Me.TextBox4)
        Me.GroupBoxCenterPoint.Controls.Add(Me.CheckBoxSpecifyCenter)
        Me.GroupBoxCenterPoint.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxCenterPoint.Location = New System.Drawing.Point(8, 42)
        Me.GroupBoxCenterPoint.Name = "GroupBoxCenterPoint"
        Me.GroupBoxCenterPoint.Size = New System.Drawing.Size(142, 175)
        Me.GroupBoxCenterPoint.TabIndex = 4
        Me.GroupBoxCenterPoint.TabStop = False
        Me.GroupBoxCenterPoint.Text = "Center Point"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(11, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Z:"
        '
        'TextBox3
        '
        Me.TextBox3.ForeColor = System.Drawing.Color.Black
        Me.TextBox3.Location = New System.Drawing.Point(34, 105)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(84, 20)
        Me.TextBox3.TabIndex = 16
        Me.TextBox3.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(11, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Y:"
        '
        'TextBox2
        '
        Me.TextBox2.ForeColor = System.Drawing.Color.Black
        Me.TextBox2.Location = New System.Drawing.Point(34, 79)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(84, 20)
        Me.TextBox2.TabIndex = 14
        Me.TextBox2.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(11, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "X:"
        '
        'TextBox4
        '
        Me.TextBox4.ForeColor = System.Drawing.Color.Black
        Me.TextBox4.Location = New System.Drawing.Point(34, 53)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(84, 20)
        Me.TextBox4.TabIndex = 12
        Me.TextBox4.Text = "0"
        '
        'CheckBoxSpecifyCenter
        '
        Me.CheckBoxSpecifyCenter.AutoSize = True
        Me.CheckBoxSpecifyCenter.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxSpecifyCenter.Checked = True
        Me.CheckBoxSpecifyCenter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSpecifyCenter.ForeColor = System.Drawing.Color.Black
        Me.CheckBoxSpecifyCenter.Location = New System.Drawing.Point(10, 23)
        Me.CheckBoxSpecifyCenter.Name = "CheckBoxSpecifyCenter"
        Me.CheckBoxSpecifyCenter.Size = New System.Drawing.Size(111, 17)
        Me.CheckBoxSpecifyCenter.TabIndex = 0
        Me.CheckBoxSpecifyCenter.Text = "Specify On-Screen"
        Me.CheckBoxSpecifyCenter.UseVisualStyleBackColor = False
        '
        'GroupBoxRadius
        '
        Me.GroupBoxRadius.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxRadius.Controls.Add(Me.LabelRadius)
        Me.GroupBoxRadius.Controls.Add(Me.TextBox5)
        Me.GroupBoxRadius.Controls.Add(Me.CheckBoxSpecifyRadius)
        Me.GroupBoxRadius.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxRadius.Location = New System.Drawing.Point(156, 43)
        Me.GroupBoxRadius.Name = "GroupBoxRadius"
        Me.GroupBoxRadius.Size = New System.Drawing.Size(142, 83)
        Me.GroupBoxRadius.TabIndex = 5
        Me.GroupBoxRadius.TabStop = False
        Me.GroupBoxRadius.Text = "Radius"
        '
        'LabelRadius
        '
        Me.LabelRadius.AutoSize = True
        Me.LabelRadius.BackColor = System.Drawing.Color.Transparent
        Me.LabelRadius.ForeColor = System.Drawing.Color.Black
        Me.LabelRadius.Location = New System.Drawing.Point(5, 51)
        Me.LabelRadius.Name = "LabelRadius"
        Me.LabelRadius.Size = New System.Drawing.Size(43, 13)
        Me.LabelRadius.TabIndex = 3
        Me.LabelRadius.Text = "Radius:"
        '
        'TextBox5
        '
        Me.TextBox5.ForeColor = System.Drawing.Color.Black
        Me.TextBox5.Location = New System.Drawing.Point(54, 48)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(65, 20)
        Me.TextBox5.TabIndex = 2
        Me.TextBox5.Text = "1"
        '
        'CheckBoxSpecifyRadius
        '
        Me.CheckBoxSpecifyRadius.AutoSize = True
        Me.CheckBoxSpecifyRadius.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxSpecifyRadius.Checked = True
        Me.CheckBoxSpecifyRadius.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSpecifyRadius.ForeColor = System.Drawing.Color.Black
        Me.CheckBoxSpecifyRadius.Location = New System.Drawing.Point(8, 22)
        Me.CheckBoxSpecifyRadius.Name = "CheckBoxSpecifyRadius"
        Me.CheckBoxSpecifyRadius.Size = New System.Drawing.Size(111, 17)
        Me.CheckBoxSpecifyRadius.TabIndex = 1
        Me.CheckBoxSpecifyRadius.Text = "Specify On-Screen"
        Me.CheckBoxSpecifyRadius.UseVisualStyleBackColor = False
        '
        'GroupBoxRotaion
        '
        Me.GroupBoxRotaion.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxRotaion.Controls.Add(Me.LabelAngle)
        Me.GroupBoxRotaion.Controls.Add(Me.TextBox6)
        Me.GroupBoxRotaion.Controls.Add(Me.CheckBoxSpecifyRotation)
        Me.GroupBoxRotaion.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxRotaion.Location = New System.Drawing.Point(156, 132)
        Me.GroupBoxRotaion.Name = "GroupBoxRotaion"
        Me.GroupBoxRotaion.Size = New System.Drawing.Size(142, 85)
        Me.GroupBoxRotaion.TabIndex = 6
        Me.GroupBoxRotaion.TabStop = False
        Me.GroupBoxRotaion.Text = "Rotation"
        '
        'LabelAngle
        '
        Me.LabelAngle.AutoSize = True
        Me.LabelAngle.BackColor = System.Drawing.Color.Transparent
        Me.LabelAngle.ForeColor = System.Drawing.Color.Black
        Me.LabelAngle.Location = New System.Drawing.Point(5, 46)
        Me.LabelAngle.Name = "LabelAngle"
        Me.LabelAngle.Size = New System.Drawing.Size(37, 13)
        Me.LabelAngle.TabIndex = 3
        Me.LabelAngle.Text = "Angle:"
        '
        'TextBox6
        '
        Me.TextBox6.ForeColor = System.Drawing.Color.Black
        Me.TextBox6.Location = New System.Drawing.Point(54, 46)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(65, 20)
        Me.TextBox6.TabIndex = 2
        Me.TextBox6.Text = "0"
        '
        'CheckBoxSpecifyRotation
        '
        Me.CheckBoxSpecifyRotation.AutoSize = True
        Me.CheckBoxSpecifyRotation.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxSpecifyRotation.Checked = True
        Me.CheckBoxSpecifyRotation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSpecifyRotation.ForeColor = System.Drawing.Color.Black
        Me.CheckBoxSpecifyRotation.Location = New System.Drawing.Point(8, 19)
        Me.CheckBoxSpecifyRotation.Name = "CheckBoxSpecifyRotation"
        Me.CheckBoxSpecifyRotation.Size = New System.Drawing.Size(111, 17)
        Me.CheckBoxSpecifyRotation.TabIndex = 1
        Me.CheckBoxSpecifyRotation.Text = "Specify On-Screen"
        Me.CheckBoxSpecifyRotation.UseVisualStyleBackColor = False
        '
        'PolygonSide
        '
        Me.PolygonSide.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PolygonSide.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.PolygonSide.ForeColor = System.Drawing.Color.Black
        Me.PolygonSide.Location = New System.Drawing.Point(110, 12)
        Me.PolygonSide.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.PolygonSide.Name = "PolygonSide"
        Me.PolygonSide.Size = New System.Drawing.Size(74, 21)
        Me.PolygonSide.TabIndex = 22
        Me.PolygonSide.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PolygonSide.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'ButtonNew
        '
        Me.ButtonNew.Location = New System.Drawing.Point(140, 223)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Size = New System.Drawing.Size(76, 28)
        Me.ButtonNew.TabIndex = 29
        Me.ButtonNew.Text = "&New"
        Me.ButtonNew.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(222, 223)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(76, 28)
        Me.ButtonCancel.TabIndex = 30
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'PolygonForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(308, 262)
        Me.Controls.Add(Me.ButtonNew)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.PolygonSide)
        Me.Controls.Add(Me.GroupBoxRotaion)
        Me.Controls.Add(Me.GroupBoxRadius)
        Me.Controls.Add(Me.GroupBoxCenterPoint)
        Me.Controls.Add(Me.LabelNumberofVertices)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PolygonForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Create PolyLine"
        Me.GroupBoxCenterPoint.ResumeLayout(False)
        Me.GroupBoxCenterPoint.PerformLayout()
        Me.GroupBoxRadius.ResumeLayout(False)
        Me.GroupBoxRadius.PerformLayout()
        Me.GroupBoxRotaion.ResumeLayout(False)
        Me.GroupBoxRotaion.PerformLayout()
        CType(Me.PolygonSide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelNumberofVertices As System.Windows.Forms.Label
    Friend WithEvents GroupBoxCenterPoint As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxSpecifyCenter As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxRadius As System.Windows.Forms.GroupBox
    Friend WithEvents LabelRadius As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxSpecifyRadius As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxRotaion As System.Windows.Forms.GroupBox
    Friend WithEvents LabelAngle As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxSpecifyRotation As System.Windows.Forms.CheckBox
    Friend WithEvents PolygonSide As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button

End Class
