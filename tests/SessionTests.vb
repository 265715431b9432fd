Imports System.IO

Public Class SessionTests
    ''' <summary>
    ''' The tests expect the program's login file at this path in the working directory.
    ''' </summary>
    Private ReadOnly LoginFile As String = Path.Combine(Directory.GetCurrentDirectory(), "login.dat")

    <Fact>
    Public Sub DialogLogsInAndAsksFirstWhenLoggedIn()
        Ui(Sub()
               ' The Answers returned by LogIn catches exactly one box, the success message.
               Using a As Answers = LogIn(Pass)
                   Assert.Equal({"   オラクルにユーザ " & User & " でログインしました。  "}, a.Texts)
               End Using
               Assert.Equal(1, loginFlg)
               Assert.Equal(Source, CnString)
               Assert.EndsWith("ログイン・ユーザー : " & User, MainWindow.Text)
               Assert.Empty(Application.OpenForms.OfType(Of Form4))

               ' Logging in again while logged in asks first. Cancel answers that question, a
               ' second box reports the cancel, and no dialog opens.
               Using a As New Answers(DialogResult.Cancel)
                   MainWindow.MenuItem3.PerformClick()
                   Assert.Contains("中止", a.Texts(1))
               End Using
               Assert.Equal(1, loginFlg)
               Assert.Empty(Application.OpenForms.OfType(Of Form4))
           End Sub)
    End Sub

    <Fact>
    Public Sub DialogWithWrongPasswordSaysSoAndStaysOpen()
        Ui(Sub()
               ' A wrong password shows only the failure box and leaves the dialog open for
               ' Button2 to close.
               Using a As Answers = LogIn("wrong")
                   Assert.Equal({"Oracleにログオンできません。データを見直して下さい。"}, a.Texts)
               End Using
               Assert.Equal(0, loginFlg)
               Dim f4 As Form4 = Application.OpenForms.OfType(Of Form4).Single()
               f4.Button2.PerformClick()
               Assert.Empty(Application.OpenForms.OfType(Of Form4))
           End Sub)
    End Sub

    <Fact>
    Public Sub LogOutAsksThenSaysWhenNotLoggedIn()
        Ui(Sub()
               LogIn(Pass).Dispose()
               ' Replies in order: Cancel to the first logout question, OK to its notice, OK to
               ' the second question and its notice, then OK to the not-logged-in notice.
               Using a As New Answers(DialogResult.Cancel, DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.OK)
                   MainWindow.MenuItem4.PerformClick()
                   Assert.Equal(1, loginFlg)
                   MainWindow.MenuItem4.PerformClick()
                   Assert.Equal(0, loginFlg)
                   MainWindow.MenuItem4.PerformClick()
                   Assert.Equal(5, a.Texts.Count)
                   Assert.Contains("キャンセル", a.Texts(1))
                   Assert.Contains("ログアウトしました", a.Texts(3))
                   Assert.Contains("ログインしていません", a.Texts(4))
               End Using
           End Sub)
    End Sub

    <Fact>
    Public Sub SessionStateNamesUserAndDataSource()
        Ui(Sub()
               LogIn(Pass).Dispose()
               Using a As New Answers()
                   MainWindow.MenuItem5.PerformClick()
                   MainWindow.LogoutFromOracle()
                   ' The two boxes from logging out come in between, so the second state box is
                   ' text 3.
                   MainWindow.MenuItem5.PerformClick()
                   Assert.Contains("ユーザ名 : " & User & " ,  接続文字列 : " & Source, a.Texts(0))
                   Assert.Contains("ログインしていません", a.Texts(3))
               End Using
           End Sub)
    End Sub

    <Fact>
    Public Sub LoginFileIsWrittenAndLogsIn()
        Ui(Sub()
               ' The file is deleted first, so the first write creates it and the second finds it
               ' already there.
               File.Delete(LoginFile)
               LogIn(Pass).Dispose()
               Using a As New Answers()
                   MainWindow.MenuItem14.PerformClick()
                   MainWindow.MenuItem14.PerformClick()
                   Assert.Contains("存在します", a.Texts(1))
               End Using
               Dim lines() As String = File.ReadAllLines(LoginFile)
               ' The lines are user, password and data source, and the password line must not hold
               ' the plain password.
               Assert.Equal({User, Source}, {lines(0), lines(2)})
               Assert.DoesNotContain(Pass, lines(1))

               ' Logs out without any box and clears the title, so the checks below show the file
               ' login retitling the window.
               oleCn.Close()
               loginFlg = 0
               MainWindow.Text = ""
               Using a As New Answers()
                   MainWindow.MenuItem13.PerformClick()
                   Assert.Equal({"   オラクルにユーザ " & User & " でログインしました。  "}, a.Texts)
               End Using
               Assert.Equal(1, loginFlg)
               Assert.EndsWith("ログイン・ユーザー : " & User, MainWindow.Text)
               Assert.False(MainWindow.Panel1.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub LoginFileBranches_MissingFileBadLoginAndWritingWhenLoggedOut()
        Ui(Sub()
               ' Starts logged out with no file: reading reports the file missing and writing is
               ' refused.
               If loginFlg = 1 Then oleCn.Close() : loginFlg = 0
               File.Delete(LoginFile)
               Using a As New Answers()
                   MainWindow.MenuItem13.PerformClick()
                   MainWindow.MenuItem14.PerformClick()
                   Assert.Contains("ログイン用のファイルが存在しません", a.Texts(0))
                   Assert.Contains("ログインしていないのでファイルを作成できません", a.Texts(1))
                   Assert.False(File.Exists(LoginFile))

                   ' A file with a wrong password fails with the same message as the dialog.
                   File.WriteAllLines(LoginFile, {User, "wrong", Source})
                   MainWindow.MenuItem13.PerformClick()
                   Assert.Equal("Oracleにログオンできません。データを見直して下さい。", a.Texts(2))
               End Using
               Assert.Equal(0, loginFlg)
               ' The file is removed so that no later test finds it.
               File.Delete(LoginFile)
           End Sub)
    End Sub

    <Fact>
    Public Sub ExitAnsweredNoKeepsTheProgramOpen()
        Ui(Sub()
               ' The menu exit and closing the window each ask. Answering No to both keeps the
               ' window open and undisposed.
               Using a As New Answers(DialogResult.No, DialogResult.No)
                   MainWindow.MenuItem1.PerformClick()
                   MainWindow.Close()
                   Assert.Contains("終了します。よろしいですか？", a.Texts(0))
                   Assert.Contains("終了します。よろしいですか？", a.Texts(1))
               End Using
               Assert.True(MainWindow.Visible)
               Assert.False(MainWindow.IsDisposed)
           End Sub)
    End Sub
End Class
