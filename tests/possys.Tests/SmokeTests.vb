''' <summary>
''' Passes only when the main form F_ANA is an MDI container.
''' </summary>
Public Class SmokeTests
    <Fact>
    Public Sub Ana_is_the_mdi_main_window()
        Assert.True(genel.F_ANA.IsMdiContainer)
    End Sub
End Class
