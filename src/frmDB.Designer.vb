Partial Public Class frmDB
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlDB As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDB_Size As System.Windows.Forms.Label
    Friend WithEvents lblDB_Records As System.Windows.Forms.Label
    Friend WithEvents txtDB_Path As System.Windows.Forms.TextBox
    Friend WithEvents cbxDB_Backup As System.Windows.Forms.CheckBox
    Friend WithEvents btnDB_Compact As System.Windows.Forms.Button
    Friend WithEvents btnDB_Delete As System.Windows.Forms.Button
    Friend WithEvents btnDB_Path As System.Windows.Forms.Button
    Friend WithEvents btnDB_Default As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlDB = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblDB_Size = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblDB_Records = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDB_Path = New System.Windows.Forms.TextBox
        Me.cbxDB_Backup = New System.Windows.Forms.CheckBox
        Me.btnDB_Compact = New System.Windows.Forms.Button
        Me.btnDB_Delete = New System.Windows.Forms.Button
        Me.btnDB_Path = New System.Windows.Forms.Button
        Me.btnDB_Default = New System.Windows.Forms.Button
        Me.pnlDB.BackColor = System.Drawing.Color.Khaki
        Me.pnlDB.Controls.Add(Me.Label1)
        Me.pnlDB.Controls.Add(Me.lblDB_Size)
        Me.pnlDB.Controls.Add(Me.Label2)
        Me.pnlDB.Controls.Add(Me.lblDB_Records)
        Me.pnlDB.Controls.Add(Me.Label3)
        Me.pnlDB.Controls.Add(Me.txtDB_Path)
        Me.pnlDB.Controls.Add(Me.cbxDB_Backup)
        Me.pnlDB.Controls.Add(Me.btnDB_Compact)
        Me.pnlDB.Controls.Add(Me.btnDB_Delete)
        Me.pnlDB.Controls.Add(Me.btnDB_Path)
        Me.pnlDB.Controls.Add(Me.btnDB_Default)
        Me.pnlDB.Size = New System.Drawing.Size(240, 204)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "Database Size"
        '
        'lblDB_Size
        '
        Me.lblDB_Size.Location = New System.Drawing.Point(112, 8)
        Me.lblDB_Size.Size = New System.Drawing.Size(120, 20)
        Me.lblDB_Size.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "Records"
        '
        'lblDB_Records
        '
        Me.lblDB_Records.Location = New System.Drawing.Point(112, 32)
        Me.lblDB_Records.Size = New System.Drawing.Size(120, 20)
        Me.lblDB_Records.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.Text = "Path"
        '
        'txtDB_Path
        '
        Me.txtDB_Path.Location = New System.Drawing.Point(8, 76)
        Me.txtDB_Path.ReadOnly = True
        Me.txtDB_Path.Size = New System.Drawing.Size(224, 20)
        Me.txtDB_Path.Text = ""
        '
        'cbxDB_Backup
        '
        Me.cbxDB_Backup.Location = New System.Drawing.Point(8, 108)
        Me.cbxDB_Backup.Size = New System.Drawing.Size(72, 20)
        Me.cbxDB_Backup.Text = "Backup"
        '
        'btnDB_Compact
        '
        Me.btnDB_Compact.Location = New System.Drawing.Point(124, 108)
        Me.btnDB_Compact.Size = New System.Drawing.Size(108, 20)
        Me.btnDB_Compact.Text = "Compact"
        '
        'btnDB_Delete
        '
        Me.btnDB_Delete.Location = New System.Drawing.Point(8, 140)
        Me.btnDB_Delete.Size = New System.Drawing.Size(224, 20)
        Me.btnDB_Delete.Text = "Delete All Records"
        '
        'btnDB_Path
        '
        Me.btnDB_Path.Location = New System.Drawing.Point(8, 172)
        Me.btnDB_Path.Size = New System.Drawing.Size(108, 20)
        Me.btnDB_Path.Text = "Change Path"
        '
        'btnDB_Default
        '
        Me.btnDB_Default.Location = New System.Drawing.Point(124, 172)
        Me.btnDB_Default.Size = New System.Drawing.Size(108, 20)
        Me.btnDB_Default.Text = "Default Path"
        '
        'frmDB
        '
        Me.ClientSize = New System.Drawing.Size(240, 204)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Controls.Add(Me.pnlDB)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Database Options"

    End Sub

End Class
