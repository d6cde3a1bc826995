''' <summary>
''' A small note-taking window that sits against the right edge of the primary screen's working
''' area. It is either fully shown or pushed aside so that only a 15 px strip remains.
''' Double-clicking the form or its label toggles between the two positions, and a timer pushes the
''' form back whenever it is not the active form. Pressing Enter in the text box appends the typed
''' line to kessaf.txt in the startup folder. The right-click menu, opened from the form, the label
''' or the tray icon, opens, empties or describes that file, or exits. ShowForm, HideForm and
''' FormHidden must keep the same arithmetic, because FormHidden recognizes the shown state only by
''' an exact Left value.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Fills a Point with the cursor's screen coordinates; the tray icon handler uses it to place
    ''' the menu at the cursor.
    ''' </summary>
    Private Declare Function GetCursorPos Lib "user32" (ByRef lpPoint As Point) As Long

    Private Sub mnuCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCikis.Click
        ' The program exits only when the user answers Yes; any other answer leaves it running.
        If MsgBox("çıkmak istediğinden emin misin ?", _
                  MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                  "keşşaf") = MsgBoxResult.Yes Then
            Application.Exit()
        End If
    End Sub

#Region "form showhide code"

    ''' <summary>
    ''' Puts the whole form on screen, its right edge 15 px inside the working area. HideForm leaves
    ''' only a 15 px strip visible.
    ''' </summary>
    Private Sub ShowForm()
        Me.Top = 100
        ' With a working area 1920 px wide and a 300 px form, Left becomes 1605, so the right edge
        ' stops at 1905.
        Me.Left = Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 15 - Me.Width
    End Sub
    Private Sub HideForm()
        Me.Top = 100
        ' In the same example Left becomes 1905, so only the 15 px up to 1920 remain on screen.
        Me.Left = Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 15
    End Sub
    ''' <summary>
    ''' Returns 0 when Left equals the ShowForm position, otherwise -1.
    ''' </summary>
    Private Function FormHidden() As Integer
        If Me.Left = Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 15 - Me.Width Then Return 0
        If Me.Left = Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 15 - Me.Width Then Return -1
        Return -1
    End Function

    Private Sub frmMain_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

        ' FormHidden() returns 0 only at the ShowForm position, so a double-click toggles between
        ' the two positions. Both remaining branches call HideForm.
        If Not FormHidden() = 0 Then
            ShowForm()
        ElseIf Not FormHidden() Then
            HideForm()
        Else
            HideForm()
        End If

    End Sub

#End Region

#Region "notifier+form rclick code"

    Private Sub frmMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

        ' The menu's screen point is built from the form-relative click location plus the form's
        ' Left and Top, plus 8.
        Dim To_Click As System.Drawing.Point
        ' Not on an Integer is bitwise: Not 0 = -1 (true), Not -1 = 0 (false). So the menu opens
        ' only at the ShowForm position.
        If Not FormHidden() Then
            'rclick = 0 
            'normal position = -1 
            To_Click.X = e.Location.X + Me.Left + 8
            To_Click.Y = e.Location.Y + Me.Top + 8
            ' Only the right button opens the menu; other clicks are ignored.
            If e.Button = Windows.Forms.MouseButtons.Right Then Me.mnuRightClick.Show(To_Click)
        End If

    End Sub

#End Region

#Region "initialize form"

    Private Sub frmMain_Load(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows a tray balloon for 2000 ms announcing that the program is running.
        niNotifier.ShowBalloonTip(2000, "keşşaf çalışıyor kanka.", " ", ToolTipIcon.Info)
        'show notifier
        If Not IO.File.Exists(Application.StartupPath & "\kessaf.txt") Then IO.File.Create(Application.StartupPath & "\kessaf.txt").Close()
        'make sure kessaf.txt exists
        Me.Visible = False
        ' The form starts at the HideForm position, so FormHidden returns -1 and the first
        ' double-click shows the form.
        Me.Left = Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 15
        Me.Top = 100
        Me.Visible = True
        'shove the form to the top-right corner
    End Sub

#End Region

    Private Sub txtKessaf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKessaf.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Opened in append mode, so each Enter adds one line at the end of kessaf.txt, and the
            ' file is created if it is missing.
            Dim writer As New IO.StreamWriter(Application.StartupPath & "\kessaf.txt", True)
            writer.WriteLine(txtKessaf.Text)
            ' Closing right away flushes the line and releases the file for the menu actions that
            ' open or empty it.
            writer.Close()

            txtKessaf.Text = String.Empty
        End If
    End Sub

    Private Sub lblGuide_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblGuide.DoubleClick

        ' Forwards label double-clicks so that the label does not block toggling.
        Call frmMain_DoubleClick(Me, e)

    End Sub

    Private Sub lblGuide_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblGuide.MouseClick
        Dim To_Click As System.Drawing.Point
        If Not FormHidden() Then
            ' Also adds the label's offset within the form, because here e.Location is relative to
            ' the label.
            To_Click.X = e.Location.X + Me.Left + lblGuide.Left + 8
            To_Click.Y = e.Location.Y + Me.Top + lblGuide.Top + 8
            If e.Button = Windows.Forms.MouseButtons.Right Then Me.mnuRightClick.Show(To_Click)
        End If
    End Sub

    Private Sub mnuDosyayiAc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDosyayiAc.Click
        ' The quotes keep the path a single argument even when the startup folder contains spaces.
        Shell("explorer.exe """ & Application.StartupPath & "\kessaf.txt""", AppWinStyle.NormalFocus)
    End Sub

    Private Sub mnuCybeLor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCybeLor.Click
        ' Opens the web address through explorer in a minimized window.
        Shell("explorer.exe http://www.notes-author.example", AppWinStyle.MinimizedFocus)
    End Sub

    Private Sub mnuDosyayiBosalt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDosyayiBosalt.Click
        If Not IO.File.Exists(Application.StartupPath & "\kessaf.txt") Then
            IO.File.Create(Application.StartupPath & "\kessaf.txt").Close()
        Else
            ' Deleting and recreating discards all earlier notes; both branches end with an empty
            ' kessaf.txt.
            IO.File.Delete(Application.StartupPath & "\kessaf.txt")
            IO.File.Create(Application.StartupPath & "\kessaf.txt").Close()
        End If
    End Sub

    Private Sub mnuHakkinda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHakkinda.Click
        MsgBox("keşşaf, küçük bir not alma programı." & vbCrLf & " " & vbCrLf & _
               "çift tıklayarak görünüp görünmeme durumunu değiştirebilirsiniz." & vbCrLf & " " & vbCrLf & _
               "stereomood'dan müzik dinlerken indireceğim şarkıların adını not almak için yapmıştım." & vbCrLf & " " & vbCrLf & _
               "siz ne için kullanırsanız kullanın." & vbCrLf & " " & vbCrLf & _
               "(keşşaf kelimesi ne anlama geliyor hiç bilmiyorum.)", _
               MsgBoxStyle.Information, _
               "keşşaf")
    End Sub

    Private Sub tmrShowHide_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowHide.Tick
        ' When this form is not the active form, it moves back to the strip on each tick.
        If Form.ActiveForm IsNot Me Then HideForm()
        ' Any position other than the exact shown one is reset to the hidden one, including Top =
        ' 100.
        If FormHidden() = -1 Then HideForm()
    End Sub

    Private Sub niNotifier_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles niNotifier.MouseClick

        Dim To_Click As System.Drawing.Point
        GetCursorPos(To_Click)
        ' Only the right button opens the menu at the cursor position.
        If e.Button = Windows.Forms.MouseButtons.Right Then Me.mnuRightClick.Show(To_Click)

    End Sub

End Class
