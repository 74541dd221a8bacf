Option Explicit On
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Shared helpers that turn strings into other forms: a hex-and-shift scheme, an MD5 digest, two
''' ciphers with Base64 output, and a five-letter string built from the date. Only the shared Triple
''' DES provider below holds state, and no instance is needed.
''' </summary>
Public Class clsEncode

    ' EncodeByDES and DecodeByDES share this key and IV, so a decode undoes an encode of the same run.
    Private Shared prv_objDes As New TripleDESCryptoServiceProvider

    ''' <summary>
    ''' Encodes in two passes. The bytes in code page 51932 are written as uppercase hex with no
    ''' padding and then lowercased, and Encode4MailAddr lowers each character code by one. Example:
    ''' "A" gives byte 0x41, hex "41", shifted to "30". A byte below 0x10 gives one digit, so 0x0A
    ''' becomes "a" and then "`", and the output is not always twice the byte count.
    ''' </summary>
    Public Shared Function Encode4Ftp(ByVal val_strObj As String) As String

        Dim i_byteAscArray() As Byte
        Dim i_byteEach As Byte
        Dim i_strtextSource As String = ""
        Dim i_strtextReturn As String = ""
        Dim i_sbSource As New StringBuilder

        If val_strObj = "" Then
            Return i_strtextReturn
        End If
        Try
            i_byteAscArray = System.Text.Encoding.GetEncoding(51932).GetBytes(val_strObj)
            For Each i_byteEach In i_byteAscArray
                i_sbSource.Append(i_byteEach.ToString("X"))
            Next
            i_strtextReturn = Encode4MailAddr(i_sbSource.ToString().ToLower())
        Catch e As Exception
            ' On any failure the dialog is shown and an empty string comes back, because
            ' i_strtextReturn is assigned only after the whole conversion succeeds.
            MessageBox.Show(pbl_clsErr.MessageCannotGetData, pbl_clsErr.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return i_strtextReturn

    End Function

    ''' <summary>
    ''' Shifts every character down by one code through Asc and Chr, so "b@c" becomes "a?b". It uses
    ''' 1-based Mid positions and appends one character per pass.
    ''' </summary>
    Public Shared Function Encode4MailAddr(ByVal val_strMailAddr As String) As String

        Dim i_intRow As Integer
        Dim i_intEach As Integer
        Dim i_strSource As Char
        Dim i_strMailAddrEncode As String = ""

        If val_strMailAddr = "" Then
            Return i_strMailAddrEncode
        End If
        Try
            For i_intRow = 1 To val_strMailAddr.Length
                i_intEach = 0
                i_strSource = Convert.ToChar(Mid(val_strMailAddr, i_intRow, 1))
                i_intEach = Asc(i_strSource) - 1
                i_strMailAddrEncode = i_strMailAddrEncode & Chr(i_intEach)
            Next
        Catch e As Exception
            ' After the dialog, the characters shifted before the exception are still returned, so
            ' a caller can get a partial result rather than an empty one.
            MessageBox.Show(pbl_clsErr.MessageCannotGetData, pbl_clsErr.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return i_strMailAddrEncode

    End Function
    ''' <summary>
    ''' Returns a 32-character lowercase hex MD5 digest of the ASCII bytes of the input. Characters
    ''' outside ASCII are encoded as '?' first, so different non-ASCII strings of equal length can
    ''' give the same digest.
    ''' </summary>
    Public Shared Function EncodeByMD5(ByVal val_strObj As String) As String

        Dim i_MD5CryptoServiceProvider As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
        Dim i_byteAry As Byte()
        Dim i_byteEach As Byte
        i_byteAry = i_MD5CryptoServiceProvider.ComputeHash(System.Text.Encoding.ASCII.GetBytes(val_strObj))
        Dim i_sb As New StringBuilder()
        ' The digest is already computed, but empty input still returns an empty string rather
        ' than the digest of zero bytes.
        If val_strObj = "" Then
            Return ""
        End If
        For Each i_byteEach In i_byteAry
            ' "x2" pads each byte to two digits, unlike the "X" format in Encode4Ftp, so 0x0A
            ' becomes "0a".
            i_sb.Append(i_byteEach.ToString("x2"))
        Next
        Return i_sb.ToString()

    End Function

    ''' <summary>
    ''' Encrypts the UTF-16 bytes of the input with Triple DES under the shared key and IV, and
    ''' returns Base64. The new provider only builds the encryptor, and its own generated key is not
    ''' used.
    ''' </summary>
    Public Shared Function EncodeByDES(ByVal val_strObj As String) As String

        Dim i_byteStrPass(), i_byteVector(), i_byteStrEncrypt() As Byte
        Dim i_objCrpStream As CryptoStream
        Dim i_objDesEncrypt As TripleDESCryptoServiceProvider
        Dim i_objMemStrEncrypt As System.IO.MemoryStream
        Dim i_byteStrSource() As Byte

        i_byteStrPass = prv_objDes.Key
        i_byteVector = prv_objDes.IV
        i_byteStrSource = System.Text.Encoding.Unicode.GetBytes(val_strObj)
        i_objDesEncrypt = New TripleDESCryptoServiceProvider
        i_objMemStrEncrypt = New System.IO.MemoryStream
        i_objCrpStream = New CryptoStream(i_objMemStrEncrypt, i_objDesEncrypt.CreateEncryptor(i_byteStrPass, i_byteVector), CryptoStreamMode.Write)
        i_objCrpStream.Write(i_byteStrSource, 0, i_byteStrSource.Length)
        ' Close writes the final padded block into the memory stream, so ToArray must come after
        ' it. ToArray still works once the crypto stream has closed the memory stream.
        i_objCrpStream.Close()
        i_byteStrEncrypt = i_objMemStrEncrypt.ToArray()
        i_objMemStrEncrypt.Close()
        Return Convert.ToBase64String(i_byteStrEncrypt)

    End Function
    ''' <summary>
    ''' Reverses EncodeByDES: Base64 back to bytes, decryption under the same shared key and IV,
    ''' then decoding as UTF-16. There is no Try block, so malformed Base64 or a decryption failure
    ''' reaches the caller.
    ''' </summary>
    Public Shared Function DecodeByDES(ByVal val_strObj As String) As String

        Dim i_byteStrPass(), i_byteVector(), i_byteStrEncrypt() As Byte
        Dim i_objCrpStream As CryptoStream
        Dim i_objDesEncrypt As TripleDESCryptoServiceProvider
        Dim i_objMemStrEncrypt As System.IO.MemoryStream
        Dim i_byteStrSource() As Byte

        i_byteStrPass = prv_objDes.Key
        i_byteVector = prv_objDes.IV
        i_byteStrSource = Convert.FromBase64String(val_strObj)
        i_objDesEncrypt = New TripleDESCryptoServiceProvider
        i_objMemStrEncrypt = New System.IO.MemoryStream
        i_objCrpStream = New CryptoStream(i_objMemStrEncrypt, i_objDesEncrypt.CreateDecryptor(i_byteStrPass, i_byteVector), CryptoStreamMode.Write)
        i_objCrpStream.Write(i_byteStrSource, 0, i_byteStrSource.Length)
        ' Closing the decrypting stream processes the last block and strips its padding, so the
        ' plaintext is complete only after this call.
        i_objCrpStream.Close()
        i_byteStrEncrypt = i_objMemStrEncrypt.ToArray()
        i_objMemStrEncrypt.Close()
        Return System.Text.Encoding.Unicode.GetString(i_byteStrEncrypt)

    End Function
    'DESアルゴリズムで暗号化する
    Public Shared Function EncryptString(ByVal str As String, _
        ByVal key As String) As String
        '文字列をバイト型配列に
        Dim bStr As Byte() = System.Text.Encoding.UTF8.GetBytes(str)

        'DESオブジェクトの作成
        Dim des As New System.Security.Cryptography. _
            DESCryptoServiceProvider()

        '共有キーと初期化ベクタを決定
        '共有キーは8バイト以上必要（それより長いものは切り捨てられる）
        '初期化ベクタは8バイト必要（それより長いものは切り捨てられる）
        'key文字列をバイト型配列にする
        Dim bKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
        '長さが足りているか調べ、足りない時は加工する
        '.NET Framework 1.1以下の場合
        '長さが足りている時 : そのまま
        '長さが足りない時、長過ぎる時 : 加工する
        '.NET Framework 2.0以上の場合
        '長さが足りている時 : そのまま
        '長さが足りない時 : 足りないままでOK
        '常に加工したものを使うと、どのバージョンでも同じ動作となる
        des.Key = ResizeBytesArray(bKey, des.Key.Length)
        ' The same key-derived bytes serve as both Key and IV, so one key string and plaintext
        ' always give the same ciphertext. DecryptString must derive both in the same way.
        des.IV = ResizeBytesArray(bKey, des.IV.Length)

        '暗号化された文字列を格納するためのストリームを作成
        Dim ms As New System.IO.MemoryStream()
        '暗号化するためのオブジェクトを取得
        Dim encStream As New System.Security.Cryptography. _
            CryptoStream( _
            ms, _
            des.CreateEncryptor(), _
            System.Security.Cryptography.CryptoStreamMode.Write)

        '暗号化された文字列を書き込む
        '※文字列を書き込むことで暗号化される
        encStream.Write(bStr, 0, bStr.Length)
        'バッファのフラッシュ
        encStream.FlushFinalBlock()
        '暗号化された文字列
        Dim retStr As Byte() = ms.ToArray()

        '閉じる
        encStream.Close()
        ' The ciphertext was already copied after FlushFinalBlock, so these closes only release
        ' the streams.
        ms.Close()

        'バイト型配列を文字列にして返す
        '関数でBase64を使用する
        Return Convert.ToBase64String(retStr)
    End Function

    'DESで暗号化された文字列を複合化する
    Public Shared Function DecryptString(ByVal str As String, _
        ByVal key As String) As String

        'DESオブジェクトの作成
        Dim des As New System.Security.Cryptography. _
            DESCryptoServiceProvider()

        '共有キーと初期化ベクタを決定
        '共有キーは8バイト以上必要（それより長いものは切り捨てられる）
        '初期化ベクタは8バイト必要（それより長いものは切り捨てられる）
        'key文字列をバイト型配列にする
        Dim bKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
        '長さが足りているか調べ、足りない時は加工する
        '.NET Framework 1.1以下の場合
        '長さが足りている時 : そのまま
        '長さが足りない時、長過ぎる時 : 加工する
        '.NET Framework 2.0以上の場合
        '長さが足りている時 : そのまま
        '長さが足りない時 : 足りないままでOK
        '常に加工したものを使うと、どのバージョンでも同じ動作となる
        des.Key = ResizeBytesArray(bKey, des.Key.Length)
        ' Must match EncryptString exactly, with UTF-8 key bytes resized by ResizeBytesArray for
        ' both Key and IV. Otherwise decryption fails or returns garbled text.
        des.IV = ResizeBytesArray(bKey, des.IV.Length)

        '複合化する文字列をバイト型配列に
        'Base64で暗号化されているので、元に戻す
        Dim bStr As Byte() = Convert.FromBase64String(str)

        '複合化された文字列を取得するためのストリームを作成
        Dim ms As New System.IO.MemoryStream(bStr)
        '複合化するためのオブジェクトを取得
        Dim decStream As New System.Security.Cryptography. _
            CryptoStream( _
            ms, _
            des.CreateDecryptor(), _
            System.Security.Cryptography.CryptoStreamMode.Read)
        ' The reader pulls bytes through the crypto stream in read mode and decodes them as UTF-8,
        ' the encoding EncryptString used.
        Dim sr As New System.IO.StreamReader( _
            decStream, System.Text.Encoding.UTF8)
        '複合化された文字列を取得する
        Dim result As String = sr.ReadToEnd()

        '閉じる
        sr.Close()
        decStream.Close()
        ms.Close()

        Return result
    End Function

    '配列の長さを エンコード/デコードに使用するものに変える
    Private Shared Function ResizeBytesArray(ByVal bytes _
        As Byte(), ByVal newSize As Integer) As Byte()
        ' The result always has exactly newSize bytes and starts as all zeros.
        Dim newBytes As Byte() = New Byte(newSize - 1) {}
        Dim bytesCounter As Integer
        ' Example for the copy branch: a 3-byte key resized to 8 gives those 3 bytes followed by
        ' five zero bytes. An input of exactly newSize bytes comes back unchanged.
        If bytes.Length <= newSize Then
            'サイズが同じか大きい時は、後ろに0を追加する
            For bytesCounter = 0 To bytes.Length - 1
                newBytes(bytesCounter) = bytes(bytesCounter)
            Next
        Else
            'サイズが小さい時は、お互いのbyteをxorで加算していく
            Dim newBytesCounter As Integer = 0
            For bytesCounter = newSize To bytes.Length - 1
                newBytes(newBytesCounter) = newBytes(newBytesCounter) Xor bytes(bytesCounter)
                newBytesCounter += 1
                ' The index wraps to zero, so input more than twice newSize long folds back onto
                ' the start again.
                If newBytesCounter >= newBytes.Length Then
                    newBytesCounter = 0
                End If
            Next
        End If
        Return newBytes
    End Function

    ''' <summary>
    ''' Joins three fixed letters with one letter picked by the day of the month and one picked by
    ''' the month, both read from Now. The result follows the local date, so calls on either side of
    ''' midnight can differ. Example: on January 3 the parts are "a", "y", "r", "e", "a", giving
    ''' "ayrea".
    ''' </summary>
    Public Shared Function MakeKeypt() As String

        Dim i_intCount As Integer
        Dim i_MString(20) As String
        Dim i_MKey As String

        '日付関連

        Select Case Now.Day
            ' Several days share a letter, such as days 7 and 11 or days 4 and 26, so the day
            ' cannot be recovered from the result.
            Case 1
                i_MString(4) = "s"
            Case 2
                i_MString(4) = "d"
            Case 3
                i_MString(4) = "e"
            Case 4
                i_MString(4) = "w"
            Case 5
                i_MString(4) = "a"
            Case 6
                i_MString(4) = "g"
            Case 7
                i_MString(4) = "r"
            Case 8
                i_MString(4) = "p"
            Case 9
                i_MString(4) = "u"
            Case 10
                i_MString(4) = "t"
            Case 11
                i_MString(4) = "r"
            Case 12
                i_MString(4) = "g"
            Case 13
                i_MString(4) = "f"
            Case 14
                i_MString(4) = "k"
            Case 15
                i_MString(4) = "i"
            Case 16
                i_MString(4) = "m"
            Case 17
                i_MString(4) = "t"
            Case 18
                i_MString(4) = "e"
            Case 19
                i_MString(4) = "q"
            Case 20
                i_MString(4) = "h"
            Case 21
                i_MString(4) = "b"
            Case 22
                i_MString(4) = "v"
            Case 23
                i_MString(4) = "n"
            Case 24
                i_MString(4) = "z"
            Case 25
                i_MString(4) = "x"
            Case 26
                i_MString(4) = "w"
            Case 27
                i_MString(4) = "o"
            Case 28
                i_MString(4) = "y"
            Case 29
                i_MString(4) = "t"
            Case 30
                i_MString(4) = "h"
            Case 31
                i_MString(4) = "j"
        End Select
        Select Case Now.Month
            ' Months 4 and 10 both map to "c".
            Case 1
                i_MString(5) = "a"
            Case 2
                i_MString(5) = "h"
            Case 3
                i_MString(5) = "g"
            Case 4
                i_MString(5) = "c"
            Case 5
                i_MString(5) = "e"
            Case 6
                i_MString(5) = "r"
            Case 7
                i_MString(5) = "k"
            Case 8
                i_MString(5) = "q"
            Case 9
                i_MString(5) = "y"
            Case 10
                i_MString(5) = "c"
            Case 11
                i_MString(5) = "z"
            Case 12
                i_MString(5) = "x"
        End Select

        ' The assignments are out of order, but the loop joins indexes 1 to 5 in order, so the
        ' string always begins "ayr".
        i_MString(1) = "a"
        i_MString(3) = "r"
        i_MString(2) = "y"

        i_MKey = ""
        For i_intCount = 1 To 5
            i_MKey = i_MKey & i_MString(i_intCount)
        Next
        Return i_MKey


    End Function


End Class
