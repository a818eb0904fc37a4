''' <summary>
''' The program as a player runs it, through Main.main: a timer plays the player's part.
''' </summary>
Public Class MainTests
    Inherits GameField

    <Fact>
    Public Sub TheMenuPlaysAGameAndClosingItEndsTheProgram()
        Dim music As New clsSound
        Dim introPlayed As New List(Of Boolean)
        Dim stage As Integer = 0
        Using player As New Timer With {.Interval = 100}
            AddHandler player.Tick,
                Sub()
                    Dim menu As frmSplash = Application.OpenForms.OfType(Of frmSplash)().FirstOrDefault(Function(form) form.Visible)
                    If stage = 0 AndAlso menu IsNot Nothing Then
                        introPlayed.Add(music.IsPlaying)
                        menu.cmdPlay.PerformClick()
                        stage = 1
                    ElseIf stage = 1 AndAlso Main.WinGameField IsNot Nothing AndAlso Main.WinGameField.Visible Then
                        ' The window's close button, from the message queue as a click comes.
                        Main.WinGameField.BeginInvoke(New MethodInvoker(AddressOf Main.WinGameField.Close))
                        stage = 2
                    ElseIf stage = 2 AndAlso Main.objGame.GameOver Then
                        Press(Keys.Enter)
                        stage = 3
                    ElseIf stage = 3 AndAlso menu IsNot Nothing Then
                        introPlayed.Add(music.IsPlaying)
                        menu.Close()
                        stage = 4
                    ElseIf stage >= 4 Then
                        ' Main went on after the menu closed: end the game it started, then quit.
                        stage = 5
                        If menu IsNot Nothing Then
                            menu.cmdExit.PerformClick()
                        Else
                            Main.objGame.GameOverConfirmed = True
                            Main.objGame.GameOver = True
                        End If
                    End If
                End Sub
            player.Start()
            Main.main()
        End Using

        Assert.Equal(4, stage)
        Assert.Equal({True, True}, introPlayed)
        Assert.False(music.IsPlaying)
        Assert.Null(Main.objGame)
    End Sub

End Class
