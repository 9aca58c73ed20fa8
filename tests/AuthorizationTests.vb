''' <summary>
''' Checks the code field: a wrong code brings the refusal message, clears the field and writes no
''' value "04", and the Vložit menu item pastes the clipboard into the field.
''' </summary>
Public Class AuthorizationTests
    Inherits InstalledDialogTest

    <Fact>
    Public Sub WrongCodeIsRefusedClearedAndNotStored()
        Dim dialog = OpenDialog()
        dialog.tbAutbonusRc.Text = "12345"
        Dim message = CloseNextMessage()
        dialog.cmdOk.PerformClick()
        Assert.StartsWith("Neplatný autorizační kód", message.ToString())
        Assert.Equal("", dialog.tbAutbonusRc.Text)
        Assert.Null(Registry.LocalMachine.OpenSubKey(SlideKey).GetValue("04"))
    End Sub

    <Fact>
    Public Sub VlozitPastesTheClipboardIntoTheCodeField()
        Dim dialog = OpenDialog()
        Clipboard.SetText("98765")
        dialog.VložitToolStripMenuItem.PerformClick()
        Assert.Equal("98765", dialog.tbAutbonusRc.Text)
    End Sub
End Class
