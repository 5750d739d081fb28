''' <summary>
''' One test for each of the program's jobs, driving the real Form1 under the Czech culture.
''' Message boxes are answered by a Forms timer, which also records their texts; the actions reach
''' the stand-ins in stubs/, which write to a log of the test's own.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly okna As New List(Of Form)
    Private ReadOnly zpravy As New List(Of String)
    Private odpoved As DialogResult = DialogResult.OK
    Private WithEvents hlidac As New Timer With {.Interval = 50}
    ''' <summary>
    ''' GetTempFileName creates the file empty, so Zaznam and Pockej can read it before any line has
    ''' been written to it.
    ''' </summary>
    Private ReadOnly log As String = IO.Path.GetTempFileName()

    Public Sub New()
        ' The expected dialog, balloon and plural texts are Czech, and date and time formatting
        ' follows this thread culture.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("cs-CZ")
        ' Walks four folders up from the test output folder, so the result depends on where the
        ' build puts the test assembly.
        Dim stubs = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))
        ' Puts the stubs folder first in PATH for this process and for any process it starts, so
        ' executables named there can be found by name.
        Environment.SetEnvironmentVariable("PATH", stubs & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        ' The log path travels in the environment, which processes started by Akce inherit.
        Environment.SetEnvironmentVariable("AUTOVYPNUTI_LOG", log)
        ' A Forms timer ticks only while the UI thread pumps messages: inside a modal dialog's
        ' loop, in Application.DoEvents in Pockej, or in app.Run.
        hlidac.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopped first so that no tick answers a dialog while the forms are being disposed.
        hlidac.Stop()
        For Each okno In okna
            ' A tray icon still shown when the test's domain unloads hangs Mono's finalizer.
            If TypeOf okno Is Form1 Then CType(okno, Form1).ikona.Visible = False
            okno.Dispose()
        Next
        IO.File.Delete(log)
    End Sub

    Private Sub hlidac_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles hlidac.Tick
        For Each okno As Form In Application.OpenForms
            If okno.Modal Then
                ' Records the dialog's text from its non-public msgbox_text field, read by
                ' reflection.
                zpravy.Add(CStr(okno.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(okno)))
                ' Setting DialogResult on a modal form closes it and makes its ShowDialog return
                ' this value.
                okno.DialogResult = odpoved
                ' Only one dialog is answered per tick, so a dialog raised after it waits about 50
                ' ms for the next tick.
                Exit For
            End If
        Next
    End Sub

    Private Function Otevri() As Form1
        Dim f As New Form1()
        ' Registered before Show, so Dispose still hides the tray icon and disposes the form if
        ' the test fails later.
        okna.Add(f)
        f.Show()
        Return f
    End Function

    ' Start, answered with odpoved, for a moment the given minutes ahead (the time field holds
    ' whole minutes, so the wait is up to one minute shorter).
    Private Sub Naplanuj(ByVal f As Form1, ByVal volba As RadioButton, ByVal minut As Integer)
        ' Example: at 10:20:40 with 156 minutes, cil is 12:56:40, the field gets "12:56", and 155
        ' minutes 20 seconds remain, shown as "2 hodiny a 35 minut".
        Dim cil = Now.AddMinutes(minut)
        volba.Checked = True
        f.datum.Value = cil.Date
        f.cas.Text = cil.ToString("HH:mm")
        ' PerformClick returns only after the timer has answered Start's confirmation, because
        ' ShowDialog pumps messages while it waits.
        f.Start.PerformClick()
        ' Waits for the window to hide only when the countdown started; after a refusal Kontrola
        ' stays off and nothing changes.
        If f.Kontrola.Enabled Then Pockej(Function() Not f.Visible)
    End Sub

    Private Sub Pockej(ByVal hotovo As Func(Of Boolean))
        ' After 10 seconds Pockej gives up silently and leaves the failure to the caller's
        ' asserts.
        Dim konec = Now.AddSeconds(10)
        While Not hotovo() And Now < konec
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ' Moves the moment into the past and lets Kontrola tick until it stops.
    Private Sub Dobehni(ByVal f As Form1)
        f.datum.Value = Now.AddSeconds(-1)
        ' A short interval makes the next check come almost at once instead of after the form's
        ' own interval.
        f.Kontrola.Interval = 10
        Pockej(Function() Not f.Kontrola.Enabled)
    End Sub

    ' The lines that the stand-ins wrote, once the first is there and a late second would be too.
    Private Function Zaznam() As String()
        Pockej(Function() IO.File.ReadAllText(log) <> "")
        ' The extra 300 ms lets a late second line arrive, so a one-line assertion also catches an
        ' action that runs twice.
        Threading.Thread.Sleep(300)
        Dim radky = IO.File.ReadAllLines(log)
        ' Emptied so the next call sees only lines written after this one.
        IO.File.WriteAllText(log, "")
        Return radky
    End Function

    Private Sub Neaktivni(ByVal f As Form1)
        Assert.False(f.Kontrola.Enabled)
        Assert.True(f.Start.Enabled And f.Konec.Enabled And f.datum.Enabled And f.cas.Enabled And f.volba1.Enabled And f.volba4.Enabled)
        Assert.False(f.ZastavitToolStripMenuItem.Enabled)
        Assert.Equal("Autovypnutí - neaktivní", f.ikona.BalloonTipTitle)
        Assert.Equal("Vypnuto", f.ikona.BalloonTipText)
    End Sub

    <Fact>
    Public Sub StartOpensTheMainWindowReady()
        Dim f As Form1 = Nothing
        ' The minute is taken before and after the run, so the shown time matches even if a minute
        ' boundary passes meanwhile.
        Dim casy As New List(Of String) From {Now.ToString("HH:mm")}
        ' On the first tick after the main form exists, this handler records the minute and closes
        ' the form, which ends app.Run.
        AddHandler hlidac.Tick, Sub()
                                    If f Is Nothing Then
                                        f = Application.OpenForms.OfType(Of Form1)().FirstOrDefault()
                                        If f Is Nothing Then Return
                                        casy.Add(Now.ToString("HH:mm"))
                                        f.Close()
                                    End If
                                End Sub
        ' Runs the application's own startup, so Form1 is created as the main form just as in a
        ' normal start.
        Dim app As New Autovypnutí.My.MyApplication()
        app.Run({})
        Assert.Equal("Autovypnutí", f.Text)
        Assert.Equal(Today, f.datum.Value)
        Assert.Contains(f.cas.Text, casy)
        Assert.True(f.volba1.Checked)
        Assert.False(f.Zastavit.Enabled)
        Assert.False(f.ZastavitToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub ShutdownLogoffAndRestartRunOnceWhenTheMomentPasses()
        Dim f = Otevri()
        odpoved = DialogResult.Cancel
        Naplanuj(f, f.volba1, 156)
        Assert.Equal({"Spustit automatické vypnutí?"}, zpravy)
        Assert.True(f.Visible And f.Start.Enabled)
        Assert.False(f.Kontrola.Enabled)
        odpoved = DialogResult.OK
        Dim texty = {"Vypnutí za ", "Odhlášení za ", "Restart za "}
        Dim prikazy = {"shutdown.exe /s /t 0", "shutdown.exe /l", "shutdown.exe /r /t 0"}
        For i = 0 To 2
            f = Otevri()
            ' Picks the button by index, so texty, prikazy and the three buttons must stay in the
            ' same order.
            Naplanuj(f, {f.volba1, f.volba2, f.volba3}(i), 156)
            Assert.Equal(texty(i) & "2 hodiny a 35 minut", f.ikona.BalloonTipText)
            Assert.False(f.Visible Or f.Start.Enabled Or f.datum.Enabled Or f.volba4.Enabled)
            Assert.True(f.Zastavit.Enabled And f.ikona.Visible)
            Dobehni(f)
            Assert.Equal({prikazy(i)}, Zaznam())
            ' Unlike locking, these actions leave Start disabled.
            Assert.False(f.Kontrola.Enabled Or f.Start.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub LockRunsOnceAndReadiesTheWindowAgain()
        Dim f = Otevri()
        Naplanuj(f, f.volba4, 2)
        Assert.StartsWith("Zamčení za ", f.ikona.BalloonTipText)
        Dobehni(f)
        Assert.Equal({"rundll32.exe user32.dll,LockWorkStation"}, Zaznam())
        ' After locking, the window returns to the same inactive state as after a stop.
        Neaktivni(f)
    End Sub

    <Fact>
    Public Sub EachTickRebuildsTheCountdown()
        Dim f = Otevri()
        ' 62 minutes minus the seconds lost to the whole-minute field leave 61 minutes and some
        ' seconds: "1 hodinu a 1 minutu".
        Naplanuj(f, f.volba1, 62)
        ' The title reads "aktivuji" just after starting and changes to "aktivní" on Kontrola's
        ' first tick.
        Assert.Equal("Autovypnutí - aktivuji", f.ikona.BalloonTipTitle)
        Assert.Equal("Vypnutí za 1 hodinu a 1 minutu", f.ikona.BalloonTipText)
        f.Kontrola.Interval = 10
        ' 303.5 minutes is 5 hours 3 minutes 30 seconds; the half minute keeps the count away from
        ' a minute boundary while the tick catches up.
        f.datum.Value = Now.AddMinutes(303.5)
        Pockej(Function() f.ikona.BalloonTipTitle = "Autovypnutí - aktivní")
        Assert.Equal("Vypnutí za 5 hodin a 3 minuty", f.ikona.BalloonTipText)
        f.datum.Value = Now.AddSeconds(30.5)
        Pockej(Function() f.ikona.BalloonTipText.EndsWith("sekund"))
        ' " +" accepts one or more spaces before the 30.
        Assert.Matches("^Vypnutí za +30 sekund$", f.ikona.BalloonTipText)
    End Sub

    <Fact>
    Public Sub APastMomentIsRefused()
        Dim f = Otevri()
        ' Yesterday's date with a time one hour ahead makes a moment in the past.
        f.datum.Value = Today.AddDays(-1)
        f.cas.Text = Now.AddHours(1).ToString("HH:mm")
        Dim casy As New List(Of String) From {Now.ToString("HH:mm")}
        f.Start.PerformClick()
        casy.Add(Now.ToString("HH:mm"))
        ' After the refusal the time field is reset to the current minute.
        Assert.Contains(f.cas.Text, casy)
        ' Typing "1" raises no message by itself (see TheTypedTimeIsChecked); Start then reports
        ' it as a bad time.
        f.cas.Text = "1"
        f.Start.PerformClick()
        Assert.Equal({"Byl zadán starší datum nebo čas!", "Špatně zadaný čas!"}, zpravy)
        Assert.True(f.Visible And f.Start.Enabled)
        Assert.False(f.Kontrola.Enabled)
    End Sub

    <Fact>
    Public Sub StopEndsTheCountdown()
        Dim f = Otevri()
        Naplanuj(f, f.volba1, 10)
        ' Brings the window back from the tray before its Zastavit button is clicked.
        f.ObnovitToolStripMenuItem.PerformClick()
        odpoved = DialogResult.Cancel
        ' Answering Cancel keeps the countdown running.
        f.Zastavit.PerformClick()
        Assert.True(f.Kontrola.Enabled)
        odpoved = DialogResult.OK
        f.Zastavit.PerformClick()
        Assert.Equal({"Spustit automatické vypnutí?", "Zastavit program?", "Zastavit program?"}, zpravy)
        Neaktivni(f)
        Assert.False(f.Zastavit.Enabled)
        Naplanuj(f, f.volba1, 10)
        f.ZastavitToolStripMenuItem.PerformClick()
        Neaktivni(f)
        Assert.False(f.Zastavit.Enabled)
    End Sub

    <Fact>
    Public Sub MinimizingHidesToTheTrayAndRestoringBringsItBack()
        Dim f = Otevri()
        ' Restores first by a left double-click, raised through NotifyIcon's protected
        ' OnMouseDoubleClick by reflection, then by the tray menu's Obnovit item.
        For Each obnov As Action In {Sub() GetType(NotifyIcon).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.ikona, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)}), Sub() f.ObnovitToolStripMenuItem.PerformClick()}
            f.WindowState = FormWindowState.Minimized
            ' Hiding happens in event handling after the state change, so the test waits for it.
            Pockej(Function() Not f.Visible)
            Assert.False(f.Visible)
            Assert.True(f.ikona.Visible)
            obnov()
            Assert.True(f.Visible)
            Assert.False(f.ikona.Visible)
            Assert.Equal(FormWindowState.Normal, f.WindowState)
        Next
    End Sub

    <Fact>
    Public Sub TheTypedTimeIsChecked()
        Dim f = Otevri()
        ' "1" and "23:59" raise no message; "24:00" has an hour out of range and "12:60" minutes
        ' out of range.
        For Each cas In {"1", "23:59", "24:00", "12:60"}
            f.cas.Text = cas
        Next
        Assert.Equal({"Špatně zadaná hodina!", "Špatně zadané minuty!"}, zpravy)
    End Sub

    <Fact>
    Public Sub AboutShowsTheNameAndVersionAndCloses()
        Dim f = Otevri()
        f.OProgramuToolStripMenuItem.PerformClick()
        ' Single fails if the About window is missing or open twice; it is added to okna so
        ' Dispose cleans it up.
        Dim o = Application.OpenForms.OfType(Of oprogramu)().Single()
        okna.Add(o)
        Assert.True(o.Visible)
        Assert.Equal("Autovypnutí v2.0", o.Popis.Text)
        o.OK.PerformClick()
        ' Closing a form shown without ShowDialog disposes it.
        Assert.True(o.IsDisposed)
    End Sub

    <Fact>
    Public Sub QuitAsksFirst()
        Dim f = Otevri()
        odpoved = DialogResult.Cancel
        f.Konec.PerformClick()
        Assert.True(f.Visible)
        odpoved = DialogResult.OK
        ' The menu item asks the same question as the Konec button; OK closes the main window and
        ' disposes it.
        f.KonecToolStripMenuItem.PerformClick()
        Assert.Equal({"Ukončit program?", "Ukončit program?"}, zpravy)
        Assert.True(f.IsDisposed)
    End Sub

End Class
