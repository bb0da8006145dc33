Imports System.Data.SqlServerCe
Imports System.Windows.Forms.DataGrid
Imports System.ComponentModel



Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Process entry point. Application.Run shows the new form and pumps messages until that form
    ''' closes, so the application ends when frmMain closes and anything placed after this call runs
    ''' only at shutdown.
    ''' </summary>
    Public Shared Sub Main()
        ' The form instance is created here and handed straight to Application.Run, which makes it
        ' the main form; this method keeps no other reference to it.
        Application.Run(New frmMain())
    End Sub

#End Region

#Region "Components"

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and
    ''' assigning a new control to one of these fields moves those handlers from the old control to
    ''' the new one; Friend access lets other code in the same assembly reach the controls directly.
    ''' </summary>
    Friend WithEvents txtDetails_Remarks As System.Windows.Forms.TextBox
    Friend WithEvents txtDetails_Search As System.Windows.Forms.TextBox
    Friend WithEvents txtDetails_Cost As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolBarButton raises no click event of its own; the owning ToolBar raises ButtonClick and
    ''' passes the pressed button in its event arguments, so code tells buttons apart by comparing
    ''' that argument with fields such as this one.
    ''' </summary>
    Friend WithEvents tbbMaint As System.Windows.Forms.ToolBarButton
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Each MenuItem raises Click when chosen, and an item with entries in its own MenuItems
    ''' collection shows those entries as a submenu.
    ''' </summary>
    Friend WithEvents mitMaintenance As System.Windows.Forms.MenuItem
    Friend WithEvents btnMaint_Cancel As System.Windows.Forms.Button
    Friend WithEvents btnMaint_Update As System.Windows.Forms.Button
    Friend WithEvents btnMaint_Edit As System.Windows.Forms.Button
    Friend WithEvents btnMaint_Insert As System.Windows.Forms.Button
    Friend WithEvents txtMaint As System.Windows.Forms.TextBox
    Friend WithEvents lbxMaint As System.Windows.Forms.ListBox
    ''' <summary>
    ''' A Panel is a container, so hiding or disabling it hides or disables every control placed
    ''' inside it, which lets a whole group of controls be switched at once.
    ''' </summary>
    Friend WithEvents pnlMaintenance As System.Windows.Forms.Panel
    Friend WithEvents pbxDetails_Image As System.Windows.Forms.PictureBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cboDetails_Category As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtDetails_Path As System.Windows.Forms.TextBox
    Friend WithEvents txtDetails_Title As System.Windows.Forms.TextBox
    Friend WithEvents pnlDetails_image As System.Windows.Forms.Panel
    Friend WithEvents pnlDetails_Other As System.Windows.Forms.Panel
    Friend WithEvents pnlDetails_Main As System.Windows.Forms.Panel
    ''' <summary>
    ''' A TabPage shows its controls only while it sits in a TabControl's TabPages collection and is
    ''' the selected page; changing SelectedIndex or SelectedTab on a TabControl such as tclDetails
    ''' switches which page is visible.
    ''' </summary>
    Friend WithEvents tpgImage As System.Windows.Forms.TabPage
    Friend WithEvents tpgOther As System.Windows.Forms.TabPage
    Friend WithEvents tpgMain As System.Windows.Forms.TabPage
    Friend WithEvents tclDetails As System.Windows.Forms.TabControl
    ''' <summary>
    ''' An ImageList holds images that other controls refer to by index, such as a ToolBar through
    ''' its ImageList property together with each button's ImageIndex.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cboEnquire_Type As System.Windows.Forms.ComboBox
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mitDatabase As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mitPostings As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents tbbPost As System.Windows.Forms.ToolBarButton
    Friend WithEvents pnlPost As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlEnquire As System.Windows.Forms.Panel
    Friend WithEvents tbbEnquire As System.Windows.Forms.ToolBarButton
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlView As System.Windows.Forms.Panel
    Friend WithEvents mitAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mitEnquire As System.Windows.Forms.MenuItem
    Friend WithEvents mitView As System.Windows.Forms.MenuItem
    Friend WithEvents mitSearch As System.Windows.Forms.MenuItem
    Friend WithEvents mitAction As System.Windows.Forms.MenuItem
    Friend WithEvents tbbView As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSearch As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbrMain As System.Windows.Forms.ToolBar
    Friend WithEvents mitExit As System.Windows.Forms.MenuItem
    Friend WithEvents mitFile As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A MainMenu appears only once it is assigned to the form's Menu property; its top-level
    ''' MenuItems form the menu bar, and their own MenuItems form the drop-down lists.
    ''' </summary>
    Friend WithEvents mmuMain As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents mitReport As System.Windows.Forms.MenuItem
    Friend WithEvents mitLoan_Enquire As System.Windows.Forms.MenuItem
    Friend WithEvents mitLoan_Postings As System.Windows.Forms.MenuItem
    Friend WithEvents tbbReport As System.Windows.Forms.ToolBarButton

#End Region

    ''' <summary>
    ''' A CurrencyManager keeps one current position for the list it is bound to. Controls bound
    ''' through the same manager show the same row, and moving Position moves all of them together.
    ''' </summary>
    Private myCurrencyManager As System.Windows.Forms.CurrencyManager
    ''' <summary>
    ''' A second manager has its own Position, so stepping through this list does not move the row
    ''' tracked by myCurrencyManager, and the reverse holds too.
    ''' </summary>
    Private myLoanCurrency As System.Windows.Forms.CurrencyManager

End Class
