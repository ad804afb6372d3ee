Imports System.IO
Imports System.Text

Public Class LibraryTests

    <Fact>
    Public Sub CryptDecryptsWhatItEncryptedWithTheSameKeyOnly()
        Dim secret As String = "Data Source=127.0.0.1;User ID=sa;Password=pass"
        Dim encrypted As String = New DbTools.Crypt("key").EncryptData(secret)
        Assert.NotEqual(secret, encrypted)
        Assert.Equal(secret, New DbTools.Crypt("key").DecryptData(encrypted))
        ' A wrong key fails the padding check, which DecryptData turns into an empty string.
        Assert.NotEqual(secret, New DbTools.Crypt("other").DecryptData(encrypted))
    End Sub

    <Fact>
    Public Sub CreateTextWritesShiftJisAndReplacesAnOldFile()
        Dim fname As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".sql")
        Try
            DbTools.File.CreateText(fname, "a much longer old text that must not survive")
            DbTools.File.CreateText(fname, "select '表示'")
            Dim expected As Byte() = Encoding.GetEncoding("shift_jis").GetBytes("select '表示'")
            Assert.Equal(expected, IO.File.ReadAllBytes(fname))
        Finally
            IO.File.Delete(fname)
        End Try
    End Sub

    <Fact>
    Public Sub SettingReadsBackWhatWasWrittenAndDefaultsOtherwise()
        Dim key As String = "k" & Guid.NewGuid().ToString("N")
        Assert.Equal("none", DbTools.Setting.Read("appSettings", key, "none"))
        DbTools.Setting.Write("appSettings", key, "1")
        DbTools.Setting.Write("appSettings", key, "2")
        Assert.Equal("2", DbTools.Setting.Read("appSettings", key, "none"))
    End Sub

End Class
