''' <summary>
''' Drives an authorization dialog. On load it disables cmdOk and tbAutbonusRc, calls
''' GetIdentifikation, and enables cmdEmail only when an internet connection is reported. The user
''' can e-mail the identification and licence, save the contents of RichTextBoxPrintCtrl1 to a file,
''' or print them page by page. Any text entered or pasted into tbAutbonusRc enables cmdOk, which
''' calls Authorization. Printing depends on BeginPrint resetting checkPrint before the PrintPage
''' calls advance it.
''' </summary>
Public Class frmAuthorizace

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        'Mono's TextBox has a built-in menu that would stand before ContextMenuStrip1
        Me.tbAutbonusRc.ContextMenu = Nothing

    End Sub

    ''' <summary>
    ''' Character offset where the next printed page starts. BeginPrint sets it to 0 and each
    ''' PrintPage moves it forward.
    ''' </summary>
    Private checkPrint As Integer

    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        Dim sMailTo As String
        Dim sMailCopy As String
        Dim sSubject As String
        Dim sBody As String
        sMailTo = "support@vendor.example"
        sMailCopy = "sales@vendor.example"
        sSubject = "Autorizace TorteRia 5.10bi - " & sUser & " / " & sComp
        sBody = "Identifikace : " & sIdent & vbLf & "Licence : " & sLicence
        ' UrlEncode turns spaces into "+", which a mailto URI would show literally, so they become
        ' %20. For example, "A B" becomes "A+B" and then "A%20B".
        sSubject = Web.HttpUtility.UrlEncode(sSubject).Replace("+", "%20")
        sBody = Web.HttpUtility.UrlEncode(sBody).Replace("+", "%20")
        ' Process.Start hands the mailto URI to the system's default mail handler.
        Diagnostics.Process.Start("mailto:" & sMailTo & "?cc=" & sMailCopy & " &subject=" & sSubject & "&body=" & sBody)

    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        Dim theSaveDialog As New SaveFileDialog

        With theSaveDialog
            .Filter = "Ritchtext file (*.rtf)|*.rtf"
            .FileName = "Autorizace TorteRia 5.10"
            .AutoUpgradeEnabled = False
            .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .CreatePrompt = False
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        End With

        ' This line runs only after the dialog returned OK, so FileName holds the path the user
        ' chose.
        Me.RichTextBoxPrintCtrl1.SaveFile(theSaveDialog.FileName)

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Print raises BeginPrint once and then PrintPage repeatedly until HasMorePages is
            ' False.
            PrintDocument1.Print()
        End If

    End Sub

    Private Sub frmAuthorizace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strDescription As String
        Dim lngFlags As Long

        With Me
            .cmdOk.Enabled = False
            .lblTAutbonusRc.Enabled = False
            .tbAutbonusRc.Enabled = False
        End With

        'Cteni Identifikace
        GetIdentifikation()

        ' InternetGetConnectedStateEx returns nonzero when a connection is reported. If it returns
        ' zero, cmdEmail keeps its designer state.
        If InternetGetConnectedStateEx(lngFlags, strDescription, 512, 0) <> 0 Then
            Me.cmdEmail.Enabled = True
        End If

    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        checkPrint = 0

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Print the contents of the RichTextBox. Store the last character printed.
        checkPrint = Me.RichTextBoxPrintCtrl1.Print(checkPrint, Me.RichTextBoxPrintCtrl1.TextLength, e)

        ' Check for more pages
        If checkPrint < Me.RichTextBoxPrintCtrl1.TextLength Then
            ' Example: with a TextLength of 5000, if the first page ends at offset 2100, then 2100
            ' < 5000 and another page follows. This repeats until the offset reaches TextLength.
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

    End Sub


    Private Sub VložitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VložitToolStripMenuItem.Click
        If My.Computer.Clipboard.ContainsText() Then
            ' Setting Text raises TextChanged, which enables cmdOk.
            tbAutbonusRc.Text = My.Computer.Clipboard.GetText(TextDataFormat.Text)
        End If

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Authorization()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub

    Private Sub tbAutbonusRc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAutbonusRc.TextChanged
        ' Any change enables cmdOk, including clearing the text, and nothing shown here disables
        ' it again.
        If Me.cmdOk.Enabled = False Then
            Me.cmdOk.Enabled = True
        End If
    End Sub
End Class
