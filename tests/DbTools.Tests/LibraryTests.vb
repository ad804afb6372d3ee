Imports System.IO
Imports System.Text

Public Class LibraryTests

    <Fact>
    Public Sub CryptDecryptsWhatItEncryptedWithTheSameKeyOnly()
        Dim secret As String = "Data Source=127.0.0.1;User ID=sa;Password=pass"
        ' The same key string is used to build a fresh Crypt for the round trip.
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
            ' The longer text goes first, so any tail of it would remain if the second write did
            ' not replace the whole file.
            DbTools.File.CreateText(fname, "a much longer old text that must not survive")
            DbTools.File.CreateText(fname, "select '表示'")
            Dim expected As Byte() = Encoding.GetEncoding("shift_jis").GetBytes("select '表示'")
            Assert.Equal(expected, IO.File.ReadAllBytes(fname))
        Finally
            IO.File.Delete(fname)
        End Try
    End Sub

    <Fact>
    Public Sub DataAccessStartsWithTheConnectionStringOfTheConfigFile()
        Dim config As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".config")
        ' The config file carries the connection string that DataAccess should pick up at start.
        IO.File.WriteAllText(config, "<configuration><connectionStrings><add name=""AppConnectionString"" connectionString=""Data Source=127.0.0.1;Initial Catalog=configured"" /></connectionStrings></configuration>")
        ' A program of its own, started with that .config file.
        Dim setup As New AppDomainSetup With {.ApplicationBase = Path.GetDirectoryName(GetType(LibraryTests).Assembly.Location), .ConfigurationFile = config}
        ' A new application domain uses that config file as its own; DoCallBack runs ReadCatalog
        ' inside it, and GetData carries the result back.
        Dim program As AppDomain = AppDomain.CreateDomain("program", Nothing, setup)
        Try
            program.DoCallBack(AddressOf ReadCatalog)
            Assert.Equal("configured", program.GetData("catalog"))
        Finally
            AppDomain.Unload(program)
            IO.File.Delete(config)
        End Try
    End Sub

    Private Shared Sub ReadCatalog()
        ' SetData stores the catalog in the new domain, where the caller reads it back with
        ' GetData.
        AppDomain.CurrentDomain.SetData("catalog", DbTools.DataAccess.InitialCatalog)
    End Sub

    <Fact>
    Public Sub SettingReadsBackWhatWasWrittenAndDefaultsOtherwise()
        ' A fresh key has no stored value, so Read returns the given default; writing twice checks
        ' that the second value replaces the first.
        Dim key As String = "k" & Guid.NewGuid().ToString("N")
        Assert.Equal("none", DbTools.Setting.Read("appSettings", key, "none"))
        DbTools.Setting.Write("appSettings", key, "1")
        DbTools.Setting.Write("appSettings", key, "2")
        Assert.Equal("2", DbTools.Setting.Read("appSettings", key, "none"))
    End Sub

End Class
