<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub StartFillsSqlAndOpensMainWindowWithItsChildren()
        ' Runs on the program's thread, where the default Form1 is the instance Main started. SQL
        ' is checked as filled at startup.
        Ui(Sub()
               Dim f As Form1 = IndexViewer.My.MyProject.Forms.Form1 'as the other forms reach it
               Assert.StartsWith("SELECT DISTINCT TABLE_NAME", SQL(1))
               Assert.True(f.Visible)
               Assert.Same(f, child.MdiParent)
               Assert.Same(f, child2.MdiParent)
           End Sub)
    End Sub

End Class
