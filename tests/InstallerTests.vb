' Drives frmNome as the program runs it: a shown form, its real buttons clicked, and every
' message box that MsgBox opens read and closed. The stand-ins' settings point at a temporary
' folder; the files to install are made in the test program's own folder (Application.StartupPath).
Public Class InstallerTests
    Implements IDisposable

    ''' <summary>
    ''' The seven files that BtnUpdateMacros copies and BtnUninstall deletes; the tests leave out
    ''' index 0 to cause a missing-file error and use index 3 for the overwrite check.
    ''' </summary>
    Private ReadOnly macros As String() = {"inclusions-fr.doc", "exclusions-fr.doc", "titles-fr.doc", "NOME_CYTAVAN.dot", "inclusions-en.doc", "exclusions-en.doc", "titles-en.doc"}
    ''' <summary>
    ''' A fresh random folder under the temporary path for each test instance; Dispose deletes it
    ''' with everything in it.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly systemDir As String = Path.Combine(root, "system32")
    ''' <summary>
    ''' This matches the folder Options.DefaultFilePath builds once ApplicationData resolves to
    ''' root/config, which the constructor arranges through XDG_CONFIG_HOME.
    ''' </summary>
    Private ReadOnly startupDir As String = Path.Combine(root, "config", "Microsoft", "Word", "STARTUP")
    Private ReadOnly form As Form

    Public Sub New()
        ' Both variables are set before frmNome is constructed, so any folder lookup the form
        ' makes from then on points into root.
        Directory.CreateDirectory(systemDir)
        Environment.SetEnvironmentVariable("SystemRoot", root)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(root, "config"))
        form = New updateNome.frmNome
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is disposed first, then the temporary tree is removed, then the sources made in
        ' the program folder; File.Delete does not throw when a name was never created.
        form.Dispose()
        Directory.Delete(root, True)
        For Each name As String In macros.Concat({"nome.dll"})
            File.Delete(Path.Combine(Application.StartupPath, name))
        Next
    End Sub

    ' Clicks the button and returns the text of each message box that it opened.
    Private Function Click(ByVal button As String) As List(Of String)
        Dim messages As New List(Of String)
        ' This is a Windows Forms timer, so it ticks on the UI thread. PerformClick runs the
        ' handler synchronously, and each MsgBox runs a modal loop that keeps the timer ticking.
        ' Each tick then closes whichever visible form is not the main one.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form AndAlso f.Visible)
                                    If box IsNot Nothing Then
                                        ' The box's text is read from its non-public msgbox_text
                                        ' field by name, so the field must exist on the box's
                                        ' type.
                                        messages.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                                        box.Close()
                                    End If
                                End Sub
        closer.Start()
        CType(form.Controls.Find(button, True)(0), Button).PerformClick()
        ' Disposing once the click handler has returned stops any further ticks.
        closer.Dispose()
        Return messages
    End Function

    Private Function Label(ByVal name As String) As String
        ' The search covers nested controls and takes the first match, so a wrong name throws
        ' rather than returning empty text.
        Return form.Controls.Find(name, True)(0).Text
    End Function

    Private Sub Make(ByVal folder As String, ByVal ParamArray names As String())
        For Each name As String In names
            ' Each file holds "new " plus its name, so a copy can be told apart from any older
            ' content at the target.
            File.WriteAllText(Path.Combine(folder, name), "new " & name)
        Next
    End Sub

    <Fact>
    Public Sub StartShowsProgramFolder()
        Assert.Equal(Application.StartupPath, Label("lbInstallDir"))
    End Sub

    <Fact>
    Public Sub UpdateDllCopiesIntoSystemFolder()
        Make(Application.StartupPath, "nome.dll")
        Assert.Equal({"You have successfully installed the nome.dll"}, Click("BtnUpdate"))
        Assert.Equal(systemDir, Label("lbDir"))
        Assert.Equal(File.ReadAllBytes(Path.Combine(Application.StartupPath, "nome.dll")), File.ReadAllBytes(Path.Combine(systemDir, "nome.dll")))
    End Sub

    <Fact>
    Public Sub UpdateMacrosCopiesIntoWordStartupFolder()
        Make(Application.StartupPath, macros)
        Assert.Equal({"You have successfully installed the NOME program."}, Click("BtnUpdateMacros"))
        Assert.Equal(startupDir, Label("lbDir"))
        Assert.All(macros, Sub(name) Assert.Equal("new " & name, File.ReadAllText(Path.Combine(startupDir, name))))
    End Sub

    <Fact>
    Public Sub UninstallDeletesEveryFile()
        Make(startupDir, macros)
        Make(systemDir, "nome.dll")
        Assert.Equal({"You have successfully uninstalled the NOME program."}, Click("BtnUninstall"))
        Assert.Empty(Directory.GetFiles(startupDir))
        Assert.Empty(Directory.GetFiles(systemDir))
    End Sub

    <Fact>
    Public Sub MissingSourceIsReportedAndTheOthersAreCopied()
        Make(Application.StartupPath, macros.Skip(1).ToArray())
        ' The separator is appended because the expected message joins the folder and the file
        ' name with no separator of its own.
        Dim fromDir As String = Application.StartupPath + Path.DirectorySeparatorChar
        Assert.Equal({"Copying from " & fromDir & "nome.dll to " & vbCrLf & Path.Combine(systemDir, "nome.dll") & vbCrLf & "No such file or directory",
                      "There are some errors to install nome.dll"}, Click("BtnUpdate"))
        Assert.Equal({"Copying from " & fromDir & macros(0) & " to " & vbCrLf & Path.Combine(startupDir, macros(0)) & vbCrLf & "No such file or directory",
                      "NOME program has not installed properly."}, Click("BtnUpdateMacros"))
        ' Only the six macros that exist are expected at the target, compared sorted because
        ' GetFiles has no set order.
        Assert.Equal(macros.Skip(1).Select(Function(name) Path.Combine(startupDir, name)).OrderBy(Function(name) name), Directory.GetFiles(startupDir).OrderBy(Function(name) name))
    End Sub

    <Fact>
    Public Sub ExistingTargetsAreOverwritten()
        ' The old contents are longer than the new ones, so a copy that did not truncate would
        ' leave trailing text and fail the equality checks.
        File.WriteAllText(Path.Combine(systemDir, "nome.dll"), "an older and longer nome.dll")
        File.WriteAllText(Path.Combine(startupDir, macros(3)), "an older and longer template")
        Make(Application.StartupPath, macros)
        Make(Application.StartupPath, "nome.dll")
        Click("BtnUpdate")
        Click("BtnUpdateMacros")
        Assert.Equal("new nome.dll", File.ReadAllText(Path.Combine(systemDir, "nome.dll")))
        Assert.Equal("new " & macros(3), File.ReadAllText(Path.Combine(startupDir, macros(3))))
    End Sub

    <Fact>
    Public Sub UninstallReportsEachFileAlreadyGone()
        Make(startupDir, macros.Skip(1).ToArray())
        ' Each missing file gets its own error box, in macro-then-dll order, before the single
        ' summary box.
        Assert.Equal({"Deleting " & Path.Combine(startupDir, macros(0)) & vbCrLf & "No such file or directory",
                      "Deleting " & Path.Combine(systemDir, "nome.dll") & vbCrLf & "No such file or directory",
                      "There are some errors when uninstall NOME program."}, Click("BtnUninstall"))
        Assert.Empty(Directory.GetFiles(startupDir))
    End Sub
End Class
