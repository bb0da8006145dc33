Partial Public Class frmGen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlGen As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboGen_Cal1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGen_Ser1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGen_Cal2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGen_Ser2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGen_Grp As System.Windows.Forms.ComboBox
    Friend WithEvents btnGen_Run As System.Windows.Forms.Button
    Friend WithEvents btnGen_Export As System.Windows.Forms.Button
    Friend WithEvents lvwGen As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlGen = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboGen_Cal1 = New System.Windows.Forms.ComboBox
        Me.cboGen_Ser1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboGen_Cal2 = New System.Windows.Forms.ComboBox
        Me.cboGen_Ser2 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboGen_Grp = New System.Windows.Forms.ComboBox
        Me.btnGen_Run = New System.Windows.Forms.Button
        Me.btnGen_Export = New System.Windows.Forms.Button
        Me.lvwGen = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.pnlGen.BackColor = System.Drawing.Color.Khaki
        Me.pnlGen.Controls.Add(Me.Label1)
        Me.pnlGen.Controls.Add(Me.cboGen_Cal1)
        Me.pnlGen.Controls.Add(Me.cboGen_Ser1)
        Me.pnlGen.Controls.Add(Me.Label2)
        Me.pnlGen.Controls.Add(Me.cboGen_Cal2)
        Me.pnlGen.Controls.Add(Me.cboGen_Ser2)
        Me.pnlGen.Controls.Add(Me.Label3)
        Me.pnlGen.Controls.Add(Me.cboGen_Grp)
        Me.pnlGen.Controls.Add(Me.btnGen_Run)
        Me.pnlGen.Controls.Add(Me.btnGen_Export)
        Me.pnlGen.Controls.Add(Me.lvwGen)
        Me.pnlGen.Size = New System.Drawing.Size(240, 276)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Label1.Text = "Series 1"
        '
        'cboGen_Cal1
        '
        Me.cboGen_Cal1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGen_Cal1.Items.Add("")
        Me.cboGen_Cal1.Items.Add("Count")
        Me.cboGen_Cal1.Items.Add("Sum")
        Me.cboGen_Cal1.Items.Add("Avg")
        Me.cboGen_Cal1.Items.Add("Min")
        Me.cboGen_Cal1.Items.Add("Max")
        Me.cboGen_Cal1.Location = New System.Drawing.Point(72, 8)
        Me.cboGen_Cal1.Size = New System.Drawing.Size(64, 21)
        '
        'cboGen_Ser1
        '
        Me.cboGen_Ser1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGen_Ser1.Location = New System.Drawing.Point(140, 8)
        Me.cboGen_Ser1.Size = New System.Drawing.Size(92, 21)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 34)
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.Text = "Series 2"
        '
        'cboGen_Cal2
        '
        Me.cboGen_Cal2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGen_Cal2.Items.Add("")
        Me.cboGen_Cal2.Items.Add("Count")
        Me.cboGen_Cal2.Items.Add("Sum")
        Me.cboGen_Cal2.Items.Add("Avg")
        Me.cboGen_Cal2.Items.Add("Min")
        Me.cboGen_Cal2.Items.Add("Max")
        Me.cboGen_Cal2.Location = New System.Drawing.Point(72, 34)
        Me.cboGen_Cal2.Size = New System.Drawing.Size(64, 21)
        '
        'cboGen_Ser2
        '
        Me.cboGen_Ser2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGen_Ser2.Location = New System.Drawing.Point(140, 34)
        Me.cboGen_Ser2.Size = New System.Drawing.Size(92, 21)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 60)
        Me.Label3.Size = New System.Drawing.Size(60, 20)
        Me.Label3.Text = "Group By"
        '
        'cboGen_Grp
        '
        Me.cboGen_Grp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGen_Grp.Location = New System.Drawing.Point(72, 60)
        Me.cboGen_Grp.Size = New System.Drawing.Size(160, 21)
        '
        'btnGen_Run
        '
        Me.btnGen_Run.Location = New System.Drawing.Point(8, 88)
        Me.btnGen_Run.Size = New System.Drawing.Size(108, 20)
        Me.btnGen_Run.Text = "Run"
        '
        'btnGen_Export
        '
        Me.btnGen_Export.Location = New System.Drawing.Point(124, 88)
        Me.btnGen_Export.Size = New System.Drawing.Size(108, 20)
        Me.btnGen_Export.Text = "Export"
        '
        'lvwGen
        '
        Me.lvwGen.Columns.Add(Me.ColumnHeader1)
        Me.lvwGen.Columns.Add(Me.ColumnHeader2)
        Me.lvwGen.Columns.Add(Me.ColumnHeader3)
        Me.lvwGen.Columns.Add(Me.ColumnHeader4)
        Me.lvwGen.Location = New System.Drawing.Point(8, 116)
        Me.lvwGen.Size = New System.Drawing.Size(224, 152)
        Me.lvwGen.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 20
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Group"
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Series 1"
        Me.ColumnHeader3.Width = 55
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Series 2"
        Me.ColumnHeader4.Width = 55
        '
        'frmGen
        '
        Me.ClientSize = New System.Drawing.Size(240, 276)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Controls.Add(Me.pnlGen)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Report Generator"

    End Sub

End Class
