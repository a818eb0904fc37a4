Option Strict On

Module Main
    Public WinGameField As frmGameField

    Public objGame As clsGameEngine

    Public Sub main()

        Dim blnFirstTime As Boolean            'Passes along whether its the first time playing or not'

        blnFirstTime = True
        objGame = New clsGameEngine

        '// get a splash form and have it centered
        Dim sForm As frmSplash
        sForm = New frmSplash()

        '//Play the intro music'

        clsGameEngine.ScreenHeight = 464
        clsGameEngine.ScreenWidth = 544

        objGame.FileName = Application.StartupPath & "\Sounds\intro.mid"
        objGame.MMOpen()
        objGame.MMPlay(Nothing)
        objGame.Volume = 800

#Region " Splash Form Code "


        ' PLAY returns OK and starts a game; QUIT or closing the window ends the program. SETUP
        ' does not close the menu.
        Do While sForm.ShowDialog() = DialogResult.OK


            ' --- Initialize game field
            WinGameField = New frmGameField

            '// Make sure that field is initialized
            Application.DoEvents()
            '//Global buffer image (for clearing out each frame)'
            clsGameEngine.BackgroundImage = CType(WinGameField.picGameField.Image.Clone, System.Drawing.Image)
            objGame.CreateGameField(WinGameField.picGameField.Handle)

            WinGameField.Show()
            '//This loop plays the game and keeps it going until certain conditions are met.'

            Do Until objGame.GameOver
                If Not objGame.Paused Then
                    ' On the first unpaused frame the intro is stopped, so the check below loads
                    ' the background track.
                    If blnFirstTime Then
                        blnFirstTime = False
                        objGame.MMStop()
                        objGame.MMClose()
                    End If

                    'Restart the background music when it stops playing.'

                    If objGame.IsPlaying = False Then
                        blnFirstTime = False
                        objGame.MMClose()
                        objGame.FileName = Application.StartupPath & "\Sounds\background.mid"
                        objGame.MMOpen()
                        objGame.Volume = 900
                        objGame.MMPlay(Nothing)
                    End If
                    '// Do our rendering here
                    objGame.Render()

                    ' //Update the score boards'
                    WinGameField.lblUFOScore.Text = CStr(objGame.objUFO(0).Score)
                    WinGameField.lblTANKScore.Text = CStr(objGame.objTank.Score)

                    ' The UFO is checked first, so it wins if both reach 21 in the same frame.
                    If objGame.objUFO(0).Score = 21 Then
                        objGame.TankWins = False
                        objGame.GameOver = True
                    ElseIf objGame.objTank.Score = 21 Then
                        objGame.TankWins = True
                        objGame.GameOver = True
                    End If
                End If
                ' This runs even while paused, so input, including unpausing, is still handled.
                Application.DoEvents()
            Loop
            '// Make sure we turn off sound if it goes off for some reason'
            If blnFirstTime = False Then
                objGame.MMStop()
                objGame.MMClose()
                ' Resetting the flag makes the next game stop the menu music on its first frame,
                ' and lets the block below start it now.
                blnFirstTime = True
            End If
            If blnFirstTime = True Then
                'Play the menu music.... which is the intro.'
                If objGame.IsPlaying = False Then

                    objGame.MMClose()
                    objGame.FileName = Application.StartupPath & "\Sounds\intro.mid"
                    objGame.Volume = 800
                    objGame.MMOpen()
                    objGame.MMPlay(Nothing)
                End If
            End If

            ' Each game gets a new field form, so this one is freed before the menu shows again.
            WinGameField.Dispose()
            ' Mono keeps the last result when the menu is closed with its window button, and PLAY's
            ' OK would start another game.
            sForm.DialogResult = DialogResult.None
        Loop

        ' Music still playing when the menu is left is stopped here.
        If objGame.IsPlaying Then
            objGame.MMStop()
            objGame.MMClose()
        End If
        objGame = Nothing
        sForm.Dispose()


#End Region

    End Sub

End Module
