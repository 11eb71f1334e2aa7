Imports System.Text
Public Class MyEncode
    Private m_key As String
    ''' <summary>
    ''' Base64 form of m_key's ASCII bytes with padding removed. It is embedded in every encoded
    ''' string and must match exactly on decode.
    ''' </summary>
    Private m_encodeKey As String
    Private m_rnd As Random = Nothing
    ''' <summary>
    ''' Output is one random letter, one check digit, the first Base64 character, the key text, and
    ''' then the Base64 of the text's UTF-16 bytes. Null or empty input returns False with an empty
    ''' result.
    ''' </summary>
    Public Function Encode(txt As String, ByRef rlt As String) As Boolean
        On Error GoTo L0
        If txt Is Nothing Then
            rlt = ""
            Return False
        End If
        If txt.Length = 0 Then
            rlt = ""
            Return False
        End If

        ' If a later step fails, the jump to L0 returns False with the plain text still in rlt.
        rlt = txt                       '返回明文字符串

        Dim bytes() As Byte = Encoding.Unicode.GetBytes(txt)
        Dim ec As String = Convert.ToBase64String(bytes)
        ' c equals the final output length, so its last digit lets Decode check the length. With
        ' an 8-character key and 12 Base64 characters, c = 23 and the digit is "3".
        Dim c As Long = ec.Length + m_encodeKey.Length + 3
        Dim pw1 As String = Convert.ToChar(m_rnd.Next(65, 90))              '一个A-Z之间的随机字符,第一位
        Dim len5 As String = Convert.ToString(c Mod 10)            '第二位，取(base64+key+3)的长度对10摸后余数,0-9之间的数
        Dim b11 As String
        If (ec.Length > 0) Then
            b11 = ec.Substring(0, 1)                                        '第三位，base64密文的第一位
        Else
            b11 = Convert.ToChar(m_rnd.Next(65, 90))              'base64密文无内容，A-Z之间的随机字符
        End If
        rlt = pw1 + len5 + b11 + m_encodeKey + ec                           '返回密码密文
        Return True
L0:
        Return False
    End Function

    ''' <summary>
    ''' Checks run in order: minimum length, length digit, first Base64 character, then embedded
    ''' key. Any mismatch returns False with the input left in rlt.
    ''' </summary>
    Public Function Decode(txt As String, ByRef rlt As String) As Boolean
        On Error GoTo L0
        If txt Is Nothing Then
            rlt = ""
            Return False
        End If
        If txt.Length = 0 Then
            rlt = ""
            Return False
        End If

        rlt = txt                                   '返回密码密文

        Dim v5 As String
        Dim b11 As String
        Dim minL As Long
        Dim len5 As Long

        minL = 3 + m_encodeKey.Length
        len5 = txt.Length
        If (len5 < minL) Then
            Return False
        End If

        v5 = txt.Substring(1, 1)    '第二位，取(base64+key+3)的长度对10摸后余数
        b11 = txt.Substring(2, 1)   '第三位，base64密文的第一位

        If (v5 <> (Convert.ToString(len5 Mod 10))) Then         '不通过的话，直接返回
            Return False
        End If

        If len5 > minL Then
            ' Position minL holds the first Base64 character, which Encode also copied into
            ' position 2.
            If (b11 <> txt.Substring(minL, 1)) Then             '不通过的话，直接返回
                Return False
            End If
        End If

        Dim keyc As String = txt.Substring(3, m_encodeKey.Length)
        If keyc <> m_encodeKey Then                             '不通过的话，直接返回
            Return False
        End If

        Dim ec As String = txt.Substring(minL, len5 - minL)     '返回，密码的实体
        ' Malformed Base64 raises an error that lands at L0, so the method returns False.
        Dim bytes() As Byte = Convert.FromBase64String(ec)      '还原
        rlt = System.Text.Encoding.Unicode.GetString(bytes)     '返回明文字符串
        Return True
L0:
        Return False
    End Function

    '构造函数，输入一个用于混淆目的的key
    Public Sub New(key As String)
        If key Is Nothing Then
            ' A fixed default key is used when none is given, so two instances built without a key
            ' produce matching output.
            m_key = "c2VyZW5pdHk="
        ElseIf key.Length = 0 Then
            m_key = "c2VyZW5pdHk="
        Else
            m_key = key
        End If
        m_encodeKey = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(m_key)).Replace("=", "") '用来做混淆的中间密钥
        ' Seeded from the current second. The random value only affects the first character, which
        ' Decode never checks.
        m_rnd = New Random(Now.Second)  '随机数发生器，在随机的第2位验证码可能出现的数据
    End Sub
End Class
