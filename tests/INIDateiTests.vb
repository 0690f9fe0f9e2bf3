Imports System.IO
Imports Xunit

Public Class INIDateiTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path, and xUnit builds a new
    ''' instance per test, so no two tests share an INI file.
    ''' </summary>
    Private ReadOnly Ordner As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly INI As New INIDatei("")

    Public Sub New()
        Directory.CreateDirectory(Ordner)
        ' The real path is set only after the folder exists; the empty path given at construction
        ' is never used for reading or writing.
        INI.Pfad = Path.Combine(Ordner, "syrora.ini")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes every file a test wrote.
        Directory.Delete(Ordner, True)
    End Sub

    <Fact>
    Public Sub WriteTestOfMainReadsBackTheTimestampFromANewFile()
        INI.WertSchreiben("Scribble", "setup", "2026-12-16 - 05:40:20")
        Assert.Equal("2026-12-16 - 05:40:20", INI.WertLesen("Scribble", "setup", "", 1024))
    End Sub

    <Fact>
    Public Sub WritingReplacesOrAddsInItsSectionAndKeepsEveryOtherLine()
        ' The comment line comes before any header, so it lies outside every section and must
        ' survive unchanged.
        File.WriteAllLines(INI.Pfad, {"; Kommentar", "[Scribble]", "setup=alt", "pfad = C:\x", "", "[Andere]", "setup=bleibt"})
        INI.WertSchreiben("Scribble", "setup", "neu")
        ' The new key is not in the section yet: Ende starts at the "[Andere]" header (index 5)
        ' and steps back over the blank line to 4, so "neu=1" lands after "pfad = C:\x".
        INI.WertSchreiben("Scribble", "neu", "1")
        INI.WertSchreiben("Dritte", "a", "b")
        Assert.Equal({"; Kommentar", "[Scribble]", "setup=neu", "pfad = C:\x", "neu=1", "", "[Andere]", "setup=bleibt", "[Dritte]", "a=b"}, File.ReadAllLines(INI.Pfad))
        ' Both the key and the value are trimmed, so "pfad = C:\x" matches "pfad" and reads back
        ' as "C:\x".
        Assert.Equal("C:\x", INI.WertLesen("Scribble", "pfad", "", 1024))
    End Sub

    <Fact>
    Public Sub MissingFileSectionOrKeyGivesTheDefault()
        Assert.Equal("vorgabe", INI.WertLesen("Scribble", "setup", "vorgabe", 1024))
        File.WriteAllLines(INI.Pfad, {"[Scribble]", "setup=1", "[Andere]", "pfad=2"})
        Assert.Equal("vorgabe", INI.WertLesen("Fehlt", "setup", "vorgabe", 1024))
        ' The section ends at the next header, so "pfad" under "[Andere]" is not found for this
        ' section.
        Assert.Equal("vorgabe", INI.WertLesen("Scribble", "pfad", "vorgabe", 1024))
    End Sub

    <Fact>
    Public Sub WritingIntoAMissingFolderFailsAndReadingGivesTheDefault()
        INI.Pfad = Path.Combine(Ordner, "Windows", "syrora.ini")
        ' The folder is not created, so WriteAllLines raises a subtype of IOException; ThrowsAny
        ' accepts subtypes.
        Assert.ThrowsAny(Of IOException)(Sub() INI.WertSchreiben("Scribble", "setup", "1"))
        Assert.False(Directory.Exists(Path.Combine(Ordner, "Windows")))
        Assert.Equal("", INI.WertLesen("Scribble", "setup", "", 1024))
    End Sub

    <Fact>
    Public Sub NamesMatchRegardlessOfCase()
        INI.WertSchreiben("Scribble", "setup", "1")
        ' Both names match case-insensitively, so only the value changes and the first spelling
        ' stays in the file.
        INI.WertSchreiben("SCRIBBLE", "SETUP", "2")
        Assert.Equal({"[Scribble]", "setup=2"}, File.ReadAllLines(INI.Pfad))
        Assert.Equal("2", INI.WertLesen("scribble", "Setup", "", 1024))
    End Sub

    <Fact>
    Public Sub ResultIsCutToOneLessThanTheSize()
        INI.WertSchreiben("Scribble", "setup", "2026-12-16")
        ' Size 5 keeps 4 characters; the default is cut the same way, size 4 giving "vor".
        Assert.Equal("2026", INI.WertLesen("Scribble", "setup", "", 5))
        Assert.Equal("vor", INI.WertLesen("Scribble", "fehlt", "vorgabe", 4))
    End Sub
End Class
