' Does the host's part: creates the "Create Style Library" dialog, shows it and prints the result.
Module Program
    Sub Main()
        Using dialog As New StyleControlLibrary.CreateStyleLibraryDialog
            Dim result = dialog.ShowDialog()
            Console.WriteLine(result.ToString())
            If result = Windows.Forms.DialogResult.OK Then Console.WriteLine(dialog.NewLibraryTextBox.Text)
        End Using
    End Sub
End Module
