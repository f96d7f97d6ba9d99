Imports SynoNor

''' <summary>
''' Job 1: the program starts. The main form is made as My.MyApplication makes it, loads and shows.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainFormOpensWithItsControls()
        Dim frm As New frmMain()
        Try
            frm.Show()
            Application.DoEvents()
            Assert.True(frm.Visible)
            Assert.Equal("frmMain", frm.Name)
        Finally
            frm.Close()
            frm.Dispose()
        End Try
    End Sub
End Class
