' Stand-in for the product's installation wizard, which is not part of this source. It prints the
' path it was started by and the files it finds in the folder it was started from, then exits 0.
Module Wizard
    Sub Main()
        ' Under Mono the path arrives with the backslashes of the setup's start path.
        Dim Pfad As String = Reflection.Assembly.GetExecutingAssembly().Location
        Console.WriteLine("Wizard gestartet: " & Pfad)
        Dim Ordner As String = IO.Path.GetDirectoryName(Pfad.Replace("\"c, IO.Path.DirectorySeparatorChar))
        For Each Datei As String In IO.Directory.GetFiles(Ordner, "*", IO.SearchOption.AllDirectories)
            Console.WriteLine(Datei.Substring(Ordner.Length + 1))
        Next
    End Sub
End Module
