' Copies the game's UFO count and bullet limits from objGame into three up-down controls on load,
' and writes the values back only when OK is clicked, so closing the dialog any other way leaves
' the game settings as they were.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmSetup
	
	Private Sub frmSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        udNumOfUFOs.Value = objGame.NumberOfUFOs
        udUFOBullets.Value = objGame.MaxBulletsPerUFO
        udTankBullets.Value = objGame.MaxBulletsPerTank
		
	End Sub
	
	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		
        objGame.NumberOfUFOs = udNumOfUFOs.Value
        objGame.MaxBulletsPerUFO = udUFOBullets.Value
        objGame.MaxBulletsPerTank = udTankBullets.Value

	End Sub

	 
End Class
