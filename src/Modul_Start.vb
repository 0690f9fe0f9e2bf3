' Drives the setup launcher. main checks for administrator rights, confirms that the Windows
' folder is writable, shows Form1 to unpack the files, runs wizard.exe until it exits and then
' deletes the unpacked folder tree. The public fields are shared with Form1: main fills
' PfadWindows and PfadTmp before the form is shown, and Form1 appends to MsgString, which main
' displays in debug mode. GetLizenzSN separately builds a 16-character serial in four groups from
' the first disk's signature and the processor ID.
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Windows.Forms
Imports System.Security.Principal
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading

Module Modul_Start

    Public HerstellerName As String = "syrora"
    Public ProduktName As String = "Scribble"
    Public PrgrammName As String = HerstellerName & " " & ProduktName
    ''' <summary>
    ''' Evaluated once, when the module is first used, in the form yyyy-MM-dd - HH:mm:ss. main
    ''' writes this exact value and reads it back, so it must stay the same between the two calls.
    ''' </summary>
    Public DatumZeit As String = Date.Now.ToString("yyyy-MM-dd") & " - " & Date.Now.ToString("HH:mm:ss")
    Public PfadWindows As String
    Public PfadTmp As String
    Public MsgString As String = ""

    '**************************************************************************************
    '**************************************************************************************
    Sub main()
        ' Errors do not stop main: each failing statement is skipped, including exceptions raised
        ' inside aufrufen, which show up only through Err.
        On Error Resume Next
        Dim MsgAntwort As MsgBoxResult
        Dim NowStr As String
        Dim Debug As Boolean = False
        Dim wi As WindowsIdentity
        Dim wp As WindowsPrincipal
        Dim prg As New INIRegistry
        Dim Status As String
        '----------------------------------------------------

        Dim SelbstKopiePfad As String
        '*******************************************************************
        If File.Exists(Application.StartupPath & "\Debug.txt") Then
            Debug = True
        End If
        '----------
        wi = WindowsIdentity.GetCurrent()
        wp = New WindowsPrincipal(wi)
        ' IsInRole returns True or False, and ToString plus LCase turn this into "true" or
        ' "false", which is matched against the lowered literal below.
        Status = wp.IsInRole(WindowsBuiltInRole.Administrator).ToString
        Status = LCase(Status)
        '------------------------------------------------------
        If Debug = True Then
            MsgBox("Admin-Rechte: '" & Status & "'")
        End If
        '------------------------------------------------------
        If Status = LCase("False") Then
            MsgBox("Benutzerrechte nicht ausreichend!" & vbCr & _
                   "Bitte als Administrator ausführen!", MsgBoxStyle.Information, "Information")
        Else
            Dim INI As New INIDatei("")
            '----------
            PfadWindows = System.Environment.GetEnvironmentVariable("windir")
            ' A trailing backslash is cut so that paths built later with "\" get a single
            ' separator; for example, "C:\Windows\" becomes "C:\Windows".
            If Right(PfadWindows, 1) = "\" Then
                PfadWindows = Left(PfadWindows, Len(PfadWindows) - 1)
            End If
            MsgString &= vbCrLf & "Windows Ordner:" & vbTab & vbTab & PfadWindows
            '-----------------------
            PfadTmp = System.IO.Path.GetTempPath
            If Right(PfadTmp, 1) = "\" Then
                PfadTmp = Left(PfadTmp, Len(PfadTmp) - 1)
            End If
            MsgString &= vbCrLf & "Temporär Ordner:" & vbTab & vbTab & PfadTmp

            '-----------------------------------------------------------------
            INI.Pfad = PfadWindows & "\" & HerstellerName & ".ini"
            ' This is a write test. The timestamp goes into syrora.ini in the Windows folder,
            ' and WertLesen's result for the same section and key must equal it. Any difference is
            ' reported as lacking rights, even if IsInRole returned True.
            INI.WertSchreiben(ProduktName, "setup", DatumZeit)
            If INI.WertLesen(ProduktName, "setup", "", 1024) <> DatumZeit Then
                MsgBox("Benutzerrechte nicht ausreichend!" & vbCr & _
                       "Bitte als Administrator ausführen!", MsgBoxStyle.Information, "Information")
            Else
                '-----------------------------------------------------------------
                Dim mainForm1 As New Form1
                ' ShowDialog blocks until Form1 closes itself after its last step.
                mainForm1.ShowDialog()

                If Debug = True Then
                    MsgAntwort = MsgBox(MsgString & vbCrLf & vbCrLf & "Fortfahren?", MsgBoxStyle.YesNo, "Frage")
                    ' End terminates at once and skips the wizard and the cleanup, so the unpacked
                    ' files stay in the temporary folder.
                    If MsgAntwort = MsgBoxResult.No Then
                        End
                    End If
                End If
                '--------------------------------------------------
                ' A wizard that cannot be started is reported before the cleanup below.
                Err.Clear()
                aufrufen()
                ' With Resume Next active, an exception from Process.Start or WaitForExit leaves
                ' aufrufen and sets Err here, for example when wizard.exe was never written.
                If Err.Number <> 0 Then
                    MsgBox("Setup konnte nicht gestartet werden!" & vbCr & Err.Description, MsgBoxStyle.Information, "Information")
                End If
                '--------------------------------------------------
                If Directory.Exists(PfadTmp & "\" & ProduktName) Then
                    ' The tree is deleted only when the Scribble program file exists. Each Delete
                    ' is recursive, and one that fails, such as on a file still in use, is skipped
                    ' while the next one still runs.
                    If File.Exists(PfadTmp & "\" & ProduktName & "\scribble\syrora Scribble.exe") Then
                        Directory.Delete(PfadTmp & "\" & ProduktName & "\AddOn", True)
                        Directory.Delete(PfadTmp & "\" & ProduktName & "\Sonder", True)
                        Directory.Delete(PfadTmp & "\" & ProduktName & "\scribble\symbole", True)
                        Directory.Delete(PfadTmp & "\" & ProduktName & "\scribble", True)
                        Directory.Delete(PfadTmp & "\" & ProduktName, True)
                    End If
                End If
                '-----------------------------------------------------------------
            End If
        End If
        '*******************************************************************
    End Sub
    '***********************************************************************
    Function aufrufen() As String
        Dim myprocess As Process
        Dim Pfad As String = ""
        Dim startInfo As New ProcessStartInfo
        '-----------------------------------------------------------------
        startInfo.FileName = PfadTmp & "\" & ProduktName & "\wizard.exe"
        startInfo.Arguments = ""
        startInfo.WindowStyle = ProcessWindowStyle.Normal

        ' The wizard runs as a separate process. This method waits for it to exit, then waits five
        ' more seconds before returning, which delays the deletion in main.
        myprocess = Process.Start(startInfo)
        myprocess.WaitForExit()
        System.Threading.Thread.Sleep(5000)

        Return Pfad
        '-----------------------------------------------------------------
    End Function
    '**************************************************************************************************************
    '**************************************************************************************************************
    Function GetLizenzSN() As String
        On Error Resume Next
        Dim Ergebnis As String
        Dim LicenseSerienNr As String = ""
        Dim SnaSN As String = ""
        Dim BiosSN As String = ""

        For Each objDisk As ManagementObject In New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive").Get()
            ' Left-pads the first disk's signature with zeros and keeps the last eight characters,
            ' so 12345 gives "00012345". Only the first disk is read.
            SnaSN = Right("00000000" & objDisk("Signature").ToString, 8)
            Exit For
        Next


        Dim target As String = "."
        Dim objWMIService = GetObject("winmgmts:")
        Dim colProcessor = objWMIService.InstancesOf("Win32_Processor")
        Dim objProcessor As Object

        For Each objProcessor In colProcessor
            ' Right-pads the first processor's ID with zeros and keeps the first eight characters,
            ' so an ID shorter than eight still yields eight.
            BiosSN = Left((objProcessor.ProcessorId & "00000000"), 8)
            Exit For
        Next

        ' Padding again turns a value left empty by a failed query into "00000000". For example,
        ' "00012345" and "ABCDEF01" give "0001-2345-ABCD-EF01" after the split below.
        Ergebnis = Right("00000000" & SnaSN, 8) & Right("00000000" & BiosSN, 8)
        LicenseSerienNr = Mid(Ergebnis, 1, 4) & "-" & Mid(Ergebnis, 5, 4) & "-" & Mid(Ergebnis, 9, 4) & "-" & Mid(Ergebnis, 13, 4)

        Return LicenseSerienNr
    End Function
    '**************************************************************************************************************
    '**************************************************************************************
End Module
