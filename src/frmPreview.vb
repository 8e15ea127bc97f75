''' <summary>
''' A read-only popup that shows a message, opens clicked web links in Internet Explorer, and
''' animates its own entrance. Keystrokes in the message box are swallowed, so the text can be read
''' and its links clicked but not edited. On every MoveTimer tick, opacity rises by a step taken
''' from frmMain. Depending on frmMain's appearance setting, the form also slides by giPopUpSpeed
''' along frmMain's shared start point until it reaches or passes the end point, then snaps to it
''' and stops the timer. Closing the form also stops the timer.
''' </summary>
Public Class frmPreview
  ''' <summary>
  ''' Holds the browser process started by the latest link click, so its handle can be released
  ''' before the next click.
  ''' </summary>
  Public piExplore As New System.Diagnostics.Process

  Private Sub rtbMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbMessage.KeyDown
    e.Handled = True
  End Sub

  Private Sub rtbMessage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtbMessage.KeyPress
    ' We don't want the user to add text, just read the content of the rtbMessage window.
    e.Handled = True
  End Sub
  Private Sub rtbMessage_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbMessage.LinkClicked

    Dim linkUri As Uri = Nothing
    If Not Uri.TryCreate(e.LinkText, UriKind.Absolute, linkUri) Then
      If Not Uri.TryCreate(Uri.UriSchemeHttp & Uri.SchemeDelimiter & e.LinkText, UriKind.Absolute, linkUri) Then
        Return
      End If
    End If

    ' Only http and https links are opened; schemes such as file or mailto are dropped.
    If linkUri.Scheme <> Uri.UriSchemeHttp AndAlso linkUri.Scheme <> Uri.UriSchemeHttps Then
      Return
    End If

    ' The handle of the browser started by an earlier click is released first.
    If piExplore IsNot Nothing Then piExplore.Dispose()
    ' Quoting the URI keeps it a single command-line argument even if it contains spaces.
    piExplore = Process.Start("iexplore.exe", """" & linkUri.AbsoluteUri & """")

  End Sub

  Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
    Me.Close()
  End Sub

  Private Sub frmPreview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    MoveTimer.Enabled = False
  End Sub

  Private Sub MoveTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveTimer.Tick
    ' Opacity grows on every tick whatever the style; Windows Forms caps the property at 1.
    Me.Opacity += Convert.ToDouble(frmMain.gdecTransPercentagePerMove)
    '
    ' See which PopUp screen style was selected
    '
    Select Case frmMain.gMessageSettings.Appearance
      Case "Slide from Left"
        If Me.Location.X < frmMain.gptFormEndPosition.X Then
          ' Continue moving
          frmMain.gptFormStartPosition.X += frmMain.giPopUpSpeed
          Location = frmMain.gptFormStartPosition
        Else
          ' End move
          Me.MoveTimer.Enabled = False
          ' Snapping corrects the overshoot, and opacity is forced to full in case the fade had
          ' not finished.
          Me.Location = frmMain.gptFormEndPosition
          Me.Opacity = 1
        End If
      Case "Slide from Right"
        If Me.Location.X > frmMain.gptFormEndPosition.X Then
          ' Continue moving
          frmMain.gptFormStartPosition.X -= frmMain.giPopUpSpeed
          Me.Location = frmMain.gptFormStartPosition
        Else
          ' End move
          Me.MoveTimer.Enabled = False
          Me.Location = frmMain.gptFormEndPosition
          Me.Opacity = 1
        End If
      Case "Slide from Top"
        If Me.Location.Y < frmMain.gptFormEndPosition.Y Then
          ' Continue moving
          frmMain.gptFormStartPosition.Y += frmMain.giPopUpSpeed
          Me.Location = frmMain.gptFormStartPosition
        Else
          ' End move
          Me.MoveTimer.Enabled = False
          Me.Location = frmMain.gptFormEndPosition
          Me.Opacity = 1
        End If
      Case "Slide from Bottom"
        If Me.Location.Y > frmMain.gptFormEndPosition.Y Then
          ' Continue moving
          frmMain.gptFormStartPosition.Y -= frmMain.giPopUpSpeed
          Me.Location = frmMain.gptFormStartPosition
        Else
          ' End move
          Me.MoveTimer.Enabled = False
          Me.Location = frmMain.gptFormEndPosition
          Me.Opacity = 1
        End If
      Case "Fade In"
        ' Fade In never slides; it stops once the capped opacity reaches exactly 1.
        If Me.Opacity = 1 Then
          Me.MoveTimer.Enabled = False
          Me.Location = frmMain.gptFormEndPosition
        End If
    End Select


  End Sub

End Class
