''' <summary>
''' Message box of the program. The caller sets the texts and which buttons show, and compares
''' ShowDialog with Yes; the buttons' DialogResult closes the dialog.
''' </summary>
Public Class DialogMessage
End Class
