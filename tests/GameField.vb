<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens a game field the way Main does after PLAY, and frees it after each test.
''' </summary>
Public MustInherit Class GameField
    Implements IDisposable

    Protected Function Play(ByVal ufos As Integer, ByVal ufoBullets As Integer, ByVal tankBullets As Integer) As clsGameEngine
        clsGameEngine.ScreenHeight = 464
        clsGameEngine.ScreenWidth = 544
        Main.objGame = New clsGameEngine
        Main.objGame.NumberOfUFOs = ufos
        Main.objGame.MaxBulletsPerUFO = ufoBullets
        Main.objGame.MaxBulletsPerTank = tankBullets
        NewGame()
        Return Main.objGame
    End Function

    ''' <summary>A new field for the same engine, as each PLAY gets.</summary>
    Protected Shared Sub NewGame()
        If Main.WinGameField IsNot Nothing Then Main.WinGameField.Dispose()
        Main.WinGameField = New frmGameField
        Application.DoEvents()
        clsGameEngine.BackgroundImage = CType(Main.WinGameField.picGameField.Image.Clone, Image)
        Main.objGame.CreateGameField(Main.WinGameField.picGameField.Handle)
        Main.WinGameField.Show()
    End Sub

    ''' <summary>Places a bullet in flight, standing still, over the centre of a sprite.</summary>
    Protected Shared Sub PutOn(ByVal bullet As clsBullet, ByVal target As clsSprite)
        bullet.OffScreen = False
        bullet.Velocity.Y = 0
        bullet.Location = New Point(target.Location.X + target.CenterX - bullet.CenterX, target.Location.Y + target.CenterY - bullet.CenterY)
    End Sub

    ''' <summary>Raises the field's KeyDown as a key press on the window does.</summary>
    Protected Shared Sub Press(ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main.WinGameField, New Object() {New KeyEventArgs(key)})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Main.WinGameField IsNot Nothing Then Main.WinGameField.Dispose()
        Main.WinGameField = Nothing
    End Sub

End Class
