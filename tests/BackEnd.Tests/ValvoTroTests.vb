Imports ValvoTro
Imports Xunit

Public Class ValvoTroTests

    <Fact>
    Public Sub Counter_ShowsEachDigitInItsBox()
        Using objCounter As New Counter()
            objCounter.Value = 4305
            Assert.Equal("5", objCounter.Controls.Find("lbl9", True)(0).Text)
            Assert.Equal("4", objCounter.Controls.Find("lbl6", True)(0).Text)
            Assert.Equal("", objCounter.Controls.Find("lbl5", True)(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AnalogicBar_ShowsPercentAndLowColour()
        Using objBar As New AnalogicBar()
            objBar.BarColorLow = Color.Red
            objBar.MaxValue = 150
            objBar.Value = 30
            Assert.Equal("20%", objBar.Controls.Find("lblValue", True)(0).Text)
            Dim pnlLevel As Control = objBar.Controls.Find("pnlLevel", True)(0)
            Assert.Equal(Color.Red, pnlLevel.BackColor)
            Assert.Equal(objBar.Controls.Find("pnlBack", True)(0).Width \ 5, pnlLevel.Width)
        End Using
    End Sub

    <Fact>
    Public Sub AnalogicBar_Resized_WidensItsBarAndKeepsItsLabelAtTheRight()
        Using objBar As New AnalogicBar()
            objBar.Width = 455
            Assert.Equal(400, objBar.Controls.Find("pnlBack", True)(0).Width)
            Dim lblValue As Control = objBar.Controls.Find("lblValue", True)(0)
            Assert.Equal(455 - lblValue.Width - 4, lblValue.Left)
        End Using
    End Sub
End Class
