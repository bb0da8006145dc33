Namespace DateTimePickerControl

    ''' <summary>
    ''' The date picker that frmMain places over lblDateIn and lblDateOut. Only Value is used, which
    ''' the framework's own picker provides. A new picker holds today's date, as the loan screens
    ''' expect when they compare the due date with the out date.
    ''' </summary>
    Public Class DateTimePicker
        Inherits System.Windows.Forms.DateTimePicker

        Public Sub New()
            Value = Today
        End Sub

    End Class

End Namespace
