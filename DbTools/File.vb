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

      ' Shift_JIS でバイト配列にする
      Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

      '書き込むファイルが既に存在している場合は、上書きする
      Using fs As FileStream = New FileStream(fileName, FileMode.Create, FileAccess.Write, FileShare.ReadWrite Or FileShare.Delete)
         'データの書込
         Dim bytes() As Byte = enc.GetBytes(text)
         fs.Write(bytes, 0, bytes.Length)
      End Using

      Return True
   End Function

End Class
