''' <summary>
''' The rules of jobs 4 to 6, each through the engine's steps in the order Render calls them.
''' </summary>
Public Class RulesTests
    Inherits GameField

    <Fact>
    Public Sub AMissileTakesTheFirstFreeSlotAndNoneWhenAllAreInFlight()
        ' Slot 0 is put in flight by hand, so TankShoot must pass over it and take slot 1.
        Dim game As clsGameEngine = Play(1, 1, 3)
        Dim missiles() As clsBullet = game.objTank.Bullets
        missiles(0).OffScreen = False

        game.TankShoot()
        Assert.False(missiles(1).OffScreen)
        Assert.True(missiles(2).OffScreen)
        ' The missile starts 22 pixels above the tank's top and moves 5 pixels up per step.
        Assert.Equal(game.objTank.Location.Y - 22, missiles(1).Location.Y)
        Assert.Equal(-5, missiles(1).Velocity.Y)

        game.TankShoot()
        Assert.False(missiles(2).OffScreen)
        ' All three slots are now in flight; after the tank moves, one more shot must leave every
        ' missile where it was.
        Dim before() As Point = missiles.Select(Function(missile) missile.Location).ToArray()
        game.objTank.Location.X = 100
        game.TankShoot()
        Assert.Equal(before, missiles.Select(Function(missile) missile.Location).ToArray())
    End Sub

    <Fact>
    Public Sub AMissileOnASaucerScoresOnceAndTheSaucerFalls()
        Dim game As clsGameEngine = Play(1, 1, 2)
        Dim ufo As clsUFO = game.objUFO(0)

        ' PutOn centres the missile on the saucer with no vertical speed, so MoveBullets finds the
        ' overlap in place.
        PutOn(game.objTank.Bullets(0), ufo)
        game.MoveBullets()
        Assert.Equal(1, game.objTank.Score)
        Assert.True(ufo.Crashing)
        Assert.True(game.objTank.Bullets(0).OffScreen)

        ' The saucer is already crashing, so the score stays at 1 but this missile is still
        ' removed.
        PutOn(game.objTank.Bullets(1), ufo)
        game.MoveBullets()
        Assert.Equal(1, game.objTank.Score)
        Assert.True(game.objTank.Bullets(1).OffScreen)
    End Sub

    <Fact>
    Public Sub ACrashedSaucerComesBackAtASideWithItsFlagsCleared()
        Dim game As clsGameEngine = Play(1, 1, 1)
        Dim ufo As clsUFO = game.objUFO(0)
        ufo.IsHit = True
        ufo.Crashing = True
        ' After CheckCollision the saucer must be at X 0 moving right at 3, or at X 494 (544 - 50)
        ' moving left at 3. Its Y must fall from 0 to 232, which is half of 464.
        ufo.Location = New Point(200, 380)
        ufo.Crashed = True

        game.CheckCollision()
        ' The side is chosen at random, so the test checks whichever side it got.
        If ufo.Location.X = 0 Then
            Assert.Equal(3, ufo.Velocity.X)
        Else
            Assert.Equal(544 - 50, ufo.Location.X)
            Assert.Equal(-3, ufo.Velocity.X)
        End If
        Assert.InRange(ufo.Location.Y, 0, 232)
        Assert.False(ufo.IsHit Or ufo.Crashing Or ufo.Crashed Or ufo.OffScreen)
    End Sub

    <Fact>
    Public Sub ABombOnTheTankScoresForTheSaucersAndPutsTheTankBack()
        Dim game As clsGameEngine = Play(2, 1, 1)
        game.objTank.Location.X = 100
        game.objTank.Velocity.X = 3
        ' The bomb belongs to the second saucer, yet the point is expected on objUFO(0) while
        ' objUFO(1) stays at 0.
        Dim bomb As clsBullet = game.objUFO(1).Bullets(0)
        PutOn(bomb, game.objTank)

        ' MoveBullets only removes the bomb. The tank is put back at 247, 412 with no speed by
        ' CheckCollision.
        game.MoveBullets()
        Assert.True(bomb.OffScreen)
        game.CheckCollision()
        Assert.Equal(1, game.objUFO(0).Score)
        Assert.Equal(0, game.objUFO(1).Score)
        Assert.Equal(0, game.objTank.Score)
        Assert.Equal(New Point((544 - 50) \ 2, 464 - 50 - 2), game.objTank.Location)
        Assert.Equal(0, game.objTank.Velocity.X)
        Assert.False(game.objTank.IsHit)
    End Sub

    <Fact>
    Public Sub AMissileMeetingABombRemovesBoth()
        Dim game As clsGameEngine = Play(1, 1, 1)
        Dim missile As clsBullet = game.objTank.Bullets(0)
        Dim bomb As clsBullet = game.objUFO(0).Bullets(0)
        PutOn(bomb, game.objTank)
        ' Raising the bomb 150 pixels keeps it off the tank, so only the missile placed on it can
        ' meet it.
        bomb.Location.Y -= 150
        PutOn(missile, bomb)

        game.MoveBullets()
        Assert.True(missile.OffScreen)
        Assert.True(bomb.OffScreen)
        Assert.Equal(0, game.objTank.Score)
        Assert.False(game.objTank.IsHit)
    End Sub

    <Fact>
    Public Sub ASaucerPastASideWallTurnsBack()
        Dim game As clsGameEngine = Play(1, 0, 1)
        Dim ufo As clsUFO = game.objUFO(0)
        ' X 495 is one past 494, the last X where the saucer fits inside the 544 width.
        ufo.Location.X = 544 - 50 + 1
        ufo.Velocity.X = 3

        ' A saucer turns at random 1 frame in 20, which can delay the turn at the wall by a frame.
        For frame As Integer = 1 To 5
            game.MoveUFO()
            If ufo.Velocity.X < 0 Then Exit For
        Next
        Assert.Equal(-3, ufo.Velocity.X)
    End Sub

End Class
