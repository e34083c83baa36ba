' Offers two shared helpers. The first renders a TimeSpan as a Japanese elapsed-time string,
' starting from the largest unit whose total reaches one. The second hashes a file's contents with
' SHA-256 and returns the digest as lowercase hex.
Option Strict On

Imports System.IO
Imports System.Security.Cryptography

Public Class CommonUtil


  '-------------------------------------------------------------------------------
  '   経過時間文字列取得
  '-------------------------------------------------------------------------------
  Public Shared Function GetElapsedString(ByVal ts As TimeSpan) As String
    '秒数をDateTimeオブジェクトに格納する
    Dim dt As New DateTime(0)
    ' Adding the span to tick zero lets DateTime format each part, so 1.5 hours prints below as '1
    ' 時間 30 分 00.000 秒'. A negative span throws at this line.
    dt = dt.Add(ts)
    '1日以上か調べる
    If 1 <= ts.TotalDays Then
      ' The day count is taken from the TimeSpan, because the DateTime's day of month starts at
      ' one.
      Return ts.Days.ToString() & dt.ToString(" 日 HH 時間 mm 分 ss.fff 秒")
    End If
    '1時間以上か調べる
    If 1 <= ts.TotalHours Then
      Return dt.ToString("H 時間 mm 分 ss.fff 秒")
    End If
    '1分以上か調べる
    If 1 <= ts.TotalMinutes Then
      Return dt.ToString("m 分 ss.fff 秒")
    End If
    '秒を表示する
    Return dt.ToString("s.fff 秒")
  End Function

  '-------------------------------------------------------------------------------
  '   ファイルハッシュ文字列
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' SHA256で、指定されたファイルのハッシュ値を計算し、
  ''' 文字列にして返す
  ''' </summary>
  ''' <param name="filePath">計算するファイルのパス</param>
  ''' <returns>計算されたハッシュ値</returns>
  Public Shared Function GetFileHashString(ByVal filePath As String) As String
    'ハッシュ値を計算する
    Dim hashValue As Byte()
    Using fs As New System.IO.FileStream( _
        filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
      Dim hasher As New _
          System.Security.Cryptography.SHA256CryptoServiceProvider()
      hashValue = hasher.ComputeHash(fs)
      hasher.Clear()
    End Using
    '取得したハッシュ値を16進数に変換する
    Dim stResult As String = System.BitConverter.ToString(hashValue)
    'ハイフンを取り除き、すべて小文字に変換する
    stResult = stResult.Replace("-", "").ToLower()
    ' BitConverter gives hyphen-separated pairs, so the 32-byte digest ends up as 64 lowercase hex
    ' characters.
    Return stResult
  End Function

End Class
