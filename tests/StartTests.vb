Public Class StartTests
    <Fact>
    Public Sub MainFormOpensOnAnEmptyDatabase()
        NewDatabase()
        OnUi(Sub()
                 Using f As New MainForm
                     f.Show()
                     Pump()
                     Assert.True(f.Visible)
                 End Using
             End Sub)
    End Sub
End Class
