Namespace DateTimePickerControl

    ''' <summary>
    ''' The date picker that frmMain places over lblDateIn and lblDateOut. Only Value is used, which
    ''' the framework's own picker provides.
    ''' </summary>
    Public Class DateTimePicker
        Inherits System.Windows.Forms.DateTimePicker
    End Class

End Namespace
