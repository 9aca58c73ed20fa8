''' <summary>
''' Checks the dialog's output: a long text prints over several pages and stops at its end, Soubor
''' saves the text as RTF, and the e-mail button hands a mailto address to the desktop opener.
''' </summary>
Public Class OutputTests
    Inherits InstalledDialogTest

    <Fact>
    Public Sub PrintsALongTextOverSeveralPagesToItsEnd()
        Dim dialog = OpenDialog()
        ' Twenty copies of the text, more than one page holds.
        dialog.RichTextBoxPrintCtrl1.Text = String.Join(vbLf, Enumerable.Repeat(dialog.RichTextBoxPrintCtrl1.Text, 20))
        Dim morePages As New List(Of Boolean)
        AddHandler dialog.PrintDocument1.PrintPage, Sub(sender, e) morePages.Add(e.HasMorePages)
        ' A preview controller, so no printer is needed.
        dialog.PrintDocument1.PrintController = New Printing.PreviewPrintController
        dialog.PrintDocument1.Print()
        Assert.True(morePages.Count > 1)
        Assert.False(morePages.Last())
    End Sub

    <Fact>
    Public Sub SouborSavesTheIdentificationAsRtf()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName() & ".rtf")
        Dim dialog = OpenDialog()
        ' Armed before the click because the save dialog is modal. It replaces the proposed name
        ' with a temporary path and accepts it.
        OnNextWindow(Sub(saveDialog)
                         saveDialog.Controls.OfType(Of ComboBox)().First(Function(name) name.Text = "Autorizace TorteRia 5.10").Text = file
                         saveDialog.AcceptButton.PerformClick()
                     End Sub)
        dialog.cmdFile.PerformClick()
        Dim saved = IO.File.ReadAllText(file)
        Assert.StartsWith("{\rtf", saved)
        Assert.Contains("Licence :" & vbTab & "TR-510-0042-7731", saved)
    End Sub

    <Fact>
    Public Sub EmailHandsTheIdentificationToTheMailClient()
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim handed = IO.Path.Combine(folder, "address")
        Dim mailClient = IO.Path.Combine(folder, "xdg-open")
        ' A script named xdg-open, found first on PATH, writes the address it is given to a file.
        IO.File.WriteAllText(mailClient, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & handed & """" & vbLf)
        Process.Start("chmod", "+x """ & mailClient & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", folder & ":" & Environment.GetEnvironmentVariable("PATH"))
        OpenDialog().cmdEmail.PerformClick()
        Threading.SpinWait.SpinUntil(Function() IO.File.Exists(handed) AndAlso IO.File.ReadAllText(handed).EndsWith(vbLf), 10000)
        ' Spaces, colons, slashes and line feeds are percent-encoded, and á becomes its UTF-8
        ' bytes %c3%a1.
        Assert.Equal("mailto:support@vendor.example?cc=sales@vendor.example &subject=Autorizace%20TorteRia%205.10bi%20-%20Jan%20Nov%c3%a1k%20%2f%20Stavby%20Nov%c3%a1k%20s.r.o." &
                     "&body=Identifikace%20%3a%20A7F3K9Q2M5X8%0aLicence%20%3a%20TR-510-0042-7731" & vbLf, IO.File.ReadAllText(handed))
    End Sub
End Class
