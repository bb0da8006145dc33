' Declares the form's two date-picker fields, a constructor that runs InitializeComponent after
' base construction, and a Dispose override that only forwards to the base form.
Imports System.Windows.Forms.DataGrid
Imports brarorix.modUtility

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets this class's methods handle the pickers' events through Handles clauses.
    ''' </summary>
    Private WithEvents dtpDateIn As brarorix.DateTimePickerControl.DateTimePicker
    Private WithEvents dtpDateOut As brarorix.DateTimePickerControl.DateTimePicker

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
