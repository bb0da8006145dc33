Partial Public Class frmImport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cbxInOut_Producer As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Director As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Actors As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Released As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Rate As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Sound As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Nominations As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Search As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_AwardsNo As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Awards As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Earn As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Cost As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Play As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_NominationsNo As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Year As System.Windows.Forms.CheckBox
    Friend WithEvents pnlInOut As System.Windows.Forms.Panel
    Friend WithEvents cbxInOut_Image As System.Windows.Forms.CheckBox
    Friend WithEvents btnInOut_Act As System.Windows.Forms.Button
    Friend WithEvents btnInOut_File As System.Windows.Forms.Button
    Friend WithEvents cbxInOut_Title As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Remarks As System.Windows.Forms.CheckBox
    Friend WithEvents txtInOut_Path As System.Windows.Forms.TextBox
    Friend WithEvents btnInOut_Test As System.Windows.Forms.Button
    Friend WithEvents cboInOut_Seperator As System.Windows.Forms.ComboBox
    Friend WithEvents cbxInOut_Category As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents pbxInOut_Import As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmImport))
        Me.pnlInOut = New System.Windows.Forms.Panel
        Me.cbxInOut_Year = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Image = New System.Windows.Forms.CheckBox
        Me.btnInOut_Act = New System.Windows.Forms.Button
        Me.btnInOut_File = New System.Windows.Forms.Button
        Me.txtInOut_Path = New System.Windows.Forms.TextBox
        Me.btnInOut_Test = New System.Windows.Forms.Button
        Me.cboInOut_Seperator = New System.Windows.Forms.ComboBox
        Me.cbxInOut_Remarks = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Play = New System.Windows.Forms.CheckBox
        Me.cbxInOut_NominationsNo = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Search = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Nominations = New System.Windows.Forms.CheckBox
        Me.cbxInOut_AwardsNo = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Awards = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Earn = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Cost = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Rate = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Sound = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Released = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Category = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Actors = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Producer = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Director = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Title = New System.Windows.Forms.CheckBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.pbxInOut_Import = New System.Windows.Forms.PictureBox
        Me.pnlInOut.BackColor = System.Drawing.Color.Khaki
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Year)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Image)
        Me.pnlInOut.Controls.Add(Me.btnInOut_Act)
        Me.pnlInOut.Controls.Add(Me.btnInOut_File)
        Me.pnlInOut.Controls.Add(Me.txtInOut_Path)
        Me.pnlInOut.Controls.Add(Me.btnInOut_Test)
        Me.pnlInOut.Controls.Add(Me.cboInOut_Seperator)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Remarks)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Play)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_NominationsNo)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Search)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Nominations)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_AwardsNo)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Awards)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Earn)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Cost)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Rate)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Sound)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Released)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Category)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Actors)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Producer)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Director)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Title)
        Me.pnlInOut.Controls.Add(Me.Label18)
        Me.pnlInOut.Controls.Add(Me.pbxInOut_Import)
        Me.pnlInOut.Size = New System.Drawing.Size(256, 297)
        '
        'cbxInOut_Year
        '
        Me.cbxInOut_Year.Checked = True
        Me.cbxInOut_Year.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Year.Location = New System.Drawing.Point(16, 162)
        Me.cbxInOut_Year.Size = New System.Drawing.Size(104, 20)
        Me.cbxInOut_Year.Text = "Year Released"
        '
        'cbxInOut_Image
        '
        Me.cbxInOut_Image.Checked = True
        Me.cbxInOut_Image.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Image.Location = New System.Drawing.Point(128, 159)
        Me.cbxInOut_Image.Size = New System.Drawing.Size(56, 20)
        Me.cbxInOut_Image.Text = "Image"
        '
        'btnInOut_Act
        '
        Me.btnInOut_Act.Location = New System.Drawing.Point(177, 221)
        Me.btnInOut_Act.Size = New System.Drawing.Size(50, 20)
        Me.btnInOut_Act.Text = "Import"
        '
        'btnInOut_File
        '
        Me.btnInOut_File.Location = New System.Drawing.Point(160, 29)
        Me.btnInOut_File.Text = "Open File"
        '
        'txtInOut_Path
        '
        Me.txtInOut_Path.Location = New System.Drawing.Point(16, 6)
        Me.txtInOut_Path.ReadOnly = True
        Me.txtInOut_Path.Size = New System.Drawing.Size(216, 20)
        Me.txtInOut_Path.Text = ""
        '
        'btnInOut_Test
        '
        Me.btnInOut_Test.Location = New System.Drawing.Point(128, 221)
        Me.btnInOut_Test.Size = New System.Drawing.Size(50, 20)
        Me.btnInOut_Test.Text = "Test"
        '
        'cboInOut_Seperator
        '
        Me.cboInOut_Seperator.Items.Add(",")
        Me.cboInOut_Seperator.Items.Add("#")
        Me.cboInOut_Seperator.Items.Add("~")
        Me.cboInOut_Seperator.Items.Add("|")
        Me.cboInOut_Seperator.Location = New System.Drawing.Point(128, 197)
        Me.cboInOut_Seperator.Size = New System.Drawing.Size(100, 21)
        '
        'cbxInOut_Remarks
        '
        Me.cbxInOut_Remarks.Checked = True
        Me.cbxInOut_Remarks.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Remarks.Location = New System.Drawing.Point(128, 124)
        Me.cbxInOut_Remarks.Size = New System.Drawing.Size(72, 20)
        Me.cbxInOut_Remarks.Text = "Remarks"
        '
        'cbxInOut_Play
        '
        Me.cbxInOut_Play.Checked = True
        Me.cbxInOut_Play.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Play.Location = New System.Drawing.Point(16, 180)
        Me.cbxInOut_Play.Size = New System.Drawing.Size(72, 20)
        Me.cbxInOut_Play.Text = "Play Time"
        '
        'cbxInOut_NominationsNo
        '
        Me.cbxInOut_NominationsNo.Checked = True
        Me.cbxInOut_NominationsNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_NominationsNo.Location = New System.Drawing.Point(128, 107)
        Me.cbxInOut_NominationsNo.Size = New System.Drawing.Size(104, 20)
        Me.cbxInOut_NominationsNo.Text = "Nominations No."
        '
        'cbxInOut_Search
        '
        Me.cbxInOut_Search.Checked = True
        Me.cbxInOut_Search.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Search.Location = New System.Drawing.Point(128, 142)
        Me.cbxInOut_Search.Size = New System.Drawing.Size(56, 20)
        Me.cbxInOut_Search.Text = "Search"
        '
        'cbxInOut_Nominations
        '
        Me.cbxInOut_Nominations.Checked = True
        Me.cbxInOut_Nominations.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Nominations.Location = New System.Drawing.Point(128, 90)
        Me.cbxInOut_Nominations.Size = New System.Drawing.Size(88, 20)
        Me.cbxInOut_Nominations.Text = "Nominations"
        '
        'cbxInOut_AwardsNo
        '
        Me.cbxInOut_AwardsNo.Checked = True
        Me.cbxInOut_AwardsNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_AwardsNo.Location = New System.Drawing.Point(128, 73)
        Me.cbxInOut_AwardsNo.Size = New System.Drawing.Size(80, 20)
        Me.cbxInOut_AwardsNo.Text = "Awards No."
        '
        'cbxInOut_Awards
        '
        Me.cbxInOut_Awards.Checked = True
        Me.cbxInOut_Awards.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Awards.Location = New System.Drawing.Point(128, 56)
        Me.cbxInOut_Awards.Size = New System.Drawing.Size(72, 20)
        Me.cbxInOut_Awards.Text = "Awards"
        '
        'cbxInOut_Earn
        '
        Me.cbxInOut_Earn.Checked = True
        Me.cbxInOut_Earn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Earn.Location = New System.Drawing.Point(16, 215)
        Me.cbxInOut_Earn.Size = New System.Drawing.Size(64, 20)
        Me.cbxInOut_Earn.Text = "Earnings"
        '
        'cbxInOut_Cost
        '
        Me.cbxInOut_Cost.Checked = True
        Me.cbxInOut_Cost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Cost.Location = New System.Drawing.Point(16, 198)
        Me.cbxInOut_Cost.Size = New System.Drawing.Size(48, 20)
        Me.cbxInOut_Cost.Text = "Cost"
        '
        'cbxInOut_Rate
        '
        Me.cbxInOut_Rate.Checked = True
        Me.cbxInOut_Rate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Rate.Location = New System.Drawing.Point(16, 145)
        Me.cbxInOut_Rate.Size = New System.Drawing.Size(70, 20)
        Me.cbxInOut_Rate.Text = "Rating"
        '
        'cbxInOut_Sound
        '
        Me.cbxInOut_Sound.Checked = True
        Me.cbxInOut_Sound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Sound.Location = New System.Drawing.Point(16, 128)
        Me.cbxInOut_Sound.Size = New System.Drawing.Size(70, 20)
        Me.cbxInOut_Sound.Text = "Sound"
        '
        'cbxInOut_Released
        '
        Me.cbxInOut_Released.Checked = True
        Me.cbxInOut_Released.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Released.Location = New System.Drawing.Point(16, 111)
        Me.cbxInOut_Released.Size = New System.Drawing.Size(88, 20)
        Me.cbxInOut_Released.Text = "Released By"
        '
        'cbxInOut_Category
        '
        Me.cbxInOut_Category.Checked = True
        Me.cbxInOut_Category.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Category.Location = New System.Drawing.Point(16, 94)
        Me.cbxInOut_Category.Size = New System.Drawing.Size(70, 20)
        Me.cbxInOut_Category.Text = "Category"
        '
        'cbxInOut_Actors
        '
        Me.cbxInOut_Actors.Checked = True
        Me.cbxInOut_Actors.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Actors.Location = New System.Drawing.Point(16, 77)
        Me.cbxInOut_Actors.Size = New System.Drawing.Size(56, 20)
        Me.cbxInOut_Actors.Text = "Actors"
        '
        'cbxInOut_Producer
        '
        Me.cbxInOut_Producer.Checked = True
        Me.cbxInOut_Producer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Producer.Location = New System.Drawing.Point(16, 60)
        Me.cbxInOut_Producer.Size = New System.Drawing.Size(70, 20)
        Me.cbxInOut_Producer.Text = "Producer"
        '
        'cbxInOut_Director
        '
        Me.cbxInOut_Director.Checked = True
        Me.cbxInOut_Director.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Director.Location = New System.Drawing.Point(16, 43)
        Me.cbxInOut_Director.Size = New System.Drawing.Size(64, 20)
        Me.cbxInOut_Director.Text = "Director"
        '
        'cbxInOut_Title
        '
        Me.cbxInOut_Title.Checked = True
        Me.cbxInOut_Title.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Title.Enabled = False
        Me.cbxInOut_Title.Location = New System.Drawing.Point(16, 26)
        Me.cbxInOut_Title.Size = New System.Drawing.Size(48, 20)
        Me.cbxInOut_Title.Text = "Title"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(128, 181)
        Me.Label18.Text = "File Seperator"
        '
        'pbxInOut_Import
        '
        Me.pbxInOut_Import.Image = CType(resources.GetObject("pbxInOut_Import.Image"), System.Drawing.Image)
        Me.pbxInOut_Import.Location = New System.Drawing.Point(0, 235)
        Me.pbxInOut_Import.Size = New System.Drawing.Size(240, 40)
        '
        'frmImport
        '
        Me.ClientSize = New System.Drawing.Size(240, 279)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Controls.Add(Me.pnlInOut)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Import"

    End Sub

End Class
