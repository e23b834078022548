<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MCCB : Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents MyLV As System.Windows.Forms.ListView
    Friend WithEvents Box0 As System.Windows.Forms.Label
    Friend WithEvents Hdr0 As System.Windows.Forms.Label
    Friend WithEvents lvCol0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LblDrop As System.Windows.Forms.Label
    Private Sub InitializeComponent()
        Me.Hdr0 = New System.Windows.Forms.Label
        Me.Box0 = New System.Windows.Forms.Label
        Me.MyLV = New System.Windows.Forms.ListView
        Me.lvCol0 = New System.Windows.Forms.ColumnHeader
        Me.LblDrop = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Hdr0
        '
        Me.Hdr0.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Hdr0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Hdr0.Location = New System.Drawing.Point(0, 0)
        Me.Hdr0.Name = "Hdr0"
        Me.Hdr0.Size = New System.Drawing.Size(100, 19)
        Me.Hdr0.TabIndex = 0
        Me.Hdr0.Text = "Hdr0"
        Me.Hdr0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Box0
        '
        Me.Box0.BackColor = System.Drawing.Color.White
        Me.Box0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Box0.ForeColor = System.Drawing.Color.Navy
        Me.Box0.Location = New System.Drawing.Point(0, 18)
        Me.Box0.Name = "Box0"
        Me.Box0.Size = New System.Drawing.Size(100, 20)
        Me.Box0.TabIndex = 2
        Me.Box0.Text = "Box0"
        Me.Box0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MyLV
        '
        Me.MyLV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MyLV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvCol0})
        Me.MyLV.FullRowSelect = True
        Me.MyLV.GridLines = True
        Me.MyLV.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.MyLV.Location = New System.Drawing.Point(0, 37)
        Me.MyLV.MultiSelect = False
        Me.MyLV.Name = "MyLV"
        Me.MyLV.Size = New System.Drawing.Size(119, 138)
        Me.MyLV.TabIndex = 4
        Me.MyLV.UseCompatibleStateImageBehavior = False
        Me.MyLV.View = System.Windows.Forms.View.Details
        '
        'lvCol0
        '
        Me.lvCol0.Text = ""
        Me.lvCol0.Width = 97
        '
        'LblDrop
        '
        Me.LblDrop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LblDrop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDrop.Image = Global.MCCB.My.Resources.Resources.DArrow
        Me.LblDrop.Location = New System.Drawing.Point(99, 18)
        Me.LblDrop.Name = "LblDrop"
        Me.LblDrop.Size = New System.Drawing.Size(20, 20)
        Me.LblDrop.TabIndex = 5
        '
        'MCCB
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.Controls.Add(Me.MyLV)
        Me.Controls.Add(Me.LblDrop)
        Me.Controls.Add(Me.Box0)
        Me.Controls.Add(Me.Hdr0)
        Me.Name = "MCCB"
        Me.Size = New System.Drawing.Size(119, 175)
        Me.ResumeLayout(False)

    End Sub

End Class
