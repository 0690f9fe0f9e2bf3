Imports System.IO
Imports System.Text

''' <summary>
''' Reads and writes values in a Windows-style INI file ("[Sektion]" lines followed by
''' "Schluessel=Wert" lines), in managed code. Section and key names match regardless of case.
''' </summary>
Public Class INIDatei

    Public Pfad As String

    Public Sub New(ByVal Pfad As String)
        Me.Pfad = Pfad
    End Sub

    '**************************************************************************************
    ' Writes the value under the key in the section. The file is created if missing (its folder
    ' is not), the section and the key are added where missing, and every other line stays.
    Public Sub WertSchreiben(ByVal Sektion As String, ByVal Schluessel As String, ByVal Wert As String)
        Dim Zeilen As List(Of String) = ZeilenLesen()
        Dim Ende As Integer
        '----------
        Dim Start As Integer = SektionSuchen(Zeilen, Sektion, Ende)
        If Start < 0 Then
            Zeilen.Add("[" & Sektion & "]")
            Zeilen.Add(Schluessel & "=" & Wert)
        Else
            Dim Index As Integer = SchluesselSuchen(Zeilen, Start, Ende, Schluessel)
            If Index >= 0 Then
                ' Only the value is replaced; the key keeps its spelling in the file.
                Zeilen(Index) = Left(Zeilen(Index), InStr(Zeilen(Index), "=")) & Wert
            Else
                ' The new key goes after the last non-empty line of the section.
                Do While Ende > Start + 1 AndAlso Trim(Zeilen(Ende - 1)) = ""
                    Ende -= 1
                Loop
                Zeilen.Insert(Ende, Schluessel & "=" & Wert)
            End If
        End If
        File.WriteAllLines(Pfad, Zeilen.ToArray, Encoding.Default)
    End Sub

    '**************************************************************************************
    ' Returns the key's value, or Vorgabe when the file, the section or the key is missing,
    ' cut to Groesse - 1 characters as a buffer of Groesse characters would hold.
    Public Function WertLesen(ByVal Sektion As String, ByVal Schluessel As String, ByVal Vorgabe As String, ByVal Groesse As Integer) As String
        Dim Ergebnis As String = Vorgabe
        Dim Zeilen As List(Of String) = ZeilenLesen()
        Dim Ende As Integer
        '----------
        Dim Start As Integer = SektionSuchen(Zeilen, Sektion, Ende)
        If Start >= 0 Then
            Dim Index As Integer = SchluesselSuchen(Zeilen, Start, Ende, Schluessel)
            If Index >= 0 Then
                Ergebnis = Trim(Mid(Zeilen(Index), InStr(Zeilen(Index), "=") + 1))
            End If
        End If
        Return Left(Ergebnis, Math.Max(Groesse - 1, 0))
    End Function

    '**************************************************************************************
    ' The file's lines; none when the file is missing.
    Private Function ZeilenLesen() As List(Of String)
        Dim Zeilen As New List(Of String)
        If File.Exists(Pfad) Then
            Zeilen.AddRange(File.ReadAllLines(Pfad, Encoding.Default))
        End If
        Return Zeilen
    End Function

    ' Index of the section's header line, or -1; Ende gets the index of the next header (or the
    ' line count).
    Private Function SektionSuchen(ByVal Zeilen As List(Of String), ByVal Sektion As String, ByRef Ende As Integer) As Integer
        Dim Start As Integer = -1
        Ende = Zeilen.Count
        For i As Integer = 0 To Zeilen.Count - 1
            Dim Zeile As String = Trim(Zeilen(i))
            If Left(Zeile, 1) = "[" AndAlso Right(Zeile, 1) = "]" Then
                If Start >= 0 Then
                    Ende = i
                    Exit For
                End If
                If LCase(Trim(Mid(Zeile, 2, Len(Zeile) - 2))) = LCase(Sektion) Then
                    Start = i
                End If
            End If
        Next
        Return Start
    End Function

    ' Index of the key's line between the header Start and Ende, or -1.
    Private Function SchluesselSuchen(ByVal Zeilen As List(Of String), ByVal Start As Integer, ByVal Ende As Integer, ByVal Schluessel As String) As Integer
        For i As Integer = Start + 1 To Ende - 1
            Dim Pos As Integer = InStr(Zeilen(i), "=")
            If Pos > 0 AndAlso LCase(Trim(Left(Zeilen(i), Pos - 1))) = LCase(Schluessel) Then
                Return i
            End If
        Next
        Return -1
    End Function
End Class
