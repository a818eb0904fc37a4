''' <summary>
''' Pause and game over on the field, with the engine and the form joined as Main joins them.
''' </summary>
Public Class GameOverTests
    Inherits GameField

    Private Enters As Integer

    ''' <summary>Sets GameOver, which returns only once Enter is pressed while it waits.</summary>
    Private Sub EndTheGame(ByVal game As clsGameEngine)
        Using presser As New Timer With {.Interval = 50}
            AddHandler presser.Tick, Sub()
                                         Enters += 1
                                         Press(Keys.Enter)
                                     End Sub
            presser.Start()
            game.GameOver = True
        End Using
    End Sub

    <Fact>
    Public Sub EscapeTogglesThePause()
        Dim game As clsGameEngine = Play(1, 1, 1)
        Press(Keys.Escape)
        Assert.True(game.Paused)
        Assert.Equal("TANK vs UFO - GAME PAUSED (Press ESC to Resume)", Main.WinGameField.Text)
        Press(Keys.Escape)
        Assert.False(game.Paused)
        Assert.Equal("TANK vs UFO", Main.WinGameField.Text)
    End Sub

    <Fact>
    Public Sub EachGameOverWaitsForEnter()
        Dim game As clsGameEngine = Play(1, 1, 1)
        Press(Keys.Enter)
        Assert.False(game.GameOverConfirmed)

        EndTheGame(game)
        Assert.True(Enters > 0)
        Assert.True(game.GameOverConfirmed)

        ' The next game, on the same engine as Main keeps it.
        NewGame()
        Enters = 0
        EndTheGame(game)
        Assert.True(Enters > 0)
    End Sub

End Class
