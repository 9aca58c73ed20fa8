''' <summary>
''' Opens the dialog over the data written by Install and checks what is shown: the full text with a
''' bold underlined title, the code field enabled only when the installation key and the
''' identification are both present, and the closing message when the licence is missing.
''' </summary>
Public Class IdentificationTests
    Inherits InstalledDialogTest

    <Fact>
    Public Sub ShowsTheInstallationDataAndEnablesTheCodeField()
        Dim dialog = OpenDialog()
        Assert.Equal("Autorizace TorteRia 5.10bi" & vbLf & vbLf &
                     "Uživatel :" & vbTab & "Jan Novák" & vbLf & "Společnost :" & vbTab & "Stavby Novák s.r.o." & vbLf & vbLf &
                     "Licence :" & vbTab & "TR-510-0042-7731" & vbLf & "Identifikace :" & vbTab & "A7F3K9Q2M5X8" & vbLf,
                     dialog.RichTextBoxPrintCtrl1.Text)
        dialog.RichTextBoxPrintCtrl1.Select(0, 26)
        Assert.Equal(FontStyle.Bold Or FontStyle.Underline, dialog.RichTextBoxPrintCtrl1.SelectionFont.Style)
        Assert.True(dialog.tbAutbonusRc.Enabled)
    End Sub

    <Theory>
    <InlineData(SlideKey, Nothing)>
    <InlineData(AddOnKey, "Komplet")>
    Public Sub WithoutInstallTimeOrIdentificationTheCodeFieldStaysDisabled(ByVal key As String, ByVal value As String)
        ' Nothing removes the whole installation key, so nothing is read. A value name removes
        ' only the identification, so the field is never enabled.
        If value Is Nothing Then
            Registry.LocalMachine.DeleteSubKeyTree(key)
        Else
            Registry.LocalMachine.OpenSubKey(key, True).DeleteValue(value)
        End If
        Dim dialog = OpenDialog()
        Assert.DoesNotContain("A7F3K9Q2M5X8", dialog.RichTextBoxPrintCtrl1.Text)
        Assert.False(dialog.tbAutbonusRc.Enabled)
    End Sub

    <Fact>
    Public Sub MissingLicenceEndsWithTheMessageAndClosesTheDialog()
        Registry.LocalMachine.OpenSubKey(AddOnKey, True).DeleteValue("Licence")
        ' Armed before opening, because the message box appears while the dialog opens and blocks
        ' until it is closed.
        Dim message = CloseNextMessage()
        Dim dialog = OpenDialog()
        Assert.StartsWith("Proces autorizace bude ukončen.", message.ToString())
        Assert.True(dialog.IsDisposed)
    End Sub
End Class
