Imports System.IO
Imports System.Data.SqlServerCe

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.mmuMain = New System.Windows.Forms.MainMenu
        Me.mitFile = New System.Windows.Forms.MenuItem
        Me.mitAbout = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mitDatabase = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mitImport = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mitExit = New System.Windows.Forms.MenuItem
        Me.mitAction = New System.Windows.Forms.MenuItem
        Me.mitReport = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.mitLoan = New System.Windows.Forms.MenuItem
        Me.mitLoan_Postings = New System.Windows.Forms.MenuItem
        Me.mitLoan_Enquire = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mitView = New System.Windows.Forms.MenuItem
        Me.mitEnquire = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mitSearch = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mitPostings = New System.Windows.Forms.MenuItem
        Me.mitMaintenance = New System.Windows.Forms.MenuItem
        Me.tbrMain = New System.Windows.Forms.ToolBar
        Me.tbbSearch = New System.Windows.Forms.ToolBarButton
        Me.tbbEnquire = New System.Windows.Forms.ToolBarButton
        Me.tbbView = New System.Windows.Forms.ToolBarButton
        Me.tbbPost = New System.Windows.Forms.ToolBarButton
        Me.tbbNext = New System.Windows.Forms.ToolBarButton
        Me.tbbMaint = New System.Windows.Forms.ToolBarButton
        Me.tbbLoanPost = New System.Windows.Forms.ToolBarButton
        Me.tbbLoanGrid = New System.Windows.Forms.ToolBarButton
        Me.tbbReport = New System.Windows.Forms.ToolBarButton
        Me.tbbNext2 = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.pnlView = New System.Windows.Forms.Panel
        Me.btnView_Export = New System.Windows.Forms.Button
        Me.btnView_End = New System.Windows.Forms.Button
        Me.btnView_Next = New System.Windows.Forms.Button
        Me.btnView_prior = New System.Windows.Forms.Button
        Me.btnView_Start = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.pnlEnquire = New System.Windows.Forms.Panel
        Me.btnEnquire_Export = New System.Windows.Forms.Button
        Me.btnEnquire_Refresh = New System.Windows.Forms.Button
        Me.btnEnquire_Type = New System.Windows.Forms.Button
        Me.dgdEnquire = New System.Windows.Forms.DataGrid
        Me.cmuMain = New System.Windows.Forms.ContextMenu
        Me.mitPop_Loan = New System.Windows.Forms.MenuItem
        Me.mitPop_Export = New System.Windows.Forms.MenuItem
        Me.mitpop_Duplicate = New System.Windows.Forms.MenuItem
        Me.mitPop_Delete = New System.Windows.Forms.MenuItem
        Me.mitPop_Edit = New System.Windows.Forms.MenuItem
        Me.cboEnquire_Type = New System.Windows.Forms.ComboBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.pnlPost = New System.Windows.Forms.Panel
        Me.btnInput_Duplicate = New System.Windows.Forms.Button
        Me.btnInput_Delete = New System.Windows.Forms.Button
        Me.btnInput_Cancel = New System.Windows.Forms.Button
        Me.btnInput_Update = New System.Windows.Forms.Button
        Me.btnInput_Edit = New System.Windows.Forms.Button
        Me.btnInput_Insert = New System.Windows.Forms.Button
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.tclDetails = New System.Windows.Forms.TabControl
        Me.tpgMain = New System.Windows.Forms.TabPage
        Me.pnlDetails_Main = New System.Windows.Forms.Panel
        Me.txtDetails_Title = New System.Windows.Forms.TextBox
        Me.txtDetails_Director = New System.Windows.Forms.TextBox
        Me.txtDetails_Producer = New System.Windows.Forms.TextBox
        Me.txtDetails_Actors = New System.Windows.Forms.TextBox
        Me.txtDetails_Released = New System.Windows.Forms.TextBox
        Me.cboDetails_Category = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.tpgOther = New System.Windows.Forms.TabPage
        Me.pnlDetails_Other = New System.Windows.Forms.Panel
        Me.cboDetails_Sound = New System.Windows.Forms.ComboBox
        Me.cboDetails_Rate = New System.Windows.Forms.ComboBox
        Me.txtDetails_Year = New System.Windows.Forms.TextBox
        Me.txtDetails_Play = New System.Windows.Forms.TextBox
        Me.txtDetails_Cost = New System.Windows.Forms.TextBox
        Me.txtDetails_Earnings = New System.Windows.Forms.TextBox
        Me.txtDetails_Search = New System.Windows.Forms.TextBox
        Me.txtDetails_Remarks = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.pnlDetails_awards = New System.Windows.Forms.TabPage
        Me.nudDetails_Awards = New System.Windows.Forms.NumericUpDown
        Me.nudDetails_Nominations = New System.Windows.Forms.NumericUpDown
        Me.txtDetails_Awards = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDetails_Nominations = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tpgImage = New System.Windows.Forms.TabPage
        Me.pnlDetails_image = New System.Windows.Forms.Panel
        Me.btnDetails_Clear = New System.Windows.Forms.Button
        Me.btnDetails_Browse = New System.Windows.Forms.Button
        Me.pbxDetails_Image = New System.Windows.Forms.PictureBox
        Me.txtDetails_Path = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.pnlMaintenance = New System.Windows.Forms.Panel
        Me.btnMaint_Delete = New System.Windows.Forms.Button
        Me.btnMaint_Cancel = New System.Windows.Forms.Button
        Me.btnMaint_Update = New System.Windows.Forms.Button
        Me.btnMaint_Edit = New System.Windows.Forms.Button
        Me.btnMaint_Insert = New System.Windows.Forms.Button
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.cboMaint = New System.Windows.Forms.ComboBox
        Me.txtMaint = New System.Windows.Forms.TextBox
        Me.lbxMaint = New System.Windows.Forms.ListBox
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.cboSearch_Order = New System.Windows.Forms.ComboBox
        Me.btnSearch_Cancel = New System.Windows.Forms.Button
        Me.lblSearch_Found = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnSearch_Search = New System.Windows.Forms.Button
        Me.txtSearch_Text3 = New System.Windows.Forms.TextBox
        Me.cboSearch_Type3 = New System.Windows.Forms.ComboBox
        Me.cboSearch_Fields3 = New System.Windows.Forms.ComboBox
        Me.txtSearch_Text2 = New System.Windows.Forms.TextBox
        Me.cboSearch_Type2 = New System.Windows.Forms.ComboBox
        Me.cboSearch_Fields2 = New System.Windows.Forms.ComboBox
        Me.txtSearch_Text1 = New System.Windows.Forms.TextBox
        Me.cboSearch_Type1 = New System.Windows.Forms.ComboBox
        Me.cboSearch_Fields1 = New System.Windows.Forms.ComboBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnlAbout = New System.Windows.Forms.Panel
        Me.btn_Registration = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.lblAbout = New System.Windows.Forms.Label
        Me.impMenu = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlLoan = New System.Windows.Forms.Panel
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.lblLoan_Overdue = New System.Windows.Forms.Label
        Me.btnLoan_End = New System.Windows.Forms.Button
        Me.btnLoan_Next = New System.Windows.Forms.Button
        Me.btnLoan_prior = New System.Windows.Forms.Button
        Me.btnLoan_Start = New System.Windows.Forms.Button
        Me.txtLoan_ToWhom = New System.Windows.Forms.TextBox
        Me.txtLoan_RecordId = New System.Windows.Forms.TextBox
        Me.txtLoan_Status = New System.Windows.Forms.TextBox
        Me.txtLoan_Owner = New System.Windows.Forms.TextBox
        Me.txtLoan_Title = New System.Windows.Forms.TextBox
        Me.btnLoan_Cancel = New System.Windows.Forms.Button
        Me.btnLoan_Returned = New System.Windows.Forms.Button
        Me.bntLoan_Out = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.lblDateOut = New System.Windows.Forms.Label
        Me.lblDateIn = New System.Windows.Forms.Label
        Me.pnlGrid = New System.Windows.Forms.Panel
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.lblLoan_SearchType = New System.Windows.Forms.Label
        Me.lblLoan_Found = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.cboLoan_Sort = New System.Windows.Forms.ComboBox
        Me.bntGrid_Export = New System.Windows.Forms.Button
        Me.bntGrid_Orverdue = New System.Windows.Forms.Button
        Me.bntGrid_Loaned = New System.Windows.Forms.Button
        Me.dgdLoan = New System.Windows.Forms.DataGrid
        Me.Label30 = New System.Windows.Forms.Label
        Me.mmuMain.MenuItems.Add(Me.mitFile)
        Me.mmuMain.MenuItems.Add(Me.mitAction)
        Me.mitFile.MenuItems.Add(Me.mitAbout)
        Me.mitFile.MenuItems.Add(Me.MenuItem7)
        Me.mitFile.MenuItems.Add(Me.mitDatabase)
        Me.mitFile.MenuItems.Add(Me.MenuItem5)
        Me.mitFile.MenuItems.Add(Me.mitImport)
        Me.mitFile.MenuItems.Add(Me.MenuItem9)
        Me.mitFile.MenuItems.Add(Me.mitExit)
        Me.mitFile.Text = "System"
        Me.mitAbout.Text = "About"
        Me.MenuItem7.Text = "-"
        Me.mitDatabase.Text = "Database Options"
        Me.MenuItem5.Text = "-"
        Me.mitImport.Text = "Import"
        Me.MenuItem9.Text = "-"
        Me.mitExit.Text = "Exit"
        Me.mitAction.MenuItems.Add(Me.mitReport)
        Me.mitAction.MenuItems.Add(Me.MenuItem13)
        Me.mitAction.MenuItems.Add(Me.mitLoan)
        Me.mitAction.MenuItems.Add(Me.MenuItem11)
        Me.mitAction.MenuItems.Add(Me.mitView)
        Me.mitAction.MenuItems.Add(Me.mitEnquire)
        Me.mitAction.MenuItems.Add(Me.MenuItem2)
        Me.mitAction.MenuItems.Add(Me.mitSearch)
        Me.mitAction.MenuItems.Add(Me.MenuItem3)
        Me.mitAction.MenuItems.Add(Me.mitPostings)
        Me.mitAction.MenuItems.Add(Me.mitMaintenance)
        Me.mitAction.Text = "Action"
        Me.mitReport.Text = "Report Generator"
        Me.MenuItem13.Text = "-"
        Me.mitLoan.MenuItems.Add(Me.mitLoan_Postings)
        Me.mitLoan.MenuItems.Add(Me.mitLoan_Enquire)
        Me.mitLoan.Text = "Loan"
        Me.mitLoan_Postings.Text = "Postings"
        Me.mitLoan_Enquire.Text = "Enquiries"
        Me.MenuItem11.Text = "-"
        Me.mitView.Text = "View"
        Me.mitEnquire.Text = "Enquiries"
        Me.MenuItem2.Text = "-"
        Me.mitSearch.Text = "Search"
        Me.MenuItem3.Text = "-"
        Me.mitPostings.Text = "Postings"
        Me.mitMaintenance.Text = "Maintenance"
        Me.tbrMain.Buttons.Add(Me.tbbSearch)
        Me.tbrMain.Buttons.Add(Me.tbbEnquire)
        Me.tbrMain.Buttons.Add(Me.tbbView)
        Me.tbrMain.Buttons.Add(Me.tbbPost)
        Me.tbrMain.Buttons.Add(Me.tbbNext)
        Me.tbrMain.Buttons.Add(Me.tbbMaint)
        Me.tbrMain.Buttons.Add(Me.tbbLoanPost)
        Me.tbrMain.Buttons.Add(Me.tbbLoanGrid)
        Me.tbrMain.Buttons.Add(Me.tbbReport)
        Me.tbrMain.Buttons.Add(Me.tbbNext2)
        Me.tbrMain.ImageList = Me.ImageList1
        Me.tbrMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tbbSearch.ImageIndex = 0
        Me.tbbEnquire.ImageIndex = 2
        Me.tbbView.ImageIndex = 1
        Me.tbbPost.ImageIndex = 3
        Me.tbbNext.ImageIndex = 7
        Me.tbbMaint.ImageIndex = 4
        Me.tbbLoanPost.ImageIndex = 6
        Me.tbbLoanGrid.ImageIndex = 5
        Me.tbbReport.ImageIndex = 8
        Me.tbbNext2.ImageIndex = 7
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.pnlView.BackColor = System.Drawing.Color.FromArgb(140, 255, 140)
        Me.pnlView.Controls.Add(Me.btnView_Export)
        Me.pnlView.Controls.Add(Me.btnView_End)
        Me.pnlView.Controls.Add(Me.btnView_Next)
        Me.pnlView.Controls.Add(Me.btnView_prior)
        Me.pnlView.Controls.Add(Me.btnView_Start)
        Me.pnlView.Controls.Add(Me.PictureBox2)
        Me.pnlView.Size = New System.Drawing.Size(240, 272)
        Me.btnView_Export.Location = New System.Drawing.Point(120, 210)
        Me.btnView_Export.Size = New System.Drawing.Size(120, 20)
        Me.btnView_Export.Text = "Export This Record"
        Me.btnView_End.Location = New System.Drawing.Point(179, 189)
        Me.btnView_End.Size = New System.Drawing.Size(61, 20)
        Me.btnView_End.Text = ">>"
        Me.btnView_Next.Location = New System.Drawing.Point(120, 189)
        Me.btnView_Next.Size = New System.Drawing.Size(61, 20)
        Me.btnView_Next.Text = ">"
        Me.btnView_prior.Location = New System.Drawing.Point(60, 189)
        Me.btnView_prior.Size = New System.Drawing.Size(61, 20)
        Me.btnView_prior.Text = "<"
        Me.btnView_Start.Location = New System.Drawing.Point(0, 189)
        Me.btnView_Start.Size = New System.Drawing.Size(61, 20)
        Me.btnView_Start.Text = "<<"
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 227)
        Me.PictureBox2.Size = New System.Drawing.Size(240, 44)
        Me.pnlEnquire.BackColor = System.Drawing.Color.FromArgb(255, 181, 107)
        Me.pnlEnquire.Controls.Add(Me.btnEnquire_Export)
        Me.pnlEnquire.Controls.Add(Me.btnEnquire_Refresh)
        Me.pnlEnquire.Controls.Add(Me.btnEnquire_Type)
        Me.pnlEnquire.Controls.Add(Me.dgdEnquire)
        Me.pnlEnquire.Controls.Add(Me.cboEnquire_Type)
        Me.pnlEnquire.Controls.Add(Me.PictureBox3)
        Me.pnlEnquire.Size = New System.Drawing.Size(240, 272)
        Me.btnEnquire_Export.Location = New System.Drawing.Point(117, 217)
        Me.btnEnquire_Export.Size = New System.Drawing.Size(123, 20)
        Me.btnEnquire_Export.Text = "Export Results"
        Me.btnEnquire_Refresh.Location = New System.Drawing.Point(0, 217)
        Me.btnEnquire_Refresh.Size = New System.Drawing.Size(119, 20)
        Me.btnEnquire_Refresh.Text = "Search Refresh"
        Me.btnEnquire_Type.Location = New System.Drawing.Point(200, 8)
        Me.btnEnquire_Type.Size = New System.Drawing.Size(32, 20)
        Me.btnEnquire_Type.Text = "GO"
        Me.dgdEnquire.ContextMenu = Me.cmuMain
        Me.dgdEnquire.Location = New System.Drawing.Point(0, 32)
        Me.dgdEnquire.Size = New System.Drawing.Size(240, 184)
        Me.dgdEnquire.Text = "DataGrid1"
        Me.cmuMain.MenuItems.Add(Me.mitPop_Loan)
        Me.cmuMain.MenuItems.Add(Me.mitPop_Export)
        Me.cmuMain.MenuItems.Add(Me.mitpop_Duplicate)
        Me.cmuMain.MenuItems.Add(Me.mitPop_Delete)
        Me.cmuMain.MenuItems.Add(Me.mitPop_Edit)
        Me.mitPop_Loan.Text = "Loan"
        Me.mitPop_Export.Text = "Export Record"
        Me.mitpop_Duplicate.Text = "Duplicate Record"
        Me.mitPop_Delete.Text = "Delete Record"
        Me.mitPop_Edit.Text = "Edit Record"
        Me.cboEnquire_Type.Items.Add("<Search Results>")
        Me.cboEnquire_Type.Items.Add("Highest Cost")
        Me.cboEnquire_Type.Items.Add("Highest Earnings")
        Me.cboEnquire_Type.Items.Add("Most Oscar Nominations")
        Me.cboEnquire_Type.Items.Add("Most Oscar Awards")
        Me.cboEnquire_Type.Items.Add("Newest Records")
        Me.cboEnquire_Type.Items.Add("List All Records")
        Me.cboEnquire_Type.Location = New System.Drawing.Point(8, 8)
        Me.cboEnquire_Type.Size = New System.Drawing.Size(192, 21)
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(0, 227)
        Me.PictureBox3.Size = New System.Drawing.Size(240, 44)
        Me.pnlPost.BackColor = System.Drawing.Color.FromArgb(148, 214, 255)
        Me.pnlPost.Controls.Add(Me.btnInput_Duplicate)
        Me.pnlPost.Controls.Add(Me.btnInput_Delete)
        Me.pnlPost.Controls.Add(Me.btnInput_Cancel)
        Me.pnlPost.Controls.Add(Me.btnInput_Update)
        Me.pnlPost.Controls.Add(Me.btnInput_Edit)
        Me.pnlPost.Controls.Add(Me.btnInput_Insert)
        Me.pnlPost.Controls.Add(Me.PictureBox4)
        Me.pnlPost.Size = New System.Drawing.Size(240, 272)
        Me.btnInput_Duplicate.Location = New System.Drawing.Point(140, 211)
        Me.btnInput_Duplicate.Size = New System.Drawing.Size(100, 20)
        Me.btnInput_Duplicate.Text = "Duplicate"
        Me.btnInput_Delete.Location = New System.Drawing.Point(92, 189)
        Me.btnInput_Delete.Size = New System.Drawing.Size(48, 20)
        Me.btnInput_Delete.Text = "Delete"
        Me.btnInput_Cancel.Location = New System.Drawing.Point(191, 189)
        Me.btnInput_Cancel.Size = New System.Drawing.Size(49, 20)
        Me.btnInput_Cancel.Text = "Cancel"
        Me.btnInput_Update.Location = New System.Drawing.Point(140, 189)
        Me.btnInput_Update.Size = New System.Drawing.Size(51, 20)
        Me.btnInput_Update.Text = "Update"
        Me.btnInput_Edit.Location = New System.Drawing.Point(47, 189)
        Me.btnInput_Edit.Size = New System.Drawing.Size(45, 20)
        Me.btnInput_Edit.Text = "Edit"
        Me.btnInput_Insert.Location = New System.Drawing.Point(0, 189)
        Me.btnInput_Insert.Size = New System.Drawing.Size(47, 20)
        Me.btnInput_Insert.Text = "Insert"
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(0, 227)
        Me.PictureBox4.Size = New System.Drawing.Size(240, 44)
        Me.tclDetails.Controls.Add(Me.tpgMain)
        Me.tclDetails.Controls.Add(Me.tpgOther)
        Me.tclDetails.Controls.Add(Me.pnlDetails_awards)
        Me.tclDetails.Controls.Add(Me.tpgImage)
        Me.tclDetails.SelectedIndex = 0
        Me.tclDetails.Size = New System.Drawing.Size(240, 190)
        Me.tpgMain.Controls.Add(Me.pnlDetails_Main)
        Me.tpgMain.Location = New System.Drawing.Point(4, 4)
        Me.tpgMain.Size = New System.Drawing.Size(232, 164)
        Me.tpgMain.Text = "Main"
        Me.pnlDetails_Main.Controls.Add(Me.txtDetails_Title)
        Me.pnlDetails_Main.Controls.Add(Me.txtDetails_Director)
        Me.pnlDetails_Main.Controls.Add(Me.txtDetails_Producer)
        Me.pnlDetails_Main.Controls.Add(Me.txtDetails_Actors)
        Me.pnlDetails_Main.Controls.Add(Me.txtDetails_Released)
        Me.pnlDetails_Main.Controls.Add(Me.cboDetails_Category)
        Me.pnlDetails_Main.Controls.Add(Me.Label15)
        Me.pnlDetails_Main.Controls.Add(Me.Label14)
        Me.pnlDetails_Main.Controls.Add(Me.Label17)
        Me.pnlDetails_Main.Controls.Add(Me.Label12)
        Me.pnlDetails_Main.Controls.Add(Me.Label11)
        Me.pnlDetails_Main.Controls.Add(Me.Label13)
        Me.pnlDetails_Main.Size = New System.Drawing.Size(240, 210)
        Me.txtDetails_Title.Location = New System.Drawing.Point(64, 2)
        Me.txtDetails_Title.MaxLength = 50
        Me.txtDetails_Title.Multiline = True
        Me.txtDetails_Title.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDetails_Title.Size = New System.Drawing.Size(160, 29)
        Me.txtDetails_Title.Text = ""
        Me.txtDetails_Director.Location = New System.Drawing.Point(64, 32)
        Me.txtDetails_Director.MaxLength = 50
        Me.txtDetails_Director.Size = New System.Drawing.Size(160, 20)
        Me.txtDetails_Director.Text = ""
        Me.txtDetails_Producer.Location = New System.Drawing.Point(64, 53)
        Me.txtDetails_Producer.MaxLength = 50
        Me.txtDetails_Producer.Size = New System.Drawing.Size(160, 20)
        Me.txtDetails_Producer.Text = ""
        Me.txtDetails_Actors.Location = New System.Drawing.Point(64, 74)
        Me.txtDetails_Actors.MaxLength = 150
        Me.txtDetails_Actors.Multiline = True
        Me.txtDetails_Actors.Size = New System.Drawing.Size(160, 48)
        Me.txtDetails_Actors.Text = ""
        Me.txtDetails_Released.Location = New System.Drawing.Point(64, 123)
        Me.txtDetails_Released.MaxLength = 50
        Me.txtDetails_Released.Size = New System.Drawing.Size(160, 20)
        Me.txtDetails_Released.Text = ""
        Me.cboDetails_Category.Location = New System.Drawing.Point(64, 144)
        Me.cboDetails_Category.Size = New System.Drawing.Size(160, 21)
        Me.Label15.Location = New System.Drawing.Point(8, 146)
        Me.Label15.Size = New System.Drawing.Size(50, 20)
        Me.Label15.Text = "Category"
        Me.Label14.Location = New System.Drawing.Point(8, 82)
        Me.Label14.Size = New System.Drawing.Size(50, 20)
        Me.Label14.Text = "Actors"
        Me.Label17.Location = New System.Drawing.Point(8, 126)
        Me.Label17.Size = New System.Drawing.Size(54, 20)
        Me.Label17.Text = "Released"
        Me.Label12.Location = New System.Drawing.Point(8, 36)
        Me.Label12.Size = New System.Drawing.Size(50, 20)
        Me.Label12.Text = "Director"
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Size = New System.Drawing.Size(50, 20)
        Me.Label11.Text = "Title"
        Me.Label13.Location = New System.Drawing.Point(8, 57)
        Me.Label13.Size = New System.Drawing.Size(53, 20)
        Me.Label13.Text = "Producer"
        Me.tpgOther.Controls.Add(Me.pnlDetails_Other)
        Me.tpgOther.Location = New System.Drawing.Point(4, 4)
        Me.tpgOther.Size = New System.Drawing.Size(232, 164)
        Me.tpgOther.Text = "Other"
        Me.pnlDetails_Other.BackColor = System.Drawing.Color.White
        Me.pnlDetails_Other.Controls.Add(Me.cboDetails_Sound)
        Me.pnlDetails_Other.Controls.Add(Me.cboDetails_Rate)
        Me.pnlDetails_Other.Controls.Add(Me.txtDetails_Year)
        Me.pnlDetails_Other.Controls.Add(Me.txtDetails_Play)
        Me.pnlDetails_Other.Controls.Add(Me.txtDetails_Cost)
        Me.pnlDetails_Other.Controls.Add(Me.txtDetails_Earnings)
        Me.pnlDetails_Other.Controls.Add(Me.txtDetails_Search)
        Me.pnlDetails_Other.Controls.Add(Me.txtDetails_Remarks)
        Me.pnlDetails_Other.Controls.Add(Me.Label4)
        Me.pnlDetails_Other.Controls.Add(Me.Label3)
        Me.pnlDetails_Other.Controls.Add(Me.Label32)
        Me.pnlDetails_Other.Controls.Add(Me.Label23)
        Me.pnlDetails_Other.Controls.Add(Me.Label24)
        Me.pnlDetails_Other.Controls.Add(Me.Label27)
        Me.pnlDetails_Other.Controls.Add(Me.Label26)
        Me.pnlDetails_Other.Controls.Add(Me.Label31)
        Me.pnlDetails_Other.Controls.Add(Me.Label16)
        Me.pnlDetails_Other.Size = New System.Drawing.Size(240, 216)
        Me.cboDetails_Sound.Location = New System.Drawing.Point(64, 3)
        Me.cboDetails_Sound.Size = New System.Drawing.Size(160, 21)
        Me.cboDetails_Rate.Location = New System.Drawing.Point(64, 24)
        Me.cboDetails_Rate.Size = New System.Drawing.Size(160, 21)
        Me.txtDetails_Year.Location = New System.Drawing.Point(64, 45)
        Me.txtDetails_Year.MaxLength = 5
        Me.txtDetails_Year.Size = New System.Drawing.Size(56, 20)
        Me.txtDetails_Year.Text = ""
        Me.txtDetails_Play.Location = New System.Drawing.Point(154, 45)
        Me.txtDetails_Play.MaxLength = 5
        Me.txtDetails_Play.Size = New System.Drawing.Size(38, 20)
        Me.txtDetails_Play.Text = ""
        Me.txtDetails_Cost.Location = New System.Drawing.Point(64, 66)
        Me.txtDetails_Cost.MaxLength = 14
        Me.txtDetails_Cost.Size = New System.Drawing.Size(160, 20)
        Me.txtDetails_Cost.Text = ""
        Me.txtDetails_Earnings.Location = New System.Drawing.Point(64, 87)
        Me.txtDetails_Earnings.MaxLength = 14
        Me.txtDetails_Earnings.Size = New System.Drawing.Size(160, 20)
        Me.txtDetails_Earnings.Text = ""
        Me.txtDetails_Search.Location = New System.Drawing.Point(64, 108)
        Me.txtDetails_Search.MaxLength = 50
        Me.txtDetails_Search.Size = New System.Drawing.Size(160, 20)
        Me.txtDetails_Search.Text = ""
        Me.txtDetails_Remarks.Location = New System.Drawing.Point(64, 129)
        Me.txtDetails_Remarks.MaxLength = 100
        Me.txtDetails_Remarks.Multiline = True
        Me.txtDetails_Remarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDetails_Remarks.Size = New System.Drawing.Size(160, 32)
        Me.txtDetails_Remarks.Text = ""
        Me.Label4.Location = New System.Drawing.Point(8, 26)
        Me.Label4.Size = New System.Drawing.Size(50, 20)
        Me.Label4.Text = "Rate"
        Me.Label3.Location = New System.Drawing.Point(8, 7)
        Me.Label3.Size = New System.Drawing.Size(50, 20)
        Me.Label3.Text = "Sound"
        Me.Label32.Location = New System.Drawing.Point(8, 49)
        Me.Label32.Size = New System.Drawing.Size(50, 20)
        Me.Label32.Text = "Year"
        Me.Label23.Location = New System.Drawing.Point(8, 92)
        Me.Label23.Size = New System.Drawing.Size(48, 20)
        Me.Label23.Text = "Earned"
        Me.Label24.Location = New System.Drawing.Point(8, 70)
        Me.Label24.Size = New System.Drawing.Size(50, 20)
        Me.Label24.Text = "Cost"
        Me.Label27.Location = New System.Drawing.Point(8, 131)
        Me.Label27.Size = New System.Drawing.Size(56, 20)
        Me.Label27.Text = "Remarks"
        Me.Label26.Location = New System.Drawing.Point(8, 112)
        Me.Label26.Size = New System.Drawing.Size(40, 20)
        Me.Label26.Text = "Search"
        Me.Label31.Location = New System.Drawing.Point(125, 49)
        Me.Label31.Size = New System.Drawing.Size(50, 20)
        Me.Label31.Text = "Play"
        Me.Label16.Location = New System.Drawing.Point(196, 49)
        Me.Label16.Size = New System.Drawing.Size(32, 20)
        Me.Label16.Text = "Mins"
        Me.pnlDetails_awards.Controls.Add(Me.nudDetails_Awards)
        Me.pnlDetails_awards.Controls.Add(Me.nudDetails_Nominations)
        Me.pnlDetails_awards.Controls.Add(Me.txtDetails_Awards)
        Me.pnlDetails_awards.Controls.Add(Me.Label6)
        Me.pnlDetails_awards.Controls.Add(Me.txtDetails_Nominations)
        Me.pnlDetails_awards.Controls.Add(Me.Label5)
        Me.pnlDetails_awards.Location = New System.Drawing.Point(4, 4)
        Me.pnlDetails_awards.Size = New System.Drawing.Size(232, 164)
        Me.pnlDetails_awards.Text = "Awards"
        Me.nudDetails_Awards.Location = New System.Drawing.Point(80, 82)
        Me.nudDetails_Awards.Size = New System.Drawing.Size(48, 20)
        Me.nudDetails_Nominations.Location = New System.Drawing.Point(80, 2)
        Me.nudDetails_Nominations.Size = New System.Drawing.Size(48, 20)
        Me.txtDetails_Awards.Location = New System.Drawing.Point(8, 103)
        Me.txtDetails_Awards.MaxLength = 150
        Me.txtDetails_Awards.Multiline = True
        Me.txtDetails_Awards.Size = New System.Drawing.Size(216, 58)
        Me.txtDetails_Awards.Text = ""
        Me.Label6.Location = New System.Drawing.Point(8, 87)
        Me.Label6.Size = New System.Drawing.Size(72, 20)
        Me.Label6.Text = "Awards"
        Me.txtDetails_Nominations.Location = New System.Drawing.Point(8, 23)
        Me.txtDetails_Nominations.MaxLength = 150
        Me.txtDetails_Nominations.Multiline = True
        Me.txtDetails_Nominations.Size = New System.Drawing.Size(216, 58)
        Me.txtDetails_Nominations.Text = ""
        Me.Label5.Location = New System.Drawing.Point(8, 4)
        Me.Label5.Size = New System.Drawing.Size(72, 20)
        Me.Label5.Text = "Nominations"
        Me.tpgImage.Controls.Add(Me.pnlDetails_image)
        Me.tpgImage.Location = New System.Drawing.Point(4, 4)
        Me.tpgImage.Size = New System.Drawing.Size(232, 164)
        Me.tpgImage.Text = "Image"
        Me.pnlDetails_image.Controls.Add(Me.btnDetails_Clear)
        Me.pnlDetails_image.Controls.Add(Me.btnDetails_Browse)
        Me.pnlDetails_image.Controls.Add(Me.pbxDetails_Image)
        Me.pnlDetails_image.Controls.Add(Me.txtDetails_Path)
        Me.pnlDetails_image.Controls.Add(Me.Label28)
        Me.pnlDetails_image.Size = New System.Drawing.Size(240, 210)
        Me.btnDetails_Clear.Location = New System.Drawing.Point(112, 23)
        Me.btnDetails_Clear.Size = New System.Drawing.Size(56, 22)
        Me.btnDetails_Clear.Text = "Clear"
        Me.btnDetails_Browse.Location = New System.Drawing.Point(168, 23)
        Me.btnDetails_Browse.Size = New System.Drawing.Size(56, 22)
        Me.btnDetails_Browse.Text = "Browse"
        Me.pbxDetails_Image.Location = New System.Drawing.Point(8, 48)
        Me.pbxDetails_Image.Size = New System.Drawing.Size(216, 112)
        Me.pbxDetails_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.txtDetails_Path.Location = New System.Drawing.Point(40, 2)
        Me.txtDetails_Path.MaxLength = 200
        Me.txtDetails_Path.Size = New System.Drawing.Size(184, 20)
        Me.txtDetails_Path.Text = ""
        Me.Label28.Location = New System.Drawing.Point(8, 6)
        Me.Label28.Size = New System.Drawing.Size(64, 20)
        Me.Label28.Text = "Path"
        Me.pnlMaintenance.BackColor = System.Drawing.Color.Violet
        Me.pnlMaintenance.Controls.Add(Me.btnMaint_Delete)
        Me.pnlMaintenance.Controls.Add(Me.btnMaint_Cancel)
        Me.pnlMaintenance.Controls.Add(Me.btnMaint_Update)
        Me.pnlMaintenance.Controls.Add(Me.btnMaint_Edit)
        Me.pnlMaintenance.Controls.Add(Me.btnMaint_Insert)
        Me.pnlMaintenance.Controls.Add(Me.PictureBox5)
        Me.pnlMaintenance.Controls.Add(Me.cboMaint)
        Me.pnlMaintenance.Controls.Add(Me.txtMaint)
        Me.pnlMaintenance.Controls.Add(Me.lbxMaint)
        Me.pnlMaintenance.Size = New System.Drawing.Size(240, 272)
        Me.btnMaint_Delete.Location = New System.Drawing.Point(92, 165)
        Me.btnMaint_Delete.Size = New System.Drawing.Size(49, 20)
        Me.btnMaint_Delete.Text = "Delete"
        Me.btnMaint_Cancel.Location = New System.Drawing.Point(192, 165)
        Me.btnMaint_Cancel.Size = New System.Drawing.Size(51, 20)
        Me.btnMaint_Cancel.Text = "Cancel"
        Me.btnMaint_Update.Location = New System.Drawing.Point(141, 165)
        Me.btnMaint_Update.Size = New System.Drawing.Size(51, 20)
        Me.btnMaint_Update.Text = "Update"
        Me.btnMaint_Edit.Location = New System.Drawing.Point(48, 165)
        Me.btnMaint_Edit.Size = New System.Drawing.Size(44, 20)
        Me.btnMaint_Edit.Text = "Edit"
        Me.btnMaint_Insert.Location = New System.Drawing.Point(0, 165)
        Me.btnMaint_Insert.Size = New System.Drawing.Size(48, 20)
        Me.btnMaint_Insert.Text = "Insert"
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(0, 227)
        Me.PictureBox5.Size = New System.Drawing.Size(240, 44)
        Me.cboMaint.Items.Add("<Select Maintenance>")
        Me.cboMaint.Items.Add("Category")
        Me.cboMaint.Items.Add("Sound")
        Me.cboMaint.Items.Add("Rating")
        Me.cboMaint.Location = New System.Drawing.Point(8, 4)
        Me.cboMaint.Size = New System.Drawing.Size(224, 21)
        Me.txtMaint.Location = New System.Drawing.Point(8, 27)
        Me.txtMaint.MaxLength = 30
        Me.txtMaint.Size = New System.Drawing.Size(224, 20)
        Me.txtMaint.Text = ""
        Me.lbxMaint.Location = New System.Drawing.Point(8, 49)
        Me.lbxMaint.Size = New System.Drawing.Size(224, 119)
        Me.pnlSearch.BackColor = System.Drawing.Color.FromArgb(255, 255, 156)
        Me.pnlSearch.Controls.Add(Me.cboSearch_Order)
        Me.pnlSearch.Controls.Add(Me.btnSearch_Cancel)
        Me.pnlSearch.Controls.Add(Me.lblSearch_Found)
        Me.pnlSearch.Controls.Add(Me.Label10)
        Me.pnlSearch.Controls.Add(Me.btnSearch_Search)
        Me.pnlSearch.Controls.Add(Me.txtSearch_Text3)
        Me.pnlSearch.Controls.Add(Me.cboSearch_Type3)
        Me.pnlSearch.Controls.Add(Me.cboSearch_Fields3)
        Me.pnlSearch.Controls.Add(Me.txtSearch_Text2)
        Me.pnlSearch.Controls.Add(Me.cboSearch_Type2)
        Me.pnlSearch.Controls.Add(Me.cboSearch_Fields2)
        Me.pnlSearch.Controls.Add(Me.txtSearch_Text1)
        Me.pnlSearch.Controls.Add(Me.cboSearch_Type1)
        Me.pnlSearch.Controls.Add(Me.cboSearch_Fields1)
        Me.pnlSearch.Controls.Add(Me.PictureBox1)
        Me.pnlSearch.Controls.Add(Me.Label1)
        Me.pnlSearch.Controls.Add(Me.Label2)
        Me.pnlSearch.Controls.Add(Me.Label7)
        Me.pnlSearch.Size = New System.Drawing.Size(240, 272)
        Me.cboSearch_Order.Items.Add("Actors")
        Me.cboSearch_Order.Items.Add("Awards")
        Me.cboSearch_Order.Items.Add("AwardsNo")
        Me.cboSearch_Order.Items.Add("Category")
        Me.cboSearch_Order.Items.Add("Cost")
        Me.cboSearch_Order.Items.Add("Director")
        Me.cboSearch_Order.Items.Add("Earnings")
        Me.cboSearch_Order.Items.Add("Nominations")
        Me.cboSearch_Order.Items.Add("NominationsNo")
        Me.cboSearch_Order.Items.Add("Play")
        Me.cboSearch_Order.Items.Add("Producer")
        Me.cboSearch_Order.Items.Add("Rating")
        Me.cboSearch_Order.Items.Add("Released")
        Me.cboSearch_Order.Items.Add("Remarks")
        Me.cboSearch_Order.Items.Add("Search")
        Me.cboSearch_Order.Items.Add("Sound")
        Me.cboSearch_Order.Items.Add("Title")
        Me.cboSearch_Order.Items.Add("Year")
        Me.cboSearch_Order.Location = New System.Drawing.Point(8, 166)
        Me.cboSearch_Order.Size = New System.Drawing.Size(152, 21)
        Me.btnSearch_Cancel.Location = New System.Drawing.Point(168, 170)
        Me.btnSearch_Cancel.Size = New System.Drawing.Size(64, 19)
        Me.btnSearch_Cancel.Text = "Clear"
        Me.lblSearch_Found.Location = New System.Drawing.Point(104, 192)
        Me.lblSearch_Found.Size = New System.Drawing.Size(48, 20)
        Me.lblSearch_Found.Text = "0"
        Me.Label10.Location = New System.Drawing.Point(8, 192)
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.Text = "Records found :"
        Me.btnSearch_Search.Location = New System.Drawing.Point(168, 153)
        Me.btnSearch_Search.Size = New System.Drawing.Size(64, 19)
        Me.btnSearch_Search.Text = "Search"
        Me.txtSearch_Text3.BackColor = System.Drawing.Color.White
        Me.txtSearch_Text3.Location = New System.Drawing.Point(8, 132)
        Me.txtSearch_Text3.MaxLength = 50
        Me.txtSearch_Text3.Size = New System.Drawing.Size(224, 20)
        Me.txtSearch_Text3.Text = ""
        Me.cboSearch_Type3.Items.Add("contains")
        Me.cboSearch_Type3.Items.Add("equal")
        Me.cboSearch_Type3.Items.Add("greater")
        Me.cboSearch_Type3.Items.Add("like")
        Me.cboSearch_Type3.Items.Add("less")
        Me.cboSearch_Type3.Items.Add("not equal")
        Me.cboSearch_Type3.Items.Add("not like")
        Me.cboSearch_Type3.Location = New System.Drawing.Point(160, 110)
        Me.cboSearch_Type3.Size = New System.Drawing.Size(72, 21)
        Me.cboSearch_Fields3.Items.Add("<Search Field>")
        Me.cboSearch_Fields3.Items.Add("Actors")
        Me.cboSearch_Fields3.Items.Add("Awards")
        Me.cboSearch_Fields3.Items.Add("AwardsNo")
        Me.cboSearch_Fields3.Items.Add("Category")
        Me.cboSearch_Fields3.Items.Add("Cost")
        Me.cboSearch_Fields3.Items.Add("Director")
        Me.cboSearch_Fields3.Items.Add("Earnings")
        Me.cboSearch_Fields3.Items.Add("Nominations")
        Me.cboSearch_Fields3.Items.Add("NominationsNo")
        Me.cboSearch_Fields3.Items.Add("Play")
        Me.cboSearch_Fields3.Items.Add("Producer")
        Me.cboSearch_Fields3.Items.Add("Rating")
        Me.cboSearch_Fields3.Items.Add("Released")
        Me.cboSearch_Fields3.Items.Add("Remarks")
        Me.cboSearch_Fields3.Items.Add("Search")
        Me.cboSearch_Fields3.Items.Add("Sound")
        Me.cboSearch_Fields3.Items.Add("Title")
        Me.cboSearch_Fields3.Items.Add("Year")
        Me.cboSearch_Fields3.Location = New System.Drawing.Point(8, 110)
        Me.cboSearch_Fields3.Size = New System.Drawing.Size(152, 21)
        Me.txtSearch_Text2.BackColor = System.Drawing.Color.White
        Me.txtSearch_Text2.Location = New System.Drawing.Point(8, 78)
        Me.txtSearch_Text2.MaxLength = 50
        Me.txtSearch_Text2.Size = New System.Drawing.Size(224, 20)
        Me.txtSearch_Text2.Text = ""
        Me.cboSearch_Type2.Items.Add("contains")
        Me.cboSearch_Type2.Items.Add("equal")
        Me.cboSearch_Type2.Items.Add("greater")
        Me.cboSearch_Type2.Items.Add("like")
        Me.cboSearch_Type2.Items.Add("less")
        Me.cboSearch_Type2.Items.Add("not equal")
        Me.cboSearch_Type2.Items.Add("not like")
        Me.cboSearch_Type2.Location = New System.Drawing.Point(160, 56)
        Me.cboSearch_Type2.Size = New System.Drawing.Size(72, 21)
        Me.cboSearch_Fields2.Items.Add("<Search Field>")
        Me.cboSearch_Fields2.Items.Add("Actors")
        Me.cboSearch_Fields2.Items.Add("Awards")
        Me.cboSearch_Fields2.Items.Add("AwardsNo")
        Me.cboSearch_Fields2.Items.Add("Category")
        Me.cboSearch_Fields2.Items.Add("Cost")
        Me.cboSearch_Fields2.Items.Add("Director")
        Me.cboSearch_Fields2.Items.Add("Earnings")
        Me.cboSearch_Fields2.Items.Add("Nominations")
        Me.cboSearch_Fields2.Items.Add("NominationsNo")
        Me.cboSearch_Fields2.Items.Add("Play")
        Me.cboSearch_Fields2.Items.Add("Producer")
        Me.cboSearch_Fields2.Items.Add("Rating")
        Me.cboSearch_Fields2.Items.Add("Released")
        Me.cboSearch_Fields2.Items.Add("Remarks")
        Me.cboSearch_Fields2.Items.Add("Search")
        Me.cboSearch_Fields2.Items.Add("Sound")
        Me.cboSearch_Fields2.Items.Add("Title")
        Me.cboSearch_Fields2.Items.Add("Year")
        Me.cboSearch_Fields2.Location = New System.Drawing.Point(8, 56)
        Me.cboSearch_Fields2.Size = New System.Drawing.Size(152, 21)
        Me.txtSearch_Text1.BackColor = System.Drawing.Color.White
        Me.txtSearch_Text1.Location = New System.Drawing.Point(8, 24)
        Me.txtSearch_Text1.MaxLength = 50
        Me.txtSearch_Text1.Size = New System.Drawing.Size(224, 20)
        Me.txtSearch_Text1.Text = ""
        Me.cboSearch_Type1.Items.Add("contains")
        Me.cboSearch_Type1.Items.Add("equal")
        Me.cboSearch_Type1.Items.Add("greater")
        Me.cboSearch_Type1.Items.Add("like")
        Me.cboSearch_Type1.Items.Add("less")
        Me.cboSearch_Type1.Items.Add("not equal")
        Me.cboSearch_Type1.Items.Add("not like")
        Me.cboSearch_Type1.Location = New System.Drawing.Point(160, 2)
        Me.cboSearch_Type1.Size = New System.Drawing.Size(72, 21)
        Me.cboSearch_Fields1.Items.Add("<Search Field>")
        Me.cboSearch_Fields1.Items.Add("Actors")
        Me.cboSearch_Fields1.Items.Add("Awards")
        Me.cboSearch_Fields1.Items.Add("AwardsNo")
        Me.cboSearch_Fields1.Items.Add("Category")
        Me.cboSearch_Fields1.Items.Add("Cost")
        Me.cboSearch_Fields1.Items.Add("Director")
        Me.cboSearch_Fields1.Items.Add("Earnings")
        Me.cboSearch_Fields1.Items.Add("Nominations")
        Me.cboSearch_Fields1.Items.Add("NominationsNo")
        Me.cboSearch_Fields1.Items.Add("Play")
        Me.cboSearch_Fields1.Items.Add("Producer")
        Me.cboSearch_Fields1.Items.Add("Rating")
        Me.cboSearch_Fields1.Items.Add("Released")
        Me.cboSearch_Fields1.Items.Add("Remarks")
        Me.cboSearch_Fields1.Items.Add("Search")
        Me.cboSearch_Fields1.Items.Add("Sound")
        Me.cboSearch_Fields1.Items.Add("Title")
        Me.cboSearch_Fields1.Items.Add("Year")
        Me.cboSearch_Fields1.Location = New System.Drawing.Point(8, 2)
        Me.cboSearch_Fields1.Size = New System.Drawing.Size(152, 21)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 227)
        Me.PictureBox1.Size = New System.Drawing.Size(240, 40)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(8, 43)
        Me.Label1.Size = New System.Drawing.Size(64, 20)
        Me.Label1.Text = "and"
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 97)
        Me.Label2.Size = New System.Drawing.Size(64, 20)
        Me.Label2.Text = "and"
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(8, 152)
        Me.Label7.Size = New System.Drawing.Size(64, 20)
        Me.Label7.Text = "sort by"
        Me.pnlAbout.BackColor = System.Drawing.Color.White
        Me.pnlAbout.Controls.Add(Me.btn_Registration)
        Me.pnlAbout.Controls.Add(Me.Label20)
        Me.pnlAbout.Controls.Add(Me.PictureBox8)
        Me.pnlAbout.Controls.Add(Me.Label19)
        Me.pnlAbout.Controls.Add(Me.PictureBox7)
        Me.pnlAbout.Controls.Add(Me.PictureBox6)
        Me.pnlAbout.Controls.Add(Me.lblAbout)
        Me.pnlAbout.Size = New System.Drawing.Size(240, 272)
        Me.btn_Registration.Location = New System.Drawing.Point(48, 136)
        Me.btn_Registration.Size = New System.Drawing.Size(144, 20)
        Me.btn_Registration.Text = "Registration"
        Me.btn_Registration.Visible = False
        Me.Label20.Location = New System.Drawing.Point(40, 248)
        Me.Label20.Size = New System.Drawing.Size(168, 16)
        Me.Label20.Text = "2004 copyright"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(220, 0)
        Me.PictureBox8.Size = New System.Drawing.Size(16, 264)
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label19.Location = New System.Drawing.Point(52, 224)
        Me.Label19.Size = New System.Drawing.Size(136, 20)
        Me.Label19.Text = "www.vendorsite.example"
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(48, 200)
        Me.PictureBox7.Size = New System.Drawing.Size(152, 24)
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(56, 24)
        Me.PictureBox6.Size = New System.Drawing.Size(128, 40)
        Me.lblAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.lblAbout.ForeColor = System.Drawing.Color.SlateBlue
        Me.lblAbout.Location = New System.Drawing.Point(16, 80)
        Me.lblAbout.Size = New System.Drawing.Size(216, 40)
        Me.lblAbout.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.pnlLoan.BackColor = System.Drawing.Color.HotPink
        Me.pnlLoan.Controls.Add(Me.PictureBox10)
        Me.pnlLoan.Controls.Add(Me.lblLoan_Overdue)
        Me.pnlLoan.Controls.Add(Me.btnLoan_End)
        Me.pnlLoan.Controls.Add(Me.btnLoan_Next)
        Me.pnlLoan.Controls.Add(Me.btnLoan_prior)
        Me.pnlLoan.Controls.Add(Me.btnLoan_Start)
        Me.pnlLoan.Controls.Add(Me.txtLoan_ToWhom)
        Me.pnlLoan.Controls.Add(Me.txtLoan_RecordId)
        Me.pnlLoan.Controls.Add(Me.txtLoan_Status)
        Me.pnlLoan.Controls.Add(Me.txtLoan_Owner)
        Me.pnlLoan.Controls.Add(Me.txtLoan_Title)
        Me.pnlLoan.Controls.Add(Me.btnLoan_Cancel)
        Me.pnlLoan.Controls.Add(Me.btnLoan_Returned)
        Me.pnlLoan.Controls.Add(Me.bntLoan_Out)
        Me.pnlLoan.Controls.Add(Me.Label8)
        Me.pnlLoan.Controls.Add(Me.Label9)
        Me.pnlLoan.Controls.Add(Me.Label18)
        Me.pnlLoan.Controls.Add(Me.Label21)
        Me.pnlLoan.Controls.Add(Me.Label22)
        Me.pnlLoan.Controls.Add(Me.Label25)
        Me.pnlLoan.Controls.Add(Me.Label33)
        Me.pnlLoan.Controls.Add(Me.lblDateOut)
        Me.pnlLoan.Controls.Add(Me.lblDateIn)
        Me.pnlLoan.Size = New System.Drawing.Size(240, 272)
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(96, 232)
        Me.PictureBox10.Size = New System.Drawing.Size(140, 37)
        Me.lblLoan_Overdue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblLoan_Overdue.ForeColor = System.Drawing.Color.Black
        Me.lblLoan_Overdue.Location = New System.Drawing.Point(8, 216)
        Me.lblLoan_Overdue.Text = "** Overdue **"
        Me.lblLoan_Overdue.Visible = False
        Me.btnLoan_End.Location = New System.Drawing.Point(179, 189)
        Me.btnLoan_End.Size = New System.Drawing.Size(61, 20)
        Me.btnLoan_End.Text = ">>"
        Me.btnLoan_Next.Location = New System.Drawing.Point(120, 189)
        Me.btnLoan_Next.Size = New System.Drawing.Size(61, 20)
        Me.btnLoan_Next.Text = ">"
        Me.btnLoan_prior.Location = New System.Drawing.Point(60, 189)
        Me.btnLoan_prior.Size = New System.Drawing.Size(61, 20)
        Me.btnLoan_prior.Text = "<"
        Me.btnLoan_Start.Location = New System.Drawing.Point(0, 189)
        Me.btnLoan_Start.Size = New System.Drawing.Size(61, 20)
        Me.btnLoan_Start.Text = "<<"
        Me.txtLoan_ToWhom.Location = New System.Drawing.Point(64, 146)
        Me.txtLoan_ToWhom.MaxLength = 30
        Me.txtLoan_ToWhom.Size = New System.Drawing.Size(168, 20)
        Me.txtLoan_ToWhom.Text = ""
        Me.txtLoan_RecordId.Location = New System.Drawing.Point(48, 62)
        Me.txtLoan_RecordId.ReadOnly = True
        Me.txtLoan_RecordId.Size = New System.Drawing.Size(184, 20)
        Me.txtLoan_RecordId.Text = ""
        Me.txtLoan_Status.Location = New System.Drawing.Point(48, 83)
        Me.txtLoan_Status.ReadOnly = True
        Me.txtLoan_Status.Size = New System.Drawing.Size(184, 20)
        Me.txtLoan_Status.Text = ""
        Me.txtLoan_Owner.Location = New System.Drawing.Point(48, 41)
        Me.txtLoan_Owner.ReadOnly = True
        Me.txtLoan_Owner.Size = New System.Drawing.Size(184, 20)
        Me.txtLoan_Owner.Text = ""
        Me.txtLoan_Title.Location = New System.Drawing.Point(48, 2)
        Me.txtLoan_Title.Multiline = True
        Me.txtLoan_Title.ReadOnly = True
        Me.txtLoan_Title.Size = New System.Drawing.Size(184, 38)
        Me.txtLoan_Title.Text = ""
        Me.btnLoan_Cancel.Location = New System.Drawing.Point(160, 168)
        Me.btnLoan_Cancel.Size = New System.Drawing.Size(80, 20)
        Me.btnLoan_Cancel.Text = "Cancel"
        Me.btnLoan_Returned.Location = New System.Drawing.Point(80, 168)
        Me.btnLoan_Returned.Size = New System.Drawing.Size(80, 20)
        Me.btnLoan_Returned.Text = "Returned"
        Me.bntLoan_Out.Location = New System.Drawing.Point(0, 168)
        Me.bntLoan_Out.Size = New System.Drawing.Size(80, 20)
        Me.bntLoan_Out.Text = "Loan Out"
        Me.Label8.Location = New System.Drawing.Point(3, 3)
        Me.Label8.Text = "Title"
        Me.Label9.Location = New System.Drawing.Point(3, 40)
        Me.Label9.Text = "Director"
        Me.Label18.Location = New System.Drawing.Point(3, 86)
        Me.Label18.Size = New System.Drawing.Size(37, 20)
        Me.Label18.Text = "Status"
        Me.Label21.Location = New System.Drawing.Point(3, 108)
        Me.Label21.Size = New System.Drawing.Size(40, 20)
        Me.Label21.Text = "Out"
        Me.Label22.Location = New System.Drawing.Point(3, 128)
        Me.Label22.Size = New System.Drawing.Size(40, 20)
        Me.Label22.Text = "Due"
        Me.Label25.Location = New System.Drawing.Point(3, 149)
        Me.Label25.Size = New System.Drawing.Size(64, 20)
        Me.Label25.Text = "To Whom"
        Me.Label33.Location = New System.Drawing.Point(3, 64)
        Me.Label33.Size = New System.Drawing.Size(51, 20)
        Me.Label33.Text = "Rcd. Id"
        Me.lblDateOut.Location = New System.Drawing.Point(48, 104)
        Me.lblDateOut.Size = New System.Drawing.Size(184, 20)
        Me.lblDateOut.Text = "Place holder"
        Me.lblDateIn.Location = New System.Drawing.Point(48, 125)
        Me.lblDateIn.Size = New System.Drawing.Size(184, 20)
        Me.lblDateIn.Text = "Place holder"
        Me.pnlGrid.BackColor = System.Drawing.Color.FromArgb(91, 91, 255)
        Me.pnlGrid.Controls.Add(Me.PictureBox9)
        Me.pnlGrid.Controls.Add(Me.lblLoan_SearchType)
        Me.pnlGrid.Controls.Add(Me.lblLoan_Found)
        Me.pnlGrid.Controls.Add(Me.Label29)
        Me.pnlGrid.Controls.Add(Me.cboLoan_Sort)
        Me.pnlGrid.Controls.Add(Me.bntGrid_Export)
        Me.pnlGrid.Controls.Add(Me.bntGrid_Orverdue)
        Me.pnlGrid.Controls.Add(Me.bntGrid_Loaned)
        Me.pnlGrid.Controls.Add(Me.dgdLoan)
        Me.pnlGrid.Controls.Add(Me.Label30)
        Me.pnlGrid.Size = New System.Drawing.Size(248, 272)
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(96, 232)
        Me.PictureBox9.Size = New System.Drawing.Size(140, 37)
        Me.lblLoan_SearchType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblLoan_SearchType.Location = New System.Drawing.Point(8, 176)
        Me.lblLoan_SearchType.Size = New System.Drawing.Size(224, 20)
        Me.lblLoan_Found.Location = New System.Drawing.Point(8, 240)
        Me.lblLoan_Found.Size = New System.Drawing.Size(72, 20)
        Me.lblLoan_Found.Text = "0"
        Me.Label29.Location = New System.Drawing.Point(8, 224)
        Me.Label29.Size = New System.Drawing.Size(88, 20)
        Me.Label29.Text = "Records Found :"
        Me.cboLoan_Sort.Items.Add("Title")
        Me.cboLoan_Sort.Items.Add("Author")
        Me.cboLoan_Sort.Items.Add("To Whom")
        Me.cboLoan_Sort.Items.Add("Date Out")
        Me.cboLoan_Sort.Items.Add("Date Due")
        Me.cboLoan_Sort.Items.Add("Record Id")
        Me.cboLoan_Sort.Location = New System.Drawing.Point(56, 196)
        Me.cboLoan_Sort.Size = New System.Drawing.Size(100, 21)
        Me.bntGrid_Export.Location = New System.Drawing.Point(144, 152)
        Me.bntGrid_Export.Size = New System.Drawing.Size(96, 20)
        Me.bntGrid_Export.Text = "Export to File"
        Me.bntGrid_Orverdue.Location = New System.Drawing.Point(72, 152)
        Me.bntGrid_Orverdue.Text = "Overdue"
        Me.bntGrid_Loaned.Location = New System.Drawing.Point(0, 152)
        Me.bntGrid_Loaned.Text = "Loaned"
        Me.dgdLoan.Size = New System.Drawing.Size(240, 152)
        Me.Label30.Location = New System.Drawing.Point(8, 200)
        Me.Label30.Text = "Sort by"
        Me.Controls.Add(Me.pnlAbout)
        Me.Controls.Add(Me.tclDetails)
        Me.Controls.Add(Me.pnlEnquire)
        Me.Controls.Add(Me.pnlMaintenance)
        Me.Controls.Add(Me.pnlView)
        Me.Controls.Add(Me.pnlPost)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.pnlGrid)
        Me.Controls.Add(Me.pnlLoan)
        Me.Controls.Add(Me.tbrMain)
        Me.ClientSize = New System.Drawing.Size(240, 300)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Menu = Me.mmuMain
        Me.Text = "Selnorex Movies"
    End Sub

End Class
