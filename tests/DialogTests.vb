''' <summary>
''' Opens the dialog and checks its labels, that no control is empty or overlaps another, that OK is
''' enabled only once a code is typed, and that Storno disposes the dialog.
''' </summary>
Public Class DialogTests
    Inherits InstalledDialogTest

    <Fact>
    Public Sub OpensLabelledAndTypingEnablesOkAndStornoCloses()
        Dim dialog = OpenDialog()
        Assert.True(dialog.Visible)
        Assert.Equal("Storno", dialog.cmdCancel.Text)
        Assert.Equal("Vložit", dialog.VložitToolStripMenuItem.Text)
        Dim bounds = dialog.Controls.Cast(Of Control).Select(Function(c) c.Bounds).ToList()
        Assert.DoesNotContain(bounds, Function(a) a.IsEmpty OrElse bounds.Any(Function(b) a <> b AndAlso a.IntersectsWith(b)))
        Assert.False(dialog.cmdOk.Enabled)
        dialog.tbAutbonusRc.Text = "1"
        Assert.True(dialog.cmdOk.Enabled)
        dialog.cmdCancel.PerformClick()
        Assert.True(dialog.IsDisposed)
    End Sub
End Class
