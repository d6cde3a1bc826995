Imports System.IO
Imports System.Reflection

' Each test drives frmMain through the events that its Handles clauses join, as the program does.
Public Class FrmMainTests

    ''' <summary>
    ''' Path of the notes file beside the executable; the tests write and read it directly to set up
    ''' each case and to check what the form did to it.
    ''' </summary>
    Private Shared ReadOnly Kessaf As String = Path.Combine(Application.StartupPath, "kessaf.txt")
    ''' <summary>
    ''' Left edge the form should have when parked, 15 pixels in from the right of the primary
    ''' screen's working area; on a 1920-pixel-wide area, Strip is 1905.
    ''' </summary>
    Private Shared ReadOnly Strip As Integer = Screen.PrimaryScreen.WorkingArea.Width - 15

    ' Raises an event of a control or component through its non-public On... method.
    Private Shared Sub Raise(target As Object, onEvent As String, e As EventArgs)
        ' GetMethod returns Nothing for a name it cannot find, so a misspelt onEvent fails here
        ' with a NullReferenceException; Invoke passes e as the one argument.
        target.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ' Shows a new frmMain and lets its timer put it at the strip. Mono's NotifyIcon stays out of
    ' frmMain's components, so it is disposed with the form here, not left to its finalizer.
    Private Shared Function Started() As frmMain
        Dim form As New frmMain()
        ' Disposed fires when a Using block ends or the form closes, so the icon goes with the
        ' form in both cases.
        AddHandler form.Disposed, Sub() form.niNotifier.Dispose()
        form.Show()
        ' Pumps messages so the form's timer can fire and move it; after five seconds the form is
        ' returned wherever it is, and the test's own asserts catch the miss.
        Dim until = Date.Now.AddSeconds(5)
        While form.Left <> Strip AndAlso Date.Now < until
            Application.DoEvents()
        End While
        Return form
    End Function

    ' Runs action with the explorer.exe on PATH wrapped so that what it shows lands in a file;
    ' gives back what it showed.
    Private Shared Function ShownByExplorer(action As Action) As String
        ' A fresh random folder per call, so repeated calls never share a wrapper or an output
        ' file.
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim shown = Path.Combine(folder, "shown.txt")
        Dim searched = Environment.GetEnvironmentVariable("PATH")
        Directory.CreateDirectory(folder)
        ' The wrapper restores the old PATH so its inner explorer.exe finds the real one rather
        ' than itself; output goes to a .part file and is renamed only when the command succeeds,
        ' so the wait loop below never reads a half-written file.
        File.WriteAllText(Path.Combine(folder, "explorer.exe"), $"#!/bin/sh{vbLf}PATH=""{searched}"" explorer.exe ""$@"" > ""{shown}.part"" && mv ""{shown}.part"" ""{shown}""{vbLf}")
        ' Waits for chmod so the script is executable before action can start it.
        Process.Start("chmod", $"+x ""{folder}/explorer.exe""").WaitForExit()
        ' Prepending the folder makes the wrapper the first explorer.exe found, with ':' as the
        ' separator.
        Environment.SetEnvironmentVariable("PATH", folder & ":" & searched)
        Try
            action()
        Finally
            ' Restores PATH even when action throws.
            Environment.SetEnvironmentVariable("PATH", searched)
        End Try
        ' The form may start explorer without waiting for it, so this polls for ten seconds; if
        ' the file never appears, ReadAllText throws and the test fails.
        Dim until = Date.Now.AddSeconds(10)
        While Not File.Exists(shown) AndAlso Date.Now < until
            Threading.Thread.Sleep(50)
        End While
        Return File.ReadAllText(shown)
    End Function

    ' Runs action and answers the message box that it shows; gives back "caption: text", or Nothing.
    Private Shared Function Answer(result As DialogResult, action As Action) As String
        ' Stays Nothing when no modal form shows while action runs.
        Dim shown As String = Nothing
        ' A WinForms timer ticks on the UI thread, so it still fires inside the message box's
        ' modal loop while action is blocked.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' ToArray copies the list first, because answering a box closes
                                   ' it and changes OpenForms during the loop.
                                   For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                       timer.Stop()
                                       ' Reads the message text from the box's non-public field
                                       ' msgbox_text; with several modal forms, the last one's
                                       ' text is kept.
                                       shown = box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                                       ' Setting DialogResult on a modal form closes it and makes
                                       ' its ShowDialog return that result.
                                       box.DialogResult = result
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return shown
    End Function

    <Fact>
    Public Sub J1_StartShowsStripAndTrayBalloonAndCreatesFile()
        ' Deleting first means the assert can only pass if startup itself creates the file.
        File.Delete(Kessaf)
        Dim form As frmMain = Nothing, place As Point, balloon, tray, created As Boolean
        ' The tick runs inside the program's own message loop, started below. It samples the
        ' state, then closes the form so that loop ends.
        Dim timer As New Timer With {.Interval = 500}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   form = Application.OpenForms.OfType(Of frmMain)().Single()
                                   place = form.Location
                                   tray = form.niNotifier.Visible
                                   balloon = Application.OpenForms.Cast(Of Form)().Any(Function(f) f.GetType().Name = "BalloonWindow")
                                   created = File.Exists(Kessaf)
                                   form.Close()
                               End Sub
        timer.Start()
        ' Runs the program's Main with no arguments. It blocks until the form closes, so the
        ' sampled values are set after it returns.
        GetType(frmMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        form.niNotifier.Dispose()
        ' Half a second after start, the form must already be parked at x = Strip, y = 100.
        Assert.Equal(New Point(Strip, 100), place)
        Assert.True(tray AndAlso balloon AndAlso created)
    End Sub

    <Fact>
    Public Sub J2_EnterAppendsTheLineAndClearsTheBox()
        Using form = Started()
            ' Written after Started, so whatever the startup did to the file does not matter.
            File.WriteAllLines(Kessaf, {"eski"})
            form.txtKessaf.Text = "yeni not"
            Raise(form.txtKessaf, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal({"eski", "yeni not"}, File.ReadAllLines(Kessaf))
            Assert.Equal("", form.txtKessaf.Text)
        End Using
    End Sub

    <Fact>
    Public Sub J2_OtherKeysWriteNothing_EmptyBoxWritesBlankLine()
        Using form = Started()
            File.WriteAllText(Kessaf, "")
            form.txtKessaf.Text = "yarım"
            ' A key other than Enter must leave the file untouched.
            Raise(form.txtKessaf, "OnKeyDown", New KeyEventArgs(Keys.A))
            Assert.Equal("", File.ReadAllText(Kessaf))
            form.txtKessaf.Text = ""
            ' Enter with an empty box still appends a line break, so ReadAllLines gives one empty
            ' string.
            Raise(form.txtKessaf, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal({""}, File.ReadAllLines(Kessaf))
        End Using
    End Sub

    <Fact>
    Public Sub J3_DoubleClickTogglesStripAndWholeForm()
        Using form = Started()
            ' Opening the whole view moves the form left by its own width: with Strip 1905 and
            ' Width 300, Left becomes 1605.
            Raise(form, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal(Strip - form.Width, form.Left)
            ' Double-clicking the label toggles back the same way as double-clicking the form.
            Raise(form.lblGuide, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal(New Point(Strip, 100), form.Location)
        End Using
    End Sub

    <Fact>
    Public Sub J3_TimerReturnsInactiveFormToStrip()
        Using form = Started()
            Raise(form, "OnDoubleClick", EventArgs.Empty)
            ' One tick after opening the whole view is enough to bring the form back to Strip.
            Raise(form.tmrShowHide, "OnTick", EventArgs.Empty)
            Assert.Equal(Strip, form.Left)
        End Using
    End Sub

    <Fact>
    Public Sub J4_RightClickInWholeViewOpensMenuBesidePointer()
        Using form = Started()
            Raise(form, "OnDoubleClick", EventArgs.Empty)
            ' A click at (20, 30) in form coordinates opens the menu at the form's corner plus the
            ' point plus 8 each way: (Left + 28, Top + 38).
            Raise(form, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 20, 30, 0))
            Assert.True(form.mnuRightClick.Visible)
            Assert.Equal(New Point(form.Left + 28, form.Top + 38), form.mnuRightClick.Location)
        End Using
    End Sub

    <Fact>
    Public Sub J4_NoMenuAtStripOrForLeftButton_LabelAddsItsOffset()
        Using form = Started()
            ' A right click while parked opens no menu.
            Raise(form, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            Assert.False(form.mnuRightClick.Visible)
            Raise(form, "OnDoubleClick", EventArgs.Empty)
            ' A left click opens no menu, even in the whole view.
            Raise(form.lblGuide, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 20, 30, 0))
            Assert.False(form.mnuRightClick.Visible)
            Raise(form.lblGuide, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 20, 30, 0))
            ' A click on the label is relative to the label, so its Left and Top are added before
            ' the same offset of 8.
            Assert.Equal(New Point(form.Left + form.lblGuide.Left + 28, form.Top + form.lblGuide.Top + 38), form.mnuRightClick.Location)
        End Using
    End Sub

    <Fact>
    Public Sub J5_TrayRightClickOpensMenuAtPointer()
        Using form = Started()
            ' The tray click carries (0, 0), so the menu must go to the pointer, which is first
            ' set to a known point.
            Cursor.Position = New Point(300, 400)
            Raise(form.niNotifier, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
            Assert.True(form.mnuRightClick.Visible)
            Assert.Equal(New Point(300, 400), form.mnuRightClick.Location)
        End Using
    End Sub

    <Fact>
    Public Sub J6_OpenFileShowsItsLinesThroughExplorer()
        Using form = Started()
            File.WriteAllLines(Kessaf, {"birinci", "ikinci"})
            ' The expected text is the file as WriteAllLines writes it, with a line feed after
            ' each line.
            Assert.Equal("birinci" & vbLf & "ikinci" & vbLf, ShownByExplorer(AddressOf form.mnuDosyayiAc.PerformClick))
        End Using
    End Sub

    <Fact>
    Public Sub J7_EmptyFileLeavesItEmpty_CreatesItWhenMissing()
        Using form = Started()
            File.WriteAllLines(Kessaf, {"not"})
            form.mnuDosyayiBosalt.PerformClick()
            ' Emptied means a length of zero, not just no lines.
            Assert.Equal(0L, New FileInfo(Kessaf).Length)
            File.Delete(Kessaf)
            ' With the file missing, the same item must create it.
            form.mnuDosyayiBosalt.PerformClick()
            Assert.True(File.Exists(Kessaf))
        End Using
    End Sub

    <Fact>
    Public Sub J8_SiteAddressReachesExplorer()
        Using form = Started()
            ' The item must hand its fixed site address to explorer.exe, compared with the
            ' trailing line feed of the captured output.
            Assert.Equal("http://www.notes-author.example" & vbLf, ShownByExplorer(AddressOf form.mnuCybeLor.PerformClick))
        End Using
    End Sub

    <Fact>
    Public Sub J9_AboutShowsTheAboutBox()
        Using form = Started()
            ' Closes the box with OK; only the start of "caption: text" is checked.
            Dim box = Answer(DialogResult.OK, AddressOf form.mnuHakkinda.PerformClick)
            Assert.StartsWith("keşşaf: keşşaf, küçük bir not alma programı.", box)
        End Using
    End Sub

    <Fact>
    Public Sub J10_YesEndsTheProgram()
        ' Created directly rather than through Started, because Yes must be able to end
        ' Application.Run below.
        Dim form As New frmMain(), question As String = Nothing, stayed As Boolean
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   ' Runs inside the tick, so the question box's modal loop pumps
                                   ' within Application.Run.
                                   question = Answer(DialogResult.Yes, AddressOf form.mnuCikis.PerformClick)
                                   stayed = form.Visible
                                   ' If Yes left the form open, closing it lets Application.Run
                                   ' return, so the test fails on the assert instead of hanging.
                                   If stayed Then form.Close()
                               End Sub
        timer.Start()
        Application.Run(form)
        ' This form did not come from Started, so nothing else disposes its tray icon.
        form.niNotifier.Dispose()
        Assert.Equal("keşşaf: çıkmak istediğinden emin misin ?", question)
        Assert.False(stayed)
    End Sub

    <Fact>
    Public Sub J10_NoLeavesTheProgramRunning()
        Using form = Started()
            ' A non-Nothing answer proves the question box appeared; No must leave the form
            ' visible.
            Assert.NotNull(Answer(DialogResult.No, AddressOf form.mnuCikis.PerformClick))
            Assert.True(form.Visible)
        End Using
    End Sub

End Class
