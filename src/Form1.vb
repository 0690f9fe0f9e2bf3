' Unpacks the setup files while a progress form is shown. On its first activation, Form1 creates
' the product folder tree under the temporary folder, copies a DLL into the Windows system folders
' if it is absent, and writes each embedded resource byte array to its place in that tree. It
' reads PfadTmp, PfadWindows and ProduktName and appends to MsgString, so Modul_Start.main must
' set these before it shows the form with ShowDialog. Each step updates the label, advances the
' bar by one and pumps messages so the screen keeps up. Closing the form at the end returns
' control to main, which then starts wizard.exe from the same folder.
Imports System.IO
Imports System.Security.Principal

Public Class Form1

    ''' <summary>
    ''' Set on the first Activated call and never reset, so the extraction runs once per form
    ''' instance.
    ''' </summary>
    Private Gestartet As Boolean

    ''' <summary>
    ''' Every step runs synchronously inside this handler, and Load has already run, so the progress
    ''' controls are sized and present when the work starts.
    ''' </summary>
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        '-----------------------------------------------------------------
        ' Activated fires again when the user switches back to the form during a DoEvents call
        ' below, so the steps run only on the first call.
        If Gestartet Then Exit Sub
        Gestartet = True
        Me.Visible = True
        ' Must equal the number of increments below. Two system-folder steps, twenty-three file
        ' copies and the final start step make 26, so the last increment lands exactly on Maximum.
        ' Adding a step without raising this value pushes Value past Maximum, which the
        ' ProgressBar rejects with an exception.
        ProgressBar1.Maximum = 26 'jedes File 1 Step
        ProgressBar1.Value = 0
        ' All work runs on the UI thread, so DoEvents is what lets the label and the bar repaint
        ' between the blocking file writes.
        Application.DoEvents()
        '-----------------------------------------------------------------
        If Not System.IO.Directory.Exists(PfadTmp & "\" & ProduktName) Then
            ' The tree is ProduktName with AddOn, Sonder and scribble below it, and symbole below
            ' scribble. Every later write needs these folders to exist, because WriteAllBytes does
            ' not create missing folders.
            System.IO.Directory.CreateDirectory(PfadTmp & "\" & ProduktName)
        End If
        If Not System.IO.Directory.Exists(PfadTmp & "\" & ProduktName & "\AddOn") Then
            System.IO.Directory.CreateDirectory(PfadTmp & "\" & ProduktName & "\AddOn")
        End If
        If Not System.IO.Directory.Exists(PfadTmp & "\" & ProduktName & "\Sonder") Then
            System.IO.Directory.CreateDirectory(PfadTmp & "\" & ProduktName & "\Sonder")
        End If
        If Not System.IO.Directory.Exists(PfadTmp & "\" & ProduktName & "\scribble") Then
            System.IO.Directory.CreateDirectory(PfadTmp & "\" & ProduktName & "\scribble")
        End If
        If Not System.IO.Directory.Exists(PfadTmp & "\" & ProduktName & "\scribble\symbole") Then
            System.IO.Directory.CreateDirectory(PfadTmp & "\" & ProduktName & "\scribble\symbole")
        End If
        '-----------------------------------------------------------------
        Label1.Text = "registriere: " & LCase("system32\msvbvm50.dll")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        If System.IO.Directory.Exists(PfadWindows & "\system32") Then
            ' Each system folder that exists adds one line to MsgString. The line ends in "(new)"
            ' when the DLL was written here and "(act)" when an existing copy was left as it was;
            ' main shows this text only in debug mode.
            MsgString &= vbCrLf & "System32 Ordner:" & vbTab & vbTab & PfadWindows & "\system32"
            If Not System.IO.File.Exists(PfadWindows & "\system32\msvbvm50.dll") Then
                ' An existing DLL is never overwritten, so a copy already in the folder keeps its
                ' content. The write needs write access to the Windows folder, which main tests
                ' before showing this form.
                System.IO.File.WriteAllBytes(PfadWindows & "\system32\msvbvm50.dll", My.Resources.RES_program.msvbvm50)
                MsgString &= " (new)"
            Else
                MsgString &= " (act)"
            End If
        End If
        '-----------------------------------------------------------------
        Label1.Text = "registriere: " & LCase("SysWOW64\msvbvm50.dll")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        If System.IO.Directory.Exists(PfadWindows & "\SysWOW64") Then
            MsgString &= vbCrLf & "SysWOW64 Ordner:" & vbTab & vbTab & PfadWindows & "\SysWOW64"
            If Not System.IO.File.Exists(PfadWindows & "\SysWOW64\msvbvm50.dll") Then
                System.IO.File.WriteAllBytes(PfadWindows & "\SysWOW64\msvbvm50.dll", My.Resources.RES_program.msvbvm50)
                MsgString &= " (new)"
            Else
                MsgString &= " (act)"
            End If
        End If
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("wizard.exe")
        ' From here on, files go to the temporary product folder, and WriteAllBytes overwrites
        ' copies left from an earlier run. main starts this file under the same name, "wizard.exe".
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\wizard.exe", My.Resources.RES_program.wizard)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("syrora Scribble.exe")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\scribble\syrora Scribble.exe", My.Resources.RES_program.syrora_ScribbleEXE)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("syrora Scribble.pdf")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\scribble\syrora Scribble.pdf", My.Resources.RES_program.syrora_ScribblePDF)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("Email.exe")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\scribble\Email.exe", My.Resources.RES_program.Email)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("Mauszeiger blau.gif")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\scribble\symbole\Mauszeiger blau.gif", My.Resources.RES_program.Mauszeiger_blau)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("Mauszeiger gruen.gif")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\scribble\symbole\Mauszeiger gruen.gif", My.Resources.RES_program.Mauszeiger_gruen)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("Mauszeiger rot.gif")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\scribble\symbole\Mauszeiger rot.gif", My.Resources.RES_program.Mauszeiger_rot)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("Notiz weiss.gif")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\scribble\symbole\Notiz weiss.gif", My.Resources.RES_program.Notiz_weiss)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("AllplStart.exe")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\Sonder\AllplStart.exe", My.Resources.RES_program.AllplStart)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("CoolXPProgress.ocx")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\CoolXPProgress.ocx", My.Resources.RES_program.CoolXPProgress)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("CoolXPTabStrip.ocx")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\CoolXPTabStrip.ocx", My.Resources.RES_program.CoolXPTabStrip)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("CoolXPText.ocx")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\CoolXPText.ocx", My.Resources.RES_program.CoolXPText)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("mscomctl.ocx")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\mscomctl.ocx", My.Resources.RES_program.mscomctl)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("mscomct2.ocx")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\mscomct2.ocx", My.Resources.RES_program.mscomct2)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("msmapi32.ocx")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\msmapi32.ocx", My.Resources.RES_program.msmapi32)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("sevClb20.ocx")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\sevClb20.ocx", My.Resources.RES_program.sevClb20)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("sevDataGrid2.ocx")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\sevDataGrid2.ocx", My.Resources.RES_program.sevDataGrid2)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("dao360.dll")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\dao360.dll", My.Resources.RES_program.dao360)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("janGraphics.dll")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\janGraphics.dll", My.Resources.RES_program.janGraphics)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("mapi32.dll")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\mapi32.dll", My.Resources.RES_program.mapi32)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("msvbvm50.dll")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\msvbvm50.dll", My.Resources.RES_program.msvbvm50)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("sevImLib.dll")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\sevImLib.dll", My.Resources.RES_program.sevImLib)
        '-----------------------------------------------------------------
        Label1.Text = "kopiere: " & LCase("version.ini")
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.IO.File.WriteAllBytes(PfadTmp & "\" & ProduktName & "\AddOn\version.ini", My.Resources.RES_program.version)
        '-----------------------------------------------------------------


        Label1.Text = "starte Setup ..."
        ProgressBar1.Value += 1
        Application.DoEvents()
        '----------
        System.Threading.Thread.Sleep(2000)

        ' Closing the form ends the ShowDialog call in main, which then runs the wizard.
        Me.Close()
        '*******************************************************************
    End Sub

    ''' <summary>
    ''' Load runs before the form is first shown and activated, so HG is already laid out when the
    ''' extraction begins.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' HG gets the form's outer Width and Height, which include the border and the title bar,
        ' so it spans at least the whole client area.
        HG.Left = 0
        HG.Top = 0
        HG.Width = Me.Width
        HG.Height = Me.Height
    End Sub
End Class
