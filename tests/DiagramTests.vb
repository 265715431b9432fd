Imports System.Reflection

Public Class DiagramTests
    '索引のある表 t1, t2, t4 と索引のない表 t3; t1 は2列の索引と主キー
    Private Const Schema As String = "DROP OWNED BY CURRENT_USER; " &
        "CREATE TABLE t1(a int PRIMARY KEY, b int, c int); CREATE INDEX t1_bc ON t1(b, c); " &
        "CREATE TABLE t2(x int PRIMARY KEY, y text); CREATE INDEX t2_y ON t2(y); " &
        "CREATE TABLE t3(z int); CREATE TABLE t4(k int PRIMARY KEY)"

    ''' <summary>
    ''' Rebuilds the schema, logs in with the login message answered, then reads the dictionary
    ''' through the menu, so each test starts from a fresh read.
    ''' </summary>
    Private Shared Sub ReadDictionary()
        Exec(Schema)
        LogIn(Pass).Dispose()
        MainWindow.MenuItem6.PerformClick()
    End Sub

    Private Shared Sub ClickTable(ByVal t As Integer)
        ' Adds the scroll position back so that Form2's subtraction lands 5 px inside table t's
        ' box. OnMouseClick is protected, so reflection raises the click that the form handles.
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, iLeft(t) + 5 + child.AutoScrollPosition.X, iTop(t) + 5 + child.AutoScrollPosition.Y, 0)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(child, {click})
    End Sub

    <Fact>
    Public Sub ReadsEveryIndexedTableAndIndexIntoTheOverallDiagram()
        Ui(Sub()
               ReadDictionary()
               Assert.Equal({"t1", "t2", "t4"}, tabName.Take(tCount))
               ' There are five indexes in all: three primary keys, counted in indexCount2, and
               ' two others, counted in indexCount3.
               Assert.Equal({"t1_bc", "t1_pkey", "t2_pkey", "t2_y", "t4_pkey"}, indName.Take(indexCount1))
               Assert.Equal({2, 1, 1, 1, 1}, indCol.Take(indexCount1))
               Assert.Equal({0, 1, 1, 0, 1}, indPkFlg.Take(indexCount1))
               Assert.Equal({3, 2}, {indexCount2, indexCount3})
               ' Index number 4 is t4_pkey.
               Assert.True(indexSize(4) > 0)
               ' Table number 2 is t4, because t3 has no index and is left out.
               Assert.Equal({"k"}, colName.Skip(iStart(2)).Take(iEnd(2) - iStart(2) + 1))
               Assert.True(child.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub ClickOnATableOpensItsDiagramJoiningEachIndexToItsColumns()
        Ui(Sub()
               ReadDictionary()
               ' This is clicked before the first table click, and the status text then counts
               ' that click as history number 1 of 1.
               MainWindow.MenuItem9.PerformClick()
               ClickTable(0)
               Assert.Equal("t1", SelectTableName)
               Assert.True(child2.Visible)
               Assert.Equal("t1 の表索引関連図  [t1] ", child2.Text)
               Assert.Contains("表示履歴No.1 最大履歴No.1", child2.StatusBarPanel2.Text)
               '2列の索引 t1_bc (番号0) と1列の主キー t1_pkey (番号1)
               Assert.Equal({"b", "c", "a"}, child2.indColName.Take(3))
               ' Index numbers follow the table's numbering from indStart: t1_bc is 0 and t1_pkey
               ' is 1.
               Assert.Equal({0, 0, 1}, child2.indColNo.Take(3))
           End Sub)
    End Sub

    <Fact>
    Public Sub HistoryStepsBackForwardResetsAndClears()
        Ui(Sub()
               ReadDictionary()
               MainWindow.MenuItem9.PerformClick()
               ' Table numbers 0 to 2 are t1, t2 and t4, which gives three history entries.
               For t = 0 To 2
                   ClickTable(t)
               Next
               MainWindow.MenuItem11.PerformClick()
               Assert.Equal("t2　の参照制約図  t1 -> [t2]  <- t4", child2.Text)
               ' The first step goes back to t1; the second step goes past the first entry and
               ' only sets the limit message.
               MainWindow.MenuItem11.PerformClick()
               MainWindow.MenuItem11.PerformClick()
               Assert.Equal(" これ以上図を後退する事はできません", child2.StatusBarPanel2.Text)
               Assert.Equal("t1", SelectTableName)
               MainWindow.MenuItem12.PerformClick()
               ' Steps forward to t2, then t4; the third step hits the end.
               MainWindow.MenuItem12.PerformClick()
               Assert.Equal("t4", SelectTableName)
               MainWindow.MenuItem12.PerformClick()
               Assert.Equal(" これ以上図を前進する事はできません", child2.StatusBarPanel2.Text)
               ' Keeps only the current diagram, leaving a single history entry.
               MainWindow.MenuItem10.PerformClick()
               Assert.Equal("t4　の参照制約図  [t4] ", child2.Text)
               Assert.Equal(1, MainWindow.GetMaxHist())
               MainWindow.MenuItem9.PerformClick()
               Assert.False(child2.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub ReadWarnsWhenNotLoggedInAndWhenTheUserOwnsNoIndex()
        Ui(Sub()
               Exec("DROP OWNED BY CURRENT_USER; CREATE TABLE t3(z int)")
               Using a As New Answers()
                   ' While logged out, reading only warns.
                   MainWindow.LogoutFromOracle()
                   MainWindow.MenuItem6.PerformClick()
                   Assert.Equal(" オラクルにログインしていません ", a.Texts.Last())
                   LogIn(Pass).Dispose()
                   MainWindow.MenuItem6.PerformClick()
                   Assert.Contains("は索引のあるを所有していません", a.Texts.Last())
               End Using
               ' With no indexed table, the overall diagram is not shown.
               Assert.False(child.Visible)
           End Sub)
    End Sub
End Class
