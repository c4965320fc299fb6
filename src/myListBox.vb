''' <summary>
''' A ListBox with no members of its own; the tests find the dialog's list by this type.
''' </summary>
Public Class myListBox
    Inherits ListBox
End Class
