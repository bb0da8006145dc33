Imports System.Runtime.CompilerServices

''' <summary>
''' Shows or hides the wait cursor while the database works.
''' </summary>
Public Class Cursor

    Public Shared Sub ShowWaitCursor(ByVal MyValue As Boolean)
        If MyValue Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

End Class

''' <summary>
''' Inside a form the name Cursor is the form's own Cursor property, so its calls to
''' Cursor.ShowWaitCursor arrive here and are handed on to the Cursor class above.
''' </summary>
Module CursorExtension

    <Extension()> _
    Public Sub ShowWaitCursor(ByVal MyCursor As System.Windows.Forms.Cursor, ByVal MyValue As Boolean)
        brarorix.Cursor.ShowWaitCursor(MyValue)
    End Sub

End Module
