' What the tests share: a registry folder of their own with the add-on's installation
' data, the dialog opened through the program's default instance, and a hand for the
' windows that open over it, so that no test waits for a person.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Installation
    Public Const SlideKey As String = "SOFTWARE\Microsoft\Shared Tools\Slide.ocx"
    Public Const AddOnKey As String = "SOFTWARE\TorteRia\Bricscad_v10\TorteRia"

    Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()))
    End Sub

    ' Writes the installation data anew, as the add-on's installer does, and clears what
    ' an earlier test left in the module, as a new start of the program would.
    Public Sub Install()
        sUser = Nothing : sComp = Nothing : sLicence = Nothing : sIdent = Nothing
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE", False)
        Registry.LocalMachine.CreateSubKey(SlideKey).SetValue("03", "1765432109")
        With Registry.LocalMachine.CreateSubKey(AddOnKey)
            .SetValue("Licence", "TR-510-0042-7731")
            .SetValue("Komplet", "A7F3K9Q2M5X8")
            .SetValue("UserName", "Jan Novák")
            .SetValue("Company", "Stavby Novák s.r.o.")
        End With
    End Sub

    Public Function OpenDialog() As frmAuthorizace
        Dim dialog As frmAuthorizace = Autorizace_new.My.MyProject.Forms.frmAuthorizace
        dialog.Show()
        Application.DoEvents()
        Return dialog
    End Function

    ' Hands the next window that opens over the dialog to action.
    Public Sub OnNextWindow(ByVal action As Action(Of Form))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each window As Form In Application.OpenForms
                                       If Not TypeOf window Is frmAuthorizace AndAlso window.Visible Then
                                           timer.Dispose()
                                           action(window)
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ' Closes the next message box and returns a box that will hold its text.
    Public Function CloseNextMessage() As Text.StringBuilder
        Dim message As New Text.StringBuilder
        OnNextWindow(Sub(box)
                         message.Append(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                         box.Close()
                     End Sub)
        Return message
    End Function
End Module

' Each test starts from a new installation and ends with the dialog closed.
Public MustInherit Class InstalledDialogTest
    Implements IDisposable

    Protected Sub New()
        Install()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Autorizace_new.My.MyProject.Forms.frmAuthorizace = Nothing
    End Sub
End Class
