Imports System.Configuration

''' <summary>
''' アプリケーション設定関連クラス
''' アプリケーション構成ファイル(app.config)の操作を行う
''' </summary>
Public Class Setting

   ''' <summary>
   ''' ユーザレベル*.config ファイルの appSettingsセクションに設定情報を書き込む
   ''' </summary>
   ''' <param name="section">セクション名</param>
   ''' <param name="ident">識別名(キー値)</param>
   ''' <param name="val">設定値</param>
   Public Shared Sub Write(section As String, ident As String, val As String)
      Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
      'appSettingsセクションを取得する
      Dim asec As AppSettingsSection = CType(config.Sections(section), AppSettingsSection)
      'appSettingsセクションが存在しなかったとき
      If asec Is Nothing Then
         'appSettingsセクションを作成してConfigurationオブジェクトに追加します
         asec = New AppSettingsSection()
         config.Sections.Add(section, asec)
      End If
      'キーがなかったときは追加し、あったときは値を変更します
      Dim kvce As KeyValueConfigurationElement = asec.Settings(ident)
      If kvce Is Nothing Then
         kvce = New KeyValueConfigurationElement(ident, val)
         asec.Settings.Add(kvce)
      Else
         kvce.Value = val
      End If
      ' ロックされていなければ保存
      ' Lockは .config ファイルを直接編集しているのかもしれない
      If asec.ElementInformation.IsLocked = False Then
         config.Save()
      End If
   End Sub

   ''' <summary>
   ''' ユーザレベル*.config ファイルの appSettingsセクションから設定情報を取得する
   ''' </summary>
   ''' <param name="section">セクション名</param>
   ''' <param name="ident">識別名(キー値)</param>
   ''' <param name="val">設定値が取得できない場合のデフォルト値</param>
   ''' <returns>設定値</returns>
   Public Shared Function Read(section As String, ident As String, val As String) As String
      Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
      ' appSettingsセクションを取得する
      Dim asec As AppSettingsSection = CType(config.Sections(section), AppSettingsSection)
      ' appSettingsセクションが存在しなかった場合
      If asec Is Nothing Then
         Return val
      End If
      ' キーが存在しなかった場合
      Dim kvce As KeyValueConfigurationElement = asec.Settings(ident)
      If kvce Is Nothing Then
         Return val
      End If
      ' 値を返す
      Return kvce.Value
   End Function

End Class
