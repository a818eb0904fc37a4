''' <summary>
''' Checks that Play builds a field with the counts it is given and that every sprite has loaded its
''' pictures, and that a missing picture file does not stop play. Picture reads each sprite's
''' private bitmap field through reflection. The second test hides the tank image and uses a timer
''' to close any form other than the field.
''' </summary>
Public Class PlayTests
    Inherits GameField

    ''' <summary>
    ''' Reads a non-public instance field by name; with a misspelt name GetField returns Nothing and
    ''' GetValue then throws.
    ''' </summary>
    Private Shared Function Picture(ByVal sprite As Object, ByVal name As String) As Object
        Return sprite.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(sprite)
    End Function

    <Fact>
    Public Sub PlayOpensTheFieldWithTheSetNumbers()
        Dim game As clsGameEngine = Play(3, 2, 4)

        Assert.Equal(3, game.objUFO.Length)
        For Each ufo As clsUFO In game.objUFO
            Assert.NotNull(Picture(ufo, "bmpNormal"))
            Assert.NotNull(Picture(ufo, "bmpCrashing"))
            Assert.Equal(2, ufo.Bullets.Length)
            For Each bomb As clsBullet In ufo.Bullets
                Assert.True(bomb.OffScreen)
                Assert.NotNull(Picture(bomb, "bmpBullet"))
            Next
        Next
        ' With the field size set in Play, (544 - 50) \ 2 gives 247 across and 464 - 50 - 2 gives
        ' 412 down.
        Assert.Equal(New Point((544 - 50) \ 2, 464 - 50 - 2), game.objTank.Location)
        Assert.NotNull(Picture(game.objTank, "bmpTank"))
        Assert.Equal(4, game.objTank.Bullets.Length)
        For Each missile As clsBullet In game.objTank.Bullets
            Assert.NotNull(Picture(missile, "bmpBullet"))
        Next
        For Each message As clsGameMessages In game.objGameMessages
            Assert.NotNull(Picture(message, "bmpMessage"))
        Next
    End Sub

    <Fact>
    Public Sub AMissingPictureIsReportedAndThePlayGoesOn()
        Dim path As String = IO.Path.Combine(Application.StartupPath, "Images", "tank.bmp")
        Dim caption As String = Nothing
        ' Every 50 ms it closes each open form except the game field and keeps the last caption;
        ' if no other form opens, caption stays Nothing and the assert below fails.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each shown As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If TypeOf shown Is frmGameField Then Continue For
                                        caption = shown.Text
                                        shown.Close()
                                    Next
                                End Sub
        ' The Finally renames the file back even when an assert fails, so later tests still find
        ' it.
        IO.File.Move(path, path & ".hidden")
        Try
            closer.Start()
            Dim game As clsGameEngine = Play(1, 1, 1)
            closer.Stop()
            Assert.Equal("TANK vs UFO", caption)
            ' Both must run without throwing while the tank's picture is missing.
            game.Render()
            game.Redraw()
        Finally
            closer.Dispose()
            IO.File.Move(path & ".hidden", path)
        End Try
    End Sub

End Class
