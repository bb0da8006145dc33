' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the Pocket PC's soft keyboard. A desktop has
' no soft keyboard, so this component only keeps the Enabled value that frmMain sets.
Namespace Global.Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits System.ComponentModel.Component

        Private mEnabled As Boolean

        Public Property Enabled() As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal Value As Boolean)
                mEnabled = Value
            End Set
        End Property

    End Class

End Namespace
