''' <summary>
''' Logs in by building a provider connection string from the three text boxes and opening the
''' shared connection. Only Open is guarded; a failure shows a message and keeps the dialog open.
''' </summary>
Public Class Form4

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		oleCn.ConnectionString = "Provider=OraOLEDB.Oracle.1;Persist Security Info=False;User ID=" & TextBox1.Text & ";Password=" & TextBox2.Text & ";Data Source=" & TextBox3.Text & ";ChunkSize=5000"
		On Error GoTo L0
		oleCn.Open()
		On Error GoTo 0
		MsgBox("   オラクルにユーザ " & TextBox1.Text & " でログインしました。  ", MsgBoxStyle.OkOnly, "　ログイン")
		UserName = TextBox1.Text
		Password = TextBox2.Text
		CnString = TextBox3.Text
		loginFlg = 1
		' Zeroing the counts drops any earlier read, so the diagrams show no tables until the
		' dictionary is read again.
		tCount = 0
		cCount = 0
		Close()
		Form1.SetTitle(Title & "          ログイン・ユーザー : " & UserName)
		Exit Sub
L0:
		MessageBox.Show("Oracleにログオンできません。データを見直して下さい。", "ログオン不可")
	End Sub

	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		Close()
	End Sub

End Class
