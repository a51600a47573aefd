Namespace Planlama
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNoktaBul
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
        Me.SearchBox = New System.Windows.Forms.TextBox()
        Me.ResultList = New System.Windows.Forms.ListView()
        Me.LabelColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.XColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.YColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ZColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'SearchBox
        '
        Me.SearchBox.Location = New System.Drawing.Point(8, 12)
        Me.SearchBox.Name = Global.My.Resources.Resources.FormNoktaBul_TextBox1_Name
        Me.SearchBox.Size = New System.Drawing.Size(140, 20)
        Me.SearchBox.TabIndex = 0
        '
        'ResultList
        '
        Me.ResultList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LabelColumn, Me.XColumn, Me.YColumn, Me.ZColumn})
        Me.ResultList.HideSelection = False
        Me.ResultList.Location = New System.Drawing.Point(8, 38)
        Me.ResultList.Name = Global.My.Resources.Resources.FormNoktaBul_ListView1_Name
        Me.ResultList.Size = New System.Drawing.Size(140, 195)
        Me.ResultList.TabIndex = 2
        Me.ResultList.UseCompatibleStateImageBehavior = False
        '
        'LabelColumn
        '
        Me.LabelColumn.Text = Global.My.Resources.Resources.FormNokta_Baslik
        '
        'XColumn
        '
        Me.XColumn.Text = Global.My.Resources.Resources.FormNoktaBul_ColumnHeader2_Text
        '
        'YColumn
        '
        Me.YColumn.Text = Global.My.Resources.Resources.FormNoktaBul_ColumnHeader3_Text
        '
        'ZColumn
        '
        Me.ZColumn.Text = Global.My.Resources.Resources.FormNoktaBul_ColumnHeader4_Text
        '
        'FormNoktaBul
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(160, 245)
        Me.Controls.Add(Me.ResultList)
        Me.Controls.Add(Me.SearchBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = Global.My.Resources.Resources.FormNoktaBul_Name
        Me.Text = Global.My.Resources.Resources.FormNoktaBul_Text
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SearchBox As System.Windows.Forms.TextBox
    Friend WithEvents ResultList As System.Windows.Forms.ListView
    Friend WithEvents LabelColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents XColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents YColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ZColumn As System.Windows.Forms.ColumnHeader
End Class
End Namespace
