Imports System.IO
Imports System.Reflection

''' <summary>
''' Each test is a new start of the program, in a folder of its own where Config.xml is written: the
''' settings are read again, and only that test's MainForm follows the connection's state.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Private ReadOnly _oldDir As String = Environment.CurrentDirectory

    Protected Sub New()
        Directory.CreateDirectory(_dir)
        Environment.CurrentDirectory = _dir
        Variable.SqlTextFont = Nothing
        GetType(SettingConnectForm).GetField("_isInit", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, False)
        GetType(DbTools.DataAccess).GetField("ConnectionStateChangeEvent", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Close()
        Next
        Environment.CurrentDirectory = _oldDir
        Directory.Delete(_dir, True)
    End Sub

    Protected Shared Function ShowMain() As MainForm
        Dim f As New MainForm
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Raises a control's Validated event, as leaving the field does.</summary>
    Protected Shared Sub Leave(ByVal c As Control)
        GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Protected Shared Sub Key(ByVal c As Control, ByVal keyData As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(keyData)})
    End Sub

End Class
