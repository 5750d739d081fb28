''' <summary>
''' Schedules one of four actions, chosen by the volba1 to volba4 options, for a date from datum and
''' a time typed into cas, then counts down from the notification area. Start_Click checks the
''' input, stores the full target moment back into datum.Value, locks the inputs, minimizes the
''' window and starts the Kontrola timer. On each tick, Kontrola_Tick rebuilds the remaining-time
''' text in ikona's balloon. Once datum.Value has passed, it calls the matching action and stops the
''' timer. Zastavit and its tray menu item undo the lock-out and stop the timer, while Resize and
''' the ikona handlers swap the window for the tray icon and back.
''' </summary>
Public Class Form1

    Private Sub Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Start.Click

        Dim cil As Date
        Dim hod As Integer
        Dim min As Integer
        Dim sek As Integer
        Dim zprava As String = ""
        Dim pom As String

        ' The date and the masked time are joined as text and converted implicitly to Date, so the
        ' dd.MM.yyyy order must be readable by the current culture.
        ' An unfinished or out-of-range time is no Date, so it is sent back to the time field.
        If Not IsDate(datum.Value.ToString("dd.MM.yyyy") + " " + cas.Text) Then
            MsgBox("Špatně zadaný čas!", MsgBoxStyle.Information, "Chyba")
            cas.Focus()
            Exit Sub
        End If
        ' cil holds the full target moment; the same joined string is converted implicitly to
        ' Date, which IsDate has just accepted.
        cil = datum.Value.ToString("dd.MM.yyyy") + " " + cas.Text ' vyberu datum vypnuti

        ' Only a future moment is accepted; otherwise the user is told and cas is reset to the
        ' current hour and minute.
        If cil > Now Then
            ' Each checked option overwrites zprava, so the confirmation text follows the last
            ' checked of volba1 to volba4.
            If volba1.Checked = True Then zprava = "Spustit automatické vypnutí?"
            If volba2.Checked = True Then zprava = "Spustit automatické odhlášení?"
            If volba3.Checked = True Then zprava = "Spustit automatický restart?"
            If volba4.Checked = True Then zprava = "Spustit automatické zamčení?"
            If MsgBox(zprava, MsgBoxStyle.OkCancel, "Spuštění") = MsgBoxResult.Ok Then
                ' datum.Value gets the time as well as the date here, because Kontrola_Tick
                ' compares datum.Value itself with Now, not cil.
                datum.Value = datum.Value.ToString("dd.MM.yyyy") + " " + cas.Text
                ' Inputs and Konec stay disabled while the countdown runs; Zastavit, its tray menu
                ' item or the volba4 branch of Kontrola_Tick enable them again.
                datum.Enabled = False
                cas.Enabled = False
                volba1.Enabled = False
                volba2.Enabled = False
                volba3.Enabled = False
                volba4.Enabled = False
                Start.Enabled = False
                Konec.Enabled = False
                Zastavit.Enabled = True
                ' Minimizing raises Resize, which hides the form and shows ikona in the tray.
                Me.WindowState = FormWindowState.Minimized
                ikona.BalloonTipIcon = ToolTipIcon.Info
                pom = ""
                If volba1.Checked = True Then
                    ikona.BalloonTipTitle = "Autovypnutí - aktivuji"
                    pom = pom & "Vypnutí za "
                End If
                If volba2.Checked = True Then
                    ikona.BalloonTipTitle = "Autoodhlášení - aktivuji"
                    pom = pom & "Odhlášení za "
                End If
                If volba3.Checked = True Then
                    ikona.BalloonTipTitle = "Autorestart - aktivuji"
                    pom = pom & "Restart za "
                End If
                If volba4.Checked = True Then
                    ikona.BalloonTipTitle = "Autouzamčení - aktivuji"
                    pom = pom & "Zamčení za "
                End If

                ' For a target 2 h 35 min 20 s ahead: 9320 s / 60 = 155.33, Int gives 155, then
                ' hod = 2 and min = 35.
                min = Int(((datum.Value.Ticks - Now.Ticks) / TimeSpan.TicksPerSecond) / 60)
                hod = Int(min / 60)
                min = min - (hod * 60)
                ' Under a full minute the text shows seconds instead: with 45 s left, 45 / 60
                ' truncates to min = 0 and hod = 0, so sek = 45. Str keeps its leading space for
                ' the number here, whereas the other branch trims it.
                If min = 0 And hod = 0 Then
                    sek = Int((datum.Value.Ticks - Now.Ticks) / TimeSpan.TicksPerSecond)
                    pom = pom + Str(sek) + " sekund"
                    ikona.BalloonTipText = pom
                Else
                    If hod > 0 Then
                        pom = pom & Str(hod).Trim
                        ' The Czech noun form follows the count: 1 takes one form, 2 to 4 another
                        ' and 5 or more a third, so hod = 3 and min = 1 give "3 hodiny a 1
                        ' minutu".
                        Select Case hod
                            Case 1
                                pom = pom & " hodinu a "
                            Case 2, 3, 4
                                pom = pom & " hodiny a "
                            Case Is > 4
                                pom = pom & " hodin a "
                        End Select
                    End If
                    pom = pom & Str(min).Trim
                    Select Case min
                        Case 0
                            pom = pom & " minut"
                        Case 1
                            pom = pom & " minutu"
                        Case 2, 3, 4
                            pom = pom & " minuty"
                        Case Is > 4
                            pom = pom & " minut"
                    End Select
                End If
                ' This repeats the assignment from the seconds branch, so both branches end with
                ' the same balloon text.
                ikona.BalloonTipText = pom
                ' The timer starts only after datum.Value holds the full target, so the first tick
                ' already measures against it.
                Kontrola.Start()
                ikona.ShowBalloonTip(10)
                ZastavitToolStripMenuItem.Enabled = True
            End If
        Else
            MsgBox("Byl zadán starší datum nebo čas!", MsgBoxStyle.Information, "Chyba")
            cas.Text = Now.ToString("HH:mm")
        End If
    End Sub

    Private Sub Zastavit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zastavit.Click
        If MsgBox("Zastavit program?", MsgBoxStyle.OkCancel, "Konec") = MsgBoxResult.Ok Then
            ' Only Kontrola_Tick calls the scheduled action, so stopping Kontrola cancels it; the
            ' rest restores the idle state that Form1_Load sets up.
            Kontrola.Stop()
            datum.Enabled = True
            cas.Enabled = True
            volba1.Enabled = True
            volba2.Enabled = True
            volba3.Enabled = True
            volba4.Enabled = True
            Start.Enabled = True
            Konec.Enabled = True
            Zastavit.Enabled = False
            ikona.BalloonTipIcon = ToolTipIcon.Info
            ikona.BalloonTipTitle = "Autovypnutí - neaktivní"
            ikona.BalloonTipText = "Vypnuto"
            ZastavitToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub Konec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Konec.Click
        ' Close runs only after confirmation; Form1_Disposed then disables Kontrola.
        If MsgBox("Ukončit program?", MsgBoxStyle.OkCancel, "Konec") = MsgBoxResult.Ok Then Close()
    End Sub


    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Disabling Kontrola keeps it from raising Tick against a disposed form.
        Kontrola.Enabled = False
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        volba1.Checked = True
        ' Only the date is set here, so datum.Value starts at midnight; Start_Click adds the time.
        ' The default option and the disabled stop controls match the idle tray text.
        datum.Value = Now.ToString("dd.MM.yyyy")
        cas.Text = Now.ToString("HH:mm")
        ikona.BalloonTipIcon = ToolTipIcon.Info
        ikona.BalloonTipTitle = "Autovypnutí - neaktivní"
        ikona.BalloonTipText = "Vypnuto"
        ZastavitToolStripMenuItem.Enabled = False
        Kontrola.Enabled = False
        Zastavit.Enabled = False
    End Sub

    Private Sub Kontrola_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Kontrola.Tick
        ikona.BalloonTipIcon = ToolTipIcon.Info
        Dim hod As Integer
        Dim min As Integer
        Dim sek As Integer
        Dim pom As String = ""
        ' The title changes from the "aktivuji" text set in Start_Click to "aktivní"; as there,
        ' the last checked option wins.
        If volba1.Checked = True Then
            ikona.BalloonTipTitle = "Autovypnutí - aktivní"
            pom = pom & "Vypnutí za "
        End If
        If volba2.Checked = True Then
            ikona.BalloonTipTitle = "Autoodhlášení - aktivní"
            pom = pom & "Odhlášení za "
        End If
        If volba3.Checked = True Then
            ikona.BalloonTipTitle = "Autorestart - aktivní"
            pom = pom & "Restart za "
        End If
        If volba4.Checked = True Then
            ikona.BalloonTipTitle = "Autouzamčení - aktivní"
            pom = pom & "Zamčení za "
        End If
        ' The remaining time is recomputed from datum.Value on every tick instead of being counted
        ' down, so a late tick still shows the true remainder.
        min = Int(((datum.Value.Ticks - Now.Ticks) / TimeSpan.TicksPerSecond) / 60)
        hod = Int(min / 60)
        min = min - (hod * 60)
        If min = 0 And hod = 0 Then
            sek = Int((datum.Value.Ticks - Now.Ticks) / TimeSpan.TicksPerSecond)
            ' Below one second the text reads as in progress and no balloon pops up; the action
            ' itself is triggered below once datum.Value is earlier than Now.
            If sek < 1 Then
                pom = pom + " .... probíhá "
            Else
                pom = pom + Str(sek) + " sekund"
                ikona.BalloonTipText = pom
                ikona.ShowBalloonTip(10)
            End If
        Else
            If hod > 0 Then
                pom = pom & Str(hod).Trim
                Select Case hod
                    Case 1
                        pom = pom & " hodinu a "
                    Case 2, 3, 4
                        pom = pom & " hodiny a "
                    Case Is > 4
                        pom = pom & " hodin a "
                End Select
            End If
            pom = pom & Str(min).Trim
            Select Case min
                Case 0
                    pom = pom & " minut"
                Case 1
                    pom = pom & " minutu"
                Case 2, 3, 4
                    pom = pom & " minuty"
                Case Is > 4
                    pom = pom & " minut"
            End Select
        End If
        ikona.BalloonTipText = pom
        ' Each checked option calls its own routine. Only the volba4 branch re-enables the inputs
        ' and resets the tray text; after the other three the controls stay disabled. Stopping
        ' Kontrola keeps the action from being called again on later ticks.
        If datum.Value < Now Then
            If volba1.Checked = True Then Shutdown()
            If volba2.Checked = True Then LogOff()
            If volba3.Checked = True Then Restart()
            If volba4.Checked = True Then
                LockTheComputer()
                datum.Enabled = True
                cas.Enabled = True
                volba1.Enabled = True
                volba2.Enabled = True
                volba3.Enabled = True
                volba4.Enabled = True
                Start.Enabled = True
                Konec.Enabled = True
                ikona.BalloonTipIcon = ToolTipIcon.Info
                ikona.BalloonTipTitle = "Autovypnutí - neaktivní"
                ikona.BalloonTipText = "Vypnuto"
                ZastavitToolStripMenuItem.Enabled = False
                Zastavit.Enabled = False
            End If
            Kontrola.Stop()
        End If
    End Sub

    Private Sub cas_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cas.TextChanged
        Try
            ' Mid$ is 1-based, so characters 1–2 are the hour and 4–5 the minutes of the HH:mm
            ' text; "25:10" gives 25 and is rejected. While typing, blank or partial parts make
            ' CInt throw, and the empty Catch ignores them, so no message shows until both digits
            ' are present.
            If CInt(Mid$(cas.Text, 1, 2)) > 23 Then
                MsgBox("Špatně zadaná hodina!", MsgBoxStyle.Information, "Chyba")
                cas.Focus()
            End If
            If CInt(Mid$(cas.Text, 4, 2)) > 59 Then
                MsgBox("Špatně zadané minuty!", MsgBoxStyle.Information, "Chyba")
                cas.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Minimizing swaps the window for the tray icon; ikona_MouseDoubleClick reverses this.
        If FormWindowState.Minimized = Me.WindowState Then
            Me.Visible = False
            ikona.Visible = True
        End If
    End Sub

    Private Sub ikona_MouseClick(ByVal sender As Object, _
      ByVal e As MouseEventArgs) Handles ikona.MouseClick
        ' A left click shows the balloon again so the remaining time can be read; Kontrola_Tick
        ' keeps its text current.
        If e.Button = MouseButtons.Left Then
            ikona.ShowBalloonTip(10)
        End If
    End Sub

    Private Sub ikona_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ikona.MouseDoubleClick
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        ' Under Mono the window manager reports the restored state a moment later, and until then
        ' the Resize that showing the window raises would read Minimized and hide it again.
        Do While Me.WindowState = FormWindowState.Minimized
            Application.DoEvents()
        Loop
        ' The form is made visible only after the loop, once it is in the Normal state.
        Me.Visible = True
        ikona.Visible = False
    End Sub

    Private Sub OProgramuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OProgramuToolStripMenuItem.Click
        Dim pom As oprogramu
        ' Each click creates a new instance, so several can be open at once.
        pom = New oprogramu()
        pom.Show()
    End Sub

    Private Sub ObnovitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObnovitToolStripMenuItem.Click
        ' Reuses the restore logic; Nothing is passed for the mouse arguments, which that handler
        ' does not read.
        ikona_MouseDoubleClick(sender, Nothing)
    End Sub

    Private Sub ZastavitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZastavitToolStripMenuItem.Click
        ' The prompt appears only while Kontrola runs; otherwise the click does nothing. The body
        ' repeats Zastavit_Click.
        If Kontrola.Enabled = True Then
            If MsgBox("Zastavit program?", MsgBoxStyle.OkCancel, "Konec") = MsgBoxResult.Ok Then
                Kontrola.Stop()
                datum.Enabled = True
                cas.Enabled = True
                volba1.Enabled = True
                volba2.Enabled = True
                volba3.Enabled = True
                volba4.Enabled = True
                Start.Enabled = True
                Konec.Enabled = True
                ikona.BalloonTipIcon = ToolTipIcon.Info
                ikona.BalloonTipTitle = "Autovypnutí - neaktivní"
                ikona.BalloonTipText = "Vypnuto"
                ZastavitToolStripMenuItem.Enabled = False
                Zastavit.Enabled = False
            End If
        End If
    End Sub

    Private Sub KonecToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KonecToolStripMenuItem.Click
        If MsgBox("Ukončit program?", MsgBoxStyle.OkCancel, "Konec") = MsgBoxResult.Ok Then Close()
    End Sub

End Class
