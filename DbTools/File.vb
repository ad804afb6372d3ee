Imports System.IO
Imports System.Text

''' <summary>
''' ファイル操作関連クラス
''' </summary>
Public Class File

   ''' <summary>
   ''' １行の文字列をファイルに書き込む
   ''' </summary>
   ''' <param name="fileName">書き込みを行うファイル名</param>
   ''' <param name="text">書き込む文字列</param>
   Public Shared Function CreateText(fileName As String, text As String) As Boolean

      Dim ret As Boolean

      ' Getバイト配列にDefaultエンコードでGet(Shift_JIS)
      Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

      '書き込むファイルが既に存在している場合は、上書きする
      Using fs As FileStream = New FileStream(fileName, FileMode.Create, FileAccess.Write, FileShare.ReadWrite Or FileShare.Delete)
         'GetRowデータの書込
         Dim header() As Byte = enc.GetBytes(text)
         fs.Write(header, 0, header.Length)
      End Using
      ret = True

      Return ret
   End Function

End Class
