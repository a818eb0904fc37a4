' Hosts the game's drawing surface and turns window events and keystrokes into changes on the
' shared objGame object. Losing focus pauses the game, regaining focus repaints it, and painting
' redraws it only while play goes on. Keys set the tank's horizontal velocity, fire, toggle the
' pause and confirm the end of a game.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Public Class frmGameField
	
	''' <summary>
	''' Marks the game over whenever the window closes, not only when play ends. The close itself is
	''' cancelled: the frame that was running goes on drawing on the window, and Main's loop ends on
	''' GameOver right after it and disposes the form.
	''' </summary>
	Private Sub frmGameField_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		
		objGame.GameOver = True
		e.Cancel = True
		
	End Sub
	
	Private Sub frmGameField_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		
		' Invalidate queues a repaint of the background and DoEvents lets it run, so the game
		' drawn by Redraw is not painted over afterwards.
		picGameField.Invalidate()
		Application.DoEvents()
		objGame.Redraw()
		
	End Sub
	
	Private Sub frmGameField_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
		
		' Activating the window again does not clear this flag, so play resumes only when Esc is
		' pressed, as the title says.
		objGame.Paused = True
		Me.Text = "TANK vs UFO - GAME PAUSED (Press ESC to Resume)"
		
	End Sub
	
	
	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' A paint can arrive before objGame exists; once the game is over, nothing more is drawn
        ' here.
        If objGame Is Nothing = False Then
            If objGame.GameOver = False Then
                objGame.Redraw()
            End If
        End If
		
	End Sub
	
	Private Sub frmGameField_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If e.KeyCode = System.Windows.Forms.Keys.Space Then
			objGame.TankShoot()

        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            ' Down stops the tank, while Left and Right give it a speed of 3 in that direction.
            objGame.objTank.Velocity.X = 0

        ElseIf e.KeyCode = System.Windows.Forms.Keys.Left Then
            objGame.objTank.Velocity.X = -3

        ElseIf e.KeyCode = System.Windows.Forms.Keys.Right Then
            objGame.objTank.Velocity.X = 3

        ElseIf e.KeyCode = System.Windows.Forms.Keys.Escape Then
            objGame.Paused = Not objGame.Paused
            If objGame.Paused = True Then
                Me.Text = "TANK vs UFO - GAME PAUSED (Press ESC to Resume)"
            Else
                Me.Text = "TANK vs UFO"
            End If

        ElseIf e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Enter is ignored during play; it only acknowledges a finished game.
            If objGame.GameOver = True Then

                objGame.GameOverConfirmed = True

            End If
        End If

	End Sub
	
	Private Sub frmGameField_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated
		
		' The path is written with backslashes and then switched to the platform's separator.
		picGameField.BackgroundImage = System.Drawing.Image.FromFile((System.Windows.Forms.Application.StartupPath & "\Images\background.bmp").Replace("\"c, System.IO.Path.DirectorySeparatorChar))
		
	End Sub
End Class
