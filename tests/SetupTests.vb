''' <summary>
''' Checks that frmSetup shows the engine's current counts, writes edited counts back to
''' Main.objGame on cmdOK and leaves them as they were on Button2. A new engine shows 1, 3 and 3.
''' The second form opening with 4 shows that OK's values were kept.
''' </summary>
Public Class SetupTests

    <Fact>
    Public Sub OkWritesTheValuesBackAndCancelLeavesThem()
        Main.objGame = New clsGameEngine

        Dim setup As New frmSetup
        setup.Show()
        Assert.Equal(1D, setup.udNumOfUFOs.Value)
        Assert.Equal(3D, setup.udUFOBullets.Value)
        Assert.Equal(3D, setup.udTankBullets.Value)
        setup.udNumOfUFOs.Value = 4
        setup.udUFOBullets.Value = 0
        setup.udTankBullets.Value = 5
        setup.cmdOK.PerformClick()
        setup.Dispose()
        Assert.Equal(4, Main.objGame.NumberOfUFOs)
        Assert.Equal(0, Main.objGame.MaxBulletsPerUFO)
        Assert.Equal(5, Main.objGame.MaxBulletsPerTank)

        setup = New frmSetup
        setup.Show()
        Assert.Equal(4D, setup.udNumOfUFOs.Value)
        setup.udNumOfUFOs.Value = 2
        setup.udTankBullets.Value = 1
        setup.Button2.PerformClick()
        setup.Dispose()
        Assert.Equal(4, Main.objGame.NumberOfUFOs)
        Assert.Equal(5, Main.objGame.MaxBulletsPerTank)
    End Sub

End Class
