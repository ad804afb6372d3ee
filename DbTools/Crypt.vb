Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' 暗号化･復号化クラス
''' </summary>
''' <remarks>
''' DES(Data Encryption Standard)暗号 アルゴリズムで暗号化･復号化を行う
''' </remarks>
Public Class Crypt

   ''' <summary>
   ''' DES暗号サービス プロバイダ:DESCryptoServiceProviderクラス
   ''' </summary>
   Private _des As DESCryptoServiceProvider

   ''' <summary>
   ''' コンストラクタ
   ''' </summary>
   ''' <param name="password">パスワード文字列</param>
   Public Sub New(password As String)
      ' The key and IV are derived only from the password and a constant, so any two instances
      ' built with the same password produce and accept the same ciphertext.
      _des = New DESCryptoServiceProvider
      ' 秘密キーとなるパスワードから
      ' キーとすべきバイト配列を作成する
      _des.Key = _MakeKey(password, _des.KeySize \ 8)
      ' The IV is hashed from a constant empty string, so it is identical for every instance
      ' whatever the password, and equal plaintexts under one password encrypt to equal strings.
      _des.IV = _MakeKey("",        _des.BlockSize \ 8)
   End Sub

   ''' <summary>
   ''' 秘密キーとなるパスワードから適当なバイト配列を作成する
   ''' </summary>
   ''' <param name="Key">パスワードとする文字列</param>
   ''' <param name="length">KeyまたはIVプロパティに必要なバイト配列の長さ</param>
   ''' <returns>適切な長さのバイト配列</returns>
   Private Function _MakeKey(Key As String, length As Integer) As Byte()
#Region "Key作成"
      ' キーとなるパスワードをバイト配列に変換する
      Dim byteKey() As Byte = System.Text.Encoding.Unicode.GetBytes(Key)

      ' SHA-1のハッシュ値は、20バイトになる
      Dim sha1 As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider
      ' パスワードのハッシュを求める
      Dim hashKey() As Byte = sha1.ComputeHash(byteKey)

      ' ハッシュ値を必要な長さに変更する
      ReDim Preserve hashKey(length - 1)
      ' ReDim Preserve truncates the 20-byte SHA-1 digest to the requested size, for example
      ' KeySize 64 \ 8 = 8 keeps the first 8 bytes; a length above 20 would pad with zero bytes.
      Return hashKey
#End Region
   End Function

   ''' <summary>
   ''' 暗号化
   ''' </summary>
   ''' <param name="msg">暗号化する文字列</param>
   ''' <returns>暗号化された文字列 String</returns>
   Public Function EncryptData(msg As String) As String

      ' The constructor always assigns _des, so this pass-through only applies if the field is
      ' later cleared.
      If _des Is Nothing Then
         Return msg
      End If

      ' ****** この時点においてDESCryptoServiceProviderの秘密キーと初期化ベクトルは必ず設定されていること ******

      Dim retStr As String = ""

      ' UTF-16 (Encoding.Unicode) is used here and in DecryptData, so both sides must keep the
      ' same encoding to round-trip.
      Dim byteMsg() As Byte = System.Text.Encoding.Unicode.GetBytes(msg)

      With Me._des
         Dim ms As New MemoryStream
         'CryptoStreamオブジェクトの作成
         Dim encStr As New CryptoStream(ms, .CreateEncryptor(), CryptoStreamMode.Write)
         ' Any failure inside leaves retStr as an empty string, so callers get "" instead of an
         ' exception.
         Try
            ' msgをstreamに書き込む
            encStr.Write(byteMsg, 0, byteMsg.Length)
            'バッファ内のデータをフラッシュする
            encStr.FlushFinalBlock()
            ' 暗号化されたデータを取得
            retStr = Convert.ToBase64String(ms.ToArray)
         Catch ex As Exception
            ' Clearing both references makes the Finally block skip Close on the failure path.
            encStr = Nothing
            ms = Nothing
         Finally
            ' 閉じる
            If encStr IsNot Nothing Then
               ' The CryptoStream is closed before the MemoryStream it wraps.
               encStr.Close()
            End If
            If ms IsNot Nothing Then
               ms.Close()
            End If
         End Try
      End With

      ' 暗号化された文字列を返す
      Return retStr

   End Function

   ''' <summary>
   ''' 復号化
   ''' </summary>
   ''' <param name="msg">復号化する文字列</param>
   ''' <returns>復号化された文字列 String</returns>
   Public Function DecryptData(msg As String) As String

      If _des Is Nothing Then
         Return msg
      End If

      ' ****** この時点においてDESCryptoServiceProviderの秘密キーと初期化ベクトルは必ず設定されていること ******

      Dim retStr As String = ""

      ' This conversion sits outside the Try, so malformed Base64 input throws to the caller
      ' rather than returning "".
      Dim byteMsg() As Byte = System.Convert.FromBase64String(msg)

      With Me._des
         Dim ms As New MemoryStream
         'CryptoStreamオブジェクトの作成
         Dim decStr As New CryptoStream(ms, .CreateDecryptor(), CryptoStreamMode.Write)
         ' A wrong password or corrupted data typically fails at FlushFinalBlock on padding, which
         ' lands in the Catch and yields "".
         Try
            ' msgをstreamに書き込む
            decStr.Write(byteMsg, 0, byteMsg.Length)
            'バッファ内のデータをフラッシュする
            decStr.FlushFinalBlock()
            ' 復号化されたデータを取得
            retStr = System.Text.Encoding.Unicode.GetString(ms.ToArray)
         Catch ex As Exception
            decStr = Nothing
            ms = Nothing
         Finally
            ' 閉じる
            If decStr IsNot Nothing Then
               decStr.Close()
            End If
            If ms IsNot Nothing Then
               ms.Close()
            End If
         End Try
      End With

      ' 復号化された文字列を返す
      Return retStr

   End Function

End Class
