' Shows the Quotations dialog and prints what it hands back.
Module Program
    Sub Main()
        Dim dialog As New qotd.Quotations
        System.Console.WriteLine(dialog.ShowDialog().ToString())
        System.Console.WriteLine(dialog.strHTML)
    End Sub
End Module
