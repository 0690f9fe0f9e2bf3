Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

Public Class SetupTests

    ' Runs the built setup as the README's start command does; needs root and a display with a
    ' window manager (the README's test command gives both).
    <Fact>
    Public Sub SetupUnpacksStartsTheWizardAndRemovesTheTemporaryFolder()
        ' A private Windows folder with both system folders, plus a temp folder, is handed to the
        ' setup below through windir and TMPDIR.
        Dim Ordner As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim Windows As String = Path.Combine(Ordner, "Windows")
        Dim Tmp As String = Path.Combine(Ordner, "tmp")
        Directory.CreateDirectory(Path.Combine(Windows, "system32"))
        Directory.CreateDirectory(Path.Combine(Windows, "SysWOW64"))
        Directory.CreateDirectory(Tmp)
        ' A file already placed in system32 must come through the run byte for byte.
        Dim Vorhanden As Byte() = {1, 2, 3}
        File.WriteAllBytes(Path.Combine(Windows, "system32", "msvbvm50.dll"), Vorhanden)

        ' The assembly holding INIDatei is the setup itself, run as its own process.
        Dim Setup As Reflection.Assembly = GetType(INIDatei).Assembly
        Dim startInfo As New ProcessStartInfo("mono", """" & Setup.Location & """")
        startInfo.UseShellExecute = False
        startInfo.RedirectStandardOutput = True
        startInfo.EnvironmentVariables("windir") = Windows
        startInfo.EnvironmentVariables("TMPDIR") = Tmp
        ' With MONO_IOMAP set to "all", Mono ignores case and backslashes in paths.
        startInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim Prozess As Process = Process.Start(startInfo)
        ' All output is read before waiting; a full pipe could otherwise stall the child while the
        ' test waits for it.
        Dim Ausgabe As String = Prozess.StandardOutput.ReadToEnd()
        ' Waits up to 120000 ms, two minutes.
        Assert.True(Prozess.WaitForExit(120000))

        Assert.Equal(0, Prozess.ExitCode)
        ' The pattern allows either line ending and any timestamp, since the value depends on when
        ' the run happens.
        Assert.Matches("\[Scribble\]\r?\nsetup=\d{4}-\d\d-\d\d - \d\d:\d\d:\d\d", File.ReadAllText(Path.Combine(Windows, "syrora.ini")))
        Assert.Equal(Vorhanden, File.ReadAllBytes(Path.Combine(Windows, "system32", "msvbvm50.dll")))
        Dim Resourcen As New Resources.ResourceManager("syrora.Setup.RES_program", Setup)
        ' The SysWOW64 copy must equal the resource embedded in the assembly.
        Assert.Equal(CType(Resourcen.GetObject("msvbvm50"), Byte()), File.ReadAllBytes(Path.Combine(Windows, "SysWOW64", "msvbvm50.dll")))
        For Each Datei As String In {"wizard.exe", "scribble/syrora Scribble.exe", "scribble/symbole/Notiz weiss.gif", "Sonder/AllplStart.exe", "AddOn/version.ini"}
            ' The (?m) flag makes ^ and $ match at each line, so each path must be a whole line of
            ' the wizard's output; Escape keeps dots and spaces literal.
            Assert.Matches("(?m)^" & Regex.Escape(Datei) & "\r?$", Ausgabe)
        Next
        ' The unpacked folder must be gone once the process has ended.
        Assert.False(Directory.Exists(Path.Combine(Tmp, "Scribble")))
        Directory.Delete(Ordner, True)
    End Sub

    ' Activated fires again when the user switches back to the form during a DoEvents call.
    <Fact>
    Public Sub FormRunsItsStepsOnceWhenActivatedAgainDuringThem()
        Dim Ordner As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Ordner)
        Dim Modul As Type = GetType(Form1).Assembly.GetType("syrora.Setup.Modul_Start")
        ' Shared fields are set by reflection so the form works inside the test folder.
        Modul.GetField("PfadTmp").SetValue(Nothing, Path.Combine(Ordner, "Tmp"))
        Modul.GetField("PfadWindows").SetValue(Nothing, Path.Combine(Ordner, "Windows"))
        Dim Formular As New Form1
        ' OnActivated is protected on Form, so it is fetched with NonPublic and Instance and
        ' invoked to raise Activated.
        Dim Aktivieren As Reflection.MethodInfo = GetType(System.Windows.Forms.Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim Label As System.Windows.Forms.Control = Formular.Controls("Label1")
        Dim Fortschritt As System.Windows.Forms.ProgressBar = Formular.Controls("ProgressBar1")
        Dim Wieder As Boolean = True
        ' The first time the label announces copying wizard.exe, Activated is raised again in the
        ' middle of the run; clearing Wieder allows only that one repeat.
        AddHandler Label.TextChanged, Sub()
                                          If Wieder AndAlso Label.Text = "kopiere: wizard.exe" Then
                                              Wieder = False
                                              Aktivieren.Invoke(Formular, {EventArgs.Empty})
                                          End If
                                      End Sub

        Aktivieren.Invoke(Formular, {EventArgs.Empty})

        ' The bar must end at 26 even though the form was activated twice.
        Assert.Equal(26, Fortschritt.Value)
        Directory.Delete(Ordner, True)
    End Sub
End Class
