Option Strict On
Option Explicit On

Imports System.Text
Imports System.Security.Cryptography
Imports System.io

''' <summary>
''' TcUtilClass gathers utilities under nested names. Most nested classes here only inherit a C_
''' base class and add nothing, so their members are those of the bases. StringConvert, ValueConvert
''' and EncDecString carry their own code.
''' </summary>
Public Class TcUtilClass

    ''' <summary>
    ''' Math holds three empty subclasses (Rounder, SortObject, ValueConverter), so callers reach
    ''' C_ExRound, C_SortObject and C_ValueConverter through the paths TcUtilClass.Math.*.
    ''' </summary>
    Public Class Math

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 数値四捨五入クラス
        ''' </summary>
        Public Class Rounder
            Inherits C_ExRound
        End Class

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 汎用オブジェクトソートクラス
        ''' </summary>
        Public Class SortObject
            Inherits C_SortObject
        End Class

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 数値変換クラス
        ''' </summary>
        Public Class ValueConverter
            Inherits C_ValueConverter
        End Class

    End Class

    ''' <summary>
    ''' Stringer follows the same wrapping pattern. Encrypt and the top-level EncryptStringer both
    ''' inherit C_Encrypter, and Length and StringCheck both inherit C_ByteLength, so each pair
    ''' exposes identical members under two paths.
    ''' </summary>
    Public Class Stringer

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 文字列暗号化クラス
        ''' </summary>
        Public Class Encrypt
            Inherits C_Encrypter
        End Class

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 文字列暗号化復号クラス
        ''' </summary>
        Public Class EncryptWithDecrypt
            Inherits C_EncDec
        End Class

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' バイト長チェッククラス
        ''' </summary>
        Public Class Length
            Inherits C_ByteLength
        End Class

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 文字列演算クラス
        ''' </summary>
        Public Class Utility
            Inherits C_StringUtility
        End Class

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 文字列コンバータークラス
        ''' </summary>
        Public Class Converter
            Inherits C_StringConverter
        End Class

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 乱数文字列生成クラス
        ''' </summary>
        Public Class Random
            Inherits C_RandomString
        End Class

    End Class

    ''' <summary>
    ''' DateUtility.Converter wraps C_Date in the same way and adds nothing of its own.
    ''' </summary>
    Public Class DateUtility

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 日付数値変換
        ''' </summary>
        Public Class Converter
            Inherits C_Date
        End Class

    End Class

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' アルゴリズム集
    ''' </summary>
    Public Class Algorithm
        Inherits C_Algorithm
    End Class
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 文字列暗号化クラス
    ''' </summary>
    Public Class EncryptStringer
        Inherits C_Encrypter
    End Class

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' バイト長チェッククラス
    ''' </summary>
    Public Class StringCheck
        Inherits C_ByteLength
    End Class

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 文字列変換クラス
    ''' </summary>
    Public Class StringConvert

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Null => ""
        ''' </summary>
        ''' <param name="inObj">チェックオブジェクト</param>
        ''' <returns>チェック値</returns>
        Public Shared Function Null2Space(inObj As Object) As String

            ' Nothing and DBNull both map to "", so a DataRow cell holding a database null can be
            ' passed straight in without a prior check.
            If inObj Is Nothing Then
                Return ""
            End If

            If DBNull.Value.Equals(inObj) Then
                Return ""
            End If

            ' Any other value goes through VB string conversion, for example 12 gives "12" and
            ' True gives "True". A value that has no string conversion throws
            ' InvalidCastException.
            Return CStr(inObj)

        End Function
    End Class

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 値チェッククラス
    ''' </summary>
    Public Class ValueConvert
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Null => ""
        ''' </summary>
        ''' <param name="inObj">チェックオブジェクト</param>
        ''' <returns>チェック値</returns>
        Public Shared Function Null2Space(inObj As Object) As String

            ' This is an exact duplicate of StringConvert.Null2Space; a change made to one does
            ' not reach the other.
            If inObj Is Nothing Then
                Return ""
            End If

            If DBNull.Value.Equals(inObj) Then
                Return ""
            End If

            Return CStr(inObj)

        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Null => 0 (int)
        ''' </summary>
        ''' <param name="inObj">チェックオブジェクト</param>
        ''' <returns>チェック値</returns>
        Public Shared Function Null2Int0(inObj As Object) As Integer

            ' Null2Int0 returns 0 for Nothing and DBNull; every other value is converted with
            ' CInt.
            If inObj Is Nothing Then
                Return 0
            End If

            If DBNull.Value.Equals(inObj) Then
                Return 0
            End If

            ' CInt rounds fractions to the nearest even integer, so 2.5 gives 2 and 3.5 gives 4. A
            ' numeric string such as "12" converts, while a non-numeric string throws
            ' InvalidCastException and a value outside Integer range throws OverflowException.
            Return CInt(inObj)

        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Null => 0 (decimal)
        ''' </summary>
        ''' <param name="inObj">チェックオブジェクト</param>
        ''' <returns>チェック値</returns>
        Public Shared Function Null2Dec0(inObj As Object) As Decimal

            If inObj Is Nothing Then
                Return 0
            End If

            If DBNull.Value.Equals(inObj) Then
                Return 0
            End If

            ' CDec keeps fractions exactly as Decimal; non-numeric input throws instead of
            ' returning 0.
            Return CDec(inObj)

        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Null => 0 (long)
        ''' </summary>
        ''' <param name="inObj">チェックオブジェクト</param>
        ''' <returns>チェック値</returns>
        Public Shared Function Null2Lng0(inObj As Object) As Long

            If inObj Is Nothing Then
                Return 0
            End If

            If DBNull.Value.Equals(inObj) Then
                Return 0
            End If

            ' CLng rounds halves to even like CInt, but accepts values beyond Integer range up to
            ' the Long limits.
            Return CLng(inObj)

        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Null => False
        ''' </summary>
        ''' <param name="obj">チェックオブジェクト</param>
        ''' <returns>チェック値</returns>
        Public Shared Function Null2Bool(obj As Object) As Boolean

            If obj Is Nothing Then
                Return False
            End If

            If DBNull.Value.Equals(obj) Then
                Return False
            End If

            ' Any nonzero number gives True and zero gives False. Text goes through VB
            ' string-to-Boolean conversion, which accepts "True"/"False" or a number and throws on
            ' anything else.
            Return CBool(obj)

        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Bool から int
        ''' </summary>
        ''' <param name="obj">Boolean</param>
        ''' <returns>1 = True 0=False</returns>
        Public Shared Function Bool2Value(obj As Object) As Integer

            ' Bool2Value only ever returns 0 or 1. Nothing and DBNull count as 0.
            If obj Is Nothing Then
                Return 0
            End If

            If DBNull.Value.Equals(obj) Then
                Return 0
            End If

            ' AndAlso keeps CInt from running on non-numeric input. A number that rounds to 0
            ' gives 0 (0.4 gives 0), while 0.6 rounds to 1 and gives 1. A numeric value outside
            ' Integer range throws OverflowException here.
            If IsNumeric(obj) AndAlso CInt(obj) = 0 Then
                Return 0
            End If

            ' Everything not caught above gives 1, including a non-numeric string such as "abc".
            Return 1

        End Function

    End Class

#Region "文字列暗号化クラス"

    ''' <summary>
    ''' EncDecString encrypts strings with AES or DES. Both the key and the IV are derived from the
    ''' same passphrase bytes by ResizeBytesArray, and the ciphertext travels as Base64.
    ''' DecryptString reverses EncryptString only when given the same key string and mode.
    ''' </summary>
    Public Class EncDecString


        ''' <summary>
        ''' Both methods default to AES. An encrypted string must be decrypted with the same EDMODE
        ''' it was produced with.
        ''' </summary>
        Public Enum EDMODE
            AES
            DES
        End Enum
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 文字列を暗号化する
        ''' </summary>
        ''' <param name="str">文字列</param>
        ''' <param name="key">キー　１３バイト以上（９～でもOK)</param>
        ''' <param name="mode">暗号化モード</param>
        ''' <returns>暗号化された文字列</returns>
        Public Overloads Shared Function EncryptString(ByVal str As String, ByVal key As String, Optional ByVal mode As EDMODE = EDMODE.AES) As String

            ' The plaintext is taken as UTF-8, and DecryptString reads the result back as UTF-8 to
            ' match. A Nothing str throws ArgumentNullException here.
            Dim bytesOrig As Byte() = System.Text.Encoding.UTF8.GetBytes(str)
            Dim bytesKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
            Dim ms As New System.IO.MemoryStream()
            ' cs stays Nothing if mode matches no Case, in which case the Write below fails with
            ' NullReferenceException.
            Dim cs As System.Security.Cryptography.CryptoStream = Nothing

            Select Case mode
                Case EDMODE.AES
                    Dim aes As New System.Security.Cryptography.AesCryptoServiceProvider()


                    ' The provider's generated key (32 bytes) and IV (16 bytes) only supply the
                    ' target lengths. For a 20-byte key, the key gets bytes 0–19 followed by 12
                    ' zero bytes. For the IV, bytes 16–19 are folded by XOR into positions 0–3.
                    aes.Key = ResizeBytesArray(bytesKey, aes.Key.Length)
                    aes.IV = ResizeBytesArray(bytesKey, aes.IV.Length)


                    Dim encryptor As System.Security.Cryptography.ICryptoTransform = aes.CreateEncryptor()


                    cs = New System.Security.Cryptography.CryptoStream(ms,
                        encryptor, System.Security.Cryptography.CryptoStreamMode.Write)

                Case EDMODE.DES
                    Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()

                    ' DES uses 8-byte keys and IVs. A 13-byte passphrase keeps bytes 0–7, with
                    ' bytes 8–12 XORed into positions 0–4, for both key and IV.
                    des.Key = ResizeBytesArray(bytesKey, des.Key.Length)
                    des.IV = ResizeBytesArray(bytesKey, des.IV.Length)

                    Dim encryptor As System.Security.Cryptography.ICryptoTransform = des.CreateEncryptor()
                    cs = New System.Security.Cryptography.CryptoStream(ms,
                        encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
            End Select

            ' FlushFinalBlock writes the padded last block into ms. Without it, ToArray would miss
            ' the final block and decryption would fail.
            cs.Write(bytesOrig, 0, bytesOrig.Length)
            cs.FlushFinalBlock()

            ' The bytes are taken before cs and ms are closed.
            Dim bytesEnc As Byte() = ms.ToArray()

            cs.Close()
            ms.Close()

            ' Base64 makes the result storable as text. For example, "hello" (5 bytes) pads to one
            ' 16-byte AES block, which becomes 24 Base64 characters.
            Return System.Convert.ToBase64String(bytesEnc)
        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 暗号化された文字列を復号化する
        ''' </summary>
        ''' <param name="str">文字列</param>
        ''' <param name="key">キー　１３バイト以上（９～でもOK)</param>
        ''' <param name="mode">暗号化モード</param>
        ''' <returns>復号された文字列</returns>
        Public Overloads Shared Function DecryptString(ByVal str As String, ByVal key As String, Optional ByVal mode As EDMODE = EDMODE.AES) As String

            ' Key and IV derivation must match EncryptString byte for byte: the same key string,
            ' UTF-8 encoding and mode reproduce the same key and IV.
            Dim bytesKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)

            Dim cs As System.Security.Cryptography.CryptoStream
            Dim decryptor As System.Security.Cryptography.ICryptoTransform = Nothing

            Select Case mode
                Case EDMODE.AES
                    Dim aes As New System.Security.Cryptography.AesCryptoServiceProvider()


                    aes.Key = ResizeBytesArray(bytesKey, aes.Key.Length)
                    aes.IV = ResizeBytesArray(bytesKey, aes.IV.Length)


                    decryptor = aes.CreateDecryptor()

                Case EDMODE.DES
                    Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()


                    des.Key = ResizeBytesArray(bytesKey, des.Key.Length)
                    des.IV = ResizeBytesArray(bytesKey, des.IV.Length)
                    decryptor = des.CreateDecryptor()
            End Select

            ' Input that is not Base64 throws FormatException here. A wrong key or mode usually
            ' fails the padding check and throws CryptographicException during ReadToEnd.
            Dim bytesEnc As Byte() = System.Convert.FromBase64String(str)
            Dim ms As New System.IO.MemoryStream(bytesEnc)
            cs = New System.Security.Cryptography.CryptoStream(ms,
                decryptor, System.Security.Cryptography.CryptoStreamMode.Read)


            ' The reader decodes UTF-8, mirroring the GetBytes call in EncryptString.
            Dim sr As New System.IO.StreamReader(cs, System.Text.Encoding.UTF8)
            Dim decStr As String = sr.ReadToEnd()


            ' Streams are closed from outermost to innermost: reader, crypto stream, then memory
            ' stream.
            sr.Close()
            cs.Close()
            ms.Close()

            Return decStr
        End Function
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' ByteArray のサイズを変更する
        ''' </summary>
        ''' <param name="bytes">もとの　ByteArray</param>
        ''' <param name="newSize">新しいサイズ</param>
        ''' <returns>新しいサイズの ByteArray</returns>
        Private Shared Function ResizeBytesArray(bytes As Byte(), newSize As Integer) As Byte()
            ' The result always has exactly newSize bytes, whatever the input length.
            Dim newBytes As Byte() = New Byte(newSize - 1) {}
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            ' A source no longer than newSize is copied to the front, and the remaining bytes stay
            ' zero.
            If bytes.Length <= newSize Then

                For i = 0 To bytes.Length - 1
                    newBytes(i) = bytes(i)
                Next
            Else

                ' A longer source is folded in cyclically by XOR. For 35 bytes into 32, position 0
                ' holds b0 Xor b32, position 1 holds b1 Xor b33, position 2 holds b2 Xor b34, and
                ' positions 3–31 hold b3–b31.
                j = 0
                For k = 0 To bytes.Length - 1
                    newBytes(j) = newBytes(j) Xor bytes(k)
                    j = j + 1

                    If j >= newBytes.Length Then
                        j = 0
                    End If
                Next
            End If
            Return newBytes
        End Function

    End Class

#End Region



End Class
