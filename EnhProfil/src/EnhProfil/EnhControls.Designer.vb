Namespace EnhProfil
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnhControls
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
        Me.ListViewDirekListesi = New System.Windows.Forms.ListView()
        Me.Column_no = New System.Windows.Forms.ColumnHeader()
        Me.Column_boy = New System.Windows.Forms.ColumnHeader()
        Me.Column_tip = New System.Windows.Forms.ColumnHeader()
        Me.Column_Durdurucuok = New System.Windows.Forms.ColumnHeader()
        Me.Column_aw = New System.Windows.Forms.ColumnHeader()
        Me.Column_aort = New System.Windows.Forms.ColumnHeader()
        Me.Column_aci = New System.Windows.Forms.ColumnHeader()
        Me.Column_travers = New System.Windows.Forms.ColumnHeader()
        Me.Column_aeb = New System.Windows.Forms.ColumnHeader()
        Me.Column_aq = New System.Windows.Forms.ColumnHeader()
        Me.Column_uplift = New System.Windows.Forms.ColumnHeader()
        Me.ColumnOK = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'ListViewDirekListesi
        '
        Me.ListViewDirekListesi.BackColor = System.Drawing.Color.White
        Me.ListViewDirekListesi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Column_no, Me.Column_boy, Me.Column_tip, Me.Column_Durdurucuok, Me.Column_aw, Me.Column_aort, Me.Column_aci, Me.Column_travers, Me.Column_aeb, Me.Column_aq, Me.Column_uplift, Me.ColumnOK})
        Me.ListViewDirekListesi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewDirekListesi.FullRowSelect = True
        Me.ListViewDirekListesi.GridLines = True
        Me.ListViewDirekListesi.HideSelection = False
        Me.ListViewDirekListesi.Location = New System.Drawing.Point(0, 0)
        Me.ListViewDirekListesi.Name = "ListViewBulonListesi"
        Me.ListViewDirekListesi.Size = New System.Drawing.Size(646, 290)
        Me.ListViewDirekListesi.TabIndex = 60
        Me.ListViewDirekListesi.UseCompatibleStateImageBehavior = False
        Me.ListViewDirekListesi.View = System.Windows.Forms.View.Details
        '
        'Column_no
        '
        Me.Column_no.Text = "NO"
        Me.Column_no.Width = 32
        '
        'Column_boy
        '
        Me.Column_boy.Text = "Boy"
        Me.Column_boy.Width = 32
        '
        'Column_tip
        '
        Me.Column_tip.Text = "Tip"
        '
        'Column_Durdurucuok
        '
        Me.Column_Durdurucuok.Text = "aw"
        Me.Column_Durdurucuok.Width = 48
        '
        'Column_aw
        '
        Me.Column_aw.Text = "a"
        Me.Column_aw.Width = 45
        '
        'Column_aort
        '
        Me.Column_aort.Text = "aort"
        '
        'Column_aci
        '
        Me.Column_aci.Text = "aci"
        Me.Column_aci.Width = 47
        '
        'Column_travers
        '
        Me.Column_travers.Text = "travers"
        '
        'Column_aeb
        '
        Me.Column_aeb.Text = "aeb"
        '
        'Column_aq
        '
        Me.Column_aq.Text = "aq"
        '
        'Column_uplift
        '
        Me.Column_uplift.Text = "Uplift"
        '
        'ColumnOK
        '
        Me.ColumnOK.Text = "..."
        '
        'EnhControls
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 290)
        Me.Controls.Add(Me.ListViewDirekListesi)
        Me.Name = "EnhControls"
        Me.Text = "EnhControls"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Column_no As Windows.Forms.ColumnHeader
    Friend WithEvents Column_boy As Windows.Forms.ColumnHeader
    Friend WithEvents Column_tip As Windows.Forms.ColumnHeader
    Friend WithEvents Column_aw As Windows.Forms.ColumnHeader
    Friend WithEvents Column_aort As Windows.Forms.ColumnHeader
    Friend WithEvents Column_aci As Windows.Forms.ColumnHeader
    Friend WithEvents Column_travers As Windows.Forms.ColumnHeader
    Friend WithEvents Column_aeb As Windows.Forms.ColumnHeader
    Friend WithEvents Column_aq As Windows.Forms.ColumnHeader
    Friend WithEvents Column_uplift As Windows.Forms.ColumnHeader
    Public WithEvents ListViewDirekListesi As Windows.Forms.ListView
    Friend WithEvents Column_Durdurucuok As Windows.Forms.ColumnHeader
    Friend WithEvents ColumnOK As Windows.Forms.ColumnHeader
End Class
End Namespace
