Imports System.Text
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography

''' <summary>
''' データの暗号化複合クラス
''' </summary>
''' <remarks></remarks>
Public Class C_EncDec


    '********************************************************************************
    '同一キーでの暗号化(対称暗号)
    '********************************************************************************
    ''' <summary>
    ''' 文字列の暗号化
    ''' </summary>
    ''' <param name="str">暗号化したい文字列</param>
    ''' <param name="key">キー</param>
    ''' <param name="mode">暗号モード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EncryptString(str As String, key As String, Optional mode As C_EncDec.EDMODE = EDMODE.AES) As String
        ' The key string becomes UTF-8 bytes and is folded or zero-padded by ResizeBytesArray to
        ' each algorithm's key and IV sizes, so one key string always gives the same key and IV;
        ' DecryptString needs the same key string and mode to reverse the Base64 result.
        Try
            '文字列をバイト型配列に変換
            Dim strBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(str)
            ' These key bytes are cipher key material for AES, DES and TRPLDES, and the optional
            ' entropy value for DPAPI.
            Dim keysBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
            Dim EncBinary As Byte()
            '暗号化する
            Dim memory As New MemoryStream()

            ' Stays Nothing if mode holds a value other than the four named members; the Write
            ' call below then throws a NullReferenceException, which the Catch rethrows.
            Dim CryptStream As CryptoStream = Nothing
            Select Case mode
                Case EDMODE.AES
                    Dim aes As AesCryptoServiceProvider = New AesCryptoServiceProvider()
                    ' The provider's default key length of 32 bytes sets the target size; a 3-byte
                    ' key "abc" becomes a, b, c followed by 29 zero bytes.
                    aes.Key = ResizeBytesArray(keysBytes, aes.Key.Length)
                    ' The IV comes from the same key bytes, sized to the 16-byte AES block, so
                    ' decryption can rebuild it and the output carries no IV of its own.
                    aes.IV = ResizeBytesArray(keysBytes, aes.IV.Length)
                    Dim EncTrans As ICryptoTransform = aes.CreateEncryptor()
                    CryptStream = New CryptoStream(memory, EncTrans, CryptoStreamMode.Write)

                Case EDMODE.DES
                    Dim DES As New DESCryptoServiceProvider()
                    ' DES takes an 8-byte key and an 8-byte IV, so a key longer than 8 UTF-8 bytes
                    ' is XOR-folded: byte 8 goes into position 0, byte 9 into position 1, and so
                    ' on.
                    DES.Key = ResizeBytesArray(keysBytes, DES.Key.Length)
                    DES.IV = ResizeBytesArray(keysBytes, DES.IV.Length)
                    Dim EncTrans As ICryptoTransform = DES.CreateEncryptor()
                    CryptStream = New CryptoStream(memory, EncTrans, CryptoStreamMode.Write)

                Case EDMODE.DPAPI
                    ' The DPAPI branch returns at once and never uses the memory stream;
                    ' CurrentUser scope means only the same Windows user account can unprotect the
                    ' result, and the same key bytes must be passed again as entropy.
                    Dim encData As Byte() = System.Security.Cryptography.ProtectedData.Protect(strBytes, keysBytes, System.Security.Cryptography.DataProtectionScope.CurrentUser)
                    Return Convert.ToBase64String(encData)

                Case EDMODE.TRPLDES
                    Dim TripleDES As New TripleDESCryptoServiceProvider()
                    ' TripleDES takes a 24-byte key and an 8-byte IV by default, so keys are
                    ' padded or folded to those sizes.
                    TripleDES.Key = ResizeBytesArray(keysBytes, TripleDES.Key.Length)
                    TripleDES.IV = ResizeBytesArray(keysBytes, TripleDES.IV.Length)
                    Dim EncTrans As ICryptoTransform = TripleDES.CreateEncryptor()
                    CryptStream = New CryptoStream(memory, EncTrans, CryptoStreamMode.Write)

            End Select

            ' Write runs the plaintext through the cipher into memory; bytes short of a full block
            ' stay buffered inside the CryptoStream until the final flush.
            CryptStream.Write(strBytes, 0, strBytes.Length)
            ' FlushFinalBlock writes the last padded block, and reading memory before it would
            ' lose up to one block; with the default PKCS7 padding a 5-byte input under AES
            ' becomes 16 bytes and a 16-byte input becomes 32.
            CryptStream.FlushFinalBlock()
            EncBinary = memory.ToArray()
            CryptStream.Close()
            memory.Close()

            '結果を返す
            Return Convert.ToBase64String(EncBinary)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 文字列の復号化
    ''' </summary>
    ''' <param name="str">復号化したい文字列をBase64エンコードしたもの</param>
    ''' <param name="key">キー</param>
    ''' <param name="mode">暗号モード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DecryptString(str As String, key As String, Optional mode As C_EncDec.EDMODE = EDMODE.AES) As String
        ' Reverses EncryptString: the input must be the Base64 text it produced, because the key
        ' and IV are rebuilt here from the key string by the same ResizeBytesArray calls.
        Try
            'バイト型配列に戻す
            Dim EncBinary As Byte() = Convert.FromBase64String(str)
            Dim keysBytes() As Byte

            Dim mStream As New MemoryStream(EncBinary)
            Dim cStream As CryptoStream
            ' Left Nothing for a mode outside the four members, so the CryptoStream constructor
            ' below throws in that case.
            Dim DecTrans As ICryptoTransform = Nothing

            keysBytes = System.Text.Encoding.UTF8.GetBytes(key)

            'CryptoMode復号化
            Select Case mode
                Case EDMODE.AES
                    Dim aes As AesCryptoServiceProvider = New AesCryptoServiceProvider()
                    ' The sizes and derivation match EncryptString, so any change to key or IV
                    ' construction there must be mirrored here and in both binary methods.
                    aes.Key = ResizeBytesArray(keysBytes, aes.Key.Length)
                    aes.IV = ResizeBytesArray(keysBytes, aes.IV.Length)
                    DecTrans = aes.CreateDecryptor()
                Case EDMODE.DES
                    Dim des As DESCryptoServiceProvider = New DESCryptoServiceProvider()
                    des.Key = ResizeBytesArray(keysBytes, des.Key.Length)
                    des.IV = ResizeBytesArray(keysBytes, des.IV.Length)
                    DecTrans = des.CreateDecryptor()
                Case EDMODE.DPAPI
                    ' DPAPI passes the decoded bytes straight to ProtectedData and decodes them as
                    ' UTF-8, skipping the stream path below.
                    Dim decData As Byte() = System.Security.Cryptography.ProtectedData.Unprotect(EncBinary, keysBytes, System.Security.Cryptography.DataProtectionScope.CurrentUser)
                    Return System.Text.Encoding.UTF8.GetString(decData)
                Case EDMODE.TRPLDES
                    Dim triple As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider()
                    triple.Key = ResizeBytesArray(keysBytes, triple.Key.Length)
                    triple.IV = ResizeBytesArray(keysBytes, triple.IV.Length)
                    DecTrans = triple.CreateDecryptor()
            End Select

            ' Read mode decrypts as the StreamReader pulls bytes, so a wrong key or mode usually
            ' shows up as a CryptographicException about padding during ReadToEnd rather than
            ' here.
            cStream = New CryptoStream(mStream, DecTrans, CryptoStreamMode.Read)

            'ストリームから読み出し
            Dim rd As StreamReader = New StreamReader(cStream, System.Text.Encoding.UTF8)

            'ReadToEnd
            Dim DecStr As String = rd.ReadToEnd()

            'Close
            rd.Close()
            cStream.Close()
            mStream.Close()

            '結果を返す
            Return DecStr

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' バイナリ暗号化
    ''' </summary>
    ''' <param name="password">キー</param>
    ''' <param name="mode">暗号モード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EncryptBinary(srcBytes() As Byte, password As String, Optional mode As C_EncDec.EDMODE = EDMODE.AES) As Byte()
        ' Byte counterpart of EncryptString: the key derivation and modes are the same, but the
        ' input is raw bytes and the result is returned without Base64 encoding.
        Try
            Dim keysBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(password)
            Dim EncBinary As Byte()

            '暗号化する
            Dim memory As New MemoryStream()

            Dim CryptStream As CryptoStream = Nothing
            Select Case mode
                Case EDMODE.AES
                    Dim aes As AesCryptoServiceProvider = New AesCryptoServiceProvider()
                    aes.Key = ResizeBytesArray(keysBytes, aes.Key.Length)
                    aes.IV = ResizeBytesArray(keysBytes, aes.IV.Length)
                    Dim EncTrans As ICryptoTransform = aes.CreateEncryptor()
                    CryptStream = New CryptoStream(memory, EncTrans, CryptoStreamMode.Write)

                Case EDMODE.DES
                    Dim DES As New DESCryptoServiceProvider()
                    DES.Key = ResizeBytesArray(keysBytes, DES.Key.Length)
                    DES.IV = ResizeBytesArray(keysBytes, DES.IV.Length)
                    Dim EncTrans As ICryptoTransform = DES.CreateEncryptor()
                    CryptStream = New CryptoStream(memory, EncTrans, CryptoStreamMode.Write)

                Case EDMODE.DPAPI
                    ' The DPAPI result is returned as it is; DecryptBinary with DPAPI and the same
                    ' password reverses it.
                    Dim encData As Byte() = System.Security.Cryptography.ProtectedData.Protect(srcBytes, keysBytes, System.Security.Cryptography.DataProtectionScope.CurrentUser)
                    Return encData

                Case EDMODE.TRPLDES
                    Dim TripleDES As New TripleDESCryptoServiceProvider()
                    TripleDES.Key = ResizeBytesArray(keysBytes, TripleDES.Key.Length)
                    TripleDES.IV = ResizeBytesArray(keysBytes, TripleDES.IV.Length)
                    Dim EncTrans As ICryptoTransform = TripleDES.CreateEncryptor()
                    CryptStream = New CryptoStream(memory, EncTrans, CryptoStreamMode.Write)

            End Select

            CryptStream.Write(srcBytes, 0, srcBytes.Length)
            ' After this flush the output length is always a whole number of cipher blocks: a
            ' multiple of 16 for AES and of 8 for DES and TRPLDES.
            CryptStream.FlushFinalBlock()
            EncBinary = memory.ToArray()
            CryptStream.Close()
            memory.Close()

            '結果を返す
            Return EncBinary

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' バイナリ復号化
    ''' </summary>
    ''' <param name="inBytes">復号化したいバイト配列</param>
    ''' <param name="key">キー</param>
    ''' <param name="mode">暗号モード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DecryptBinary(inBytes() As Byte, key As String, Optional mode As C_EncDec.EDMODE = EDMODE.AES) As Byte()
        ' Decrypts bytes produced by EncryptBinary, or the decoded Base64 of EncryptString, given
        ' the same key string and mode.
        Try
            Dim buffer() As Byte
            Dim keysBytes() As Byte
            Dim cStream As CryptoStream
            Dim DecTrans As ICryptoTransform
            Dim mStream As New MemoryStream(inBytes)

            keysBytes = System.Text.Encoding.UTF8.GetBytes(key)
            DecTrans = Nothing

            Dim readLen As Integer
            Dim DecBinary() As Byte
            Dim outStream As MemoryStream

            'CryptoMode復号化
            Select Case mode
                Case EDMODE.AES
                    Dim aes As AesCryptoServiceProvider = New AesCryptoServiceProvider()
                    aes.Key = ResizeBytesArray(keysBytes, aes.Key.Length)
                    aes.IV = ResizeBytesArray(keysBytes, aes.IV.Length)
                    DecTrans = aes.CreateDecryptor()
                Case EDMODE.DES
                    Dim des As DESCryptoServiceProvider = New DESCryptoServiceProvider()
                    des.Key = ResizeBytesArray(keysBytes, des.Key.Length)
                    des.IV = ResizeBytesArray(keysBytes, des.IV.Length)
                    DecTrans = des.CreateDecryptor()
                Case EDMODE.DPAPI
                    Dim decData As Byte() = System.Security.Cryptography.ProtectedData.Unprotect(inBytes, keysBytes, System.Security.Cryptography.DataProtectionScope.CurrentUser)
                    Return decData
                Case EDMODE.TRPLDES
                    Dim triple As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider()
                    triple.Key = ResizeBytesArray(keysBytes, triple.Key.Length)
                    triple.IV = ResizeBytesArray(keysBytes, triple.IV.Length)
                    DecTrans = triple.CreateDecryptor()
            End Select

            cStream = New CryptoStream(mStream, DecTrans, CryptoStreamMode.Read)

            'ストリームから読み出し
            outStream = New MemoryStream()
            ' VB array bounds are inclusive, so this buffer holds 1048577 bytes; its size only
            ' limits how much each Read pulls, not the total output length.
            buffer = New Byte(1048576) {}
            Do
                ' Read may return fewer bytes than asked before the end, and only 0 marks the end,
                ' so the loop keeps copying until then; a 40-byte plaintext arrives in one pass
                ' and the next Read returns 0.
                readLen = cStream.Read(buffer, 0, buffer.Length)
                If readLen = 0 Then
                    Exit Do
                End If
                outStream.Write(buffer, 0, readLen)
            Loop
            DecBinary = outStream.ToArray()

            'Close
            outStream.Close()
            cStream.Close()
            mStream.Close()

            '結果を返す
            Return DecBinary

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' パブリック・プライベート暗号化
    ''' </summary>
    ''' <param name="pkey"></param>
    ''' <param name="pwd"></param>
    ''' <param name="sys"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EncryptWithPublicKey(pkey As String, pwd As String, Optional sys As C_EncDec.ESYSTEM = ESYSTEM.APL) As String
        ' Encrypts pwd with RSA using a key given as the XML format of RSA.ToXmlString; only the
        ' public parameters are needed.
        Try
            '公開キー情報を読み込む
            Dim rsa As System.Security.Cryptography.RSACryptoServiceProvider
            ' APL uses a provider with default settings; WEB and COM both take the Else branch,
            ' which asks for the machine key store instead of a per-user key container.
            If sys = C_EncDec.ESYSTEM.APL Then
                rsa = New RSACryptoServiceProvider
            Else
                Dim csp As New CspParameters()
                csp.Flags = CspProviderFlags.UseMachineKeyStore
                rsa = New RSACryptoServiceProvider(csp)
            End If
            rsa.FromXmlString(pkey)
            '公開キーで暗号化する
            Dim encBytes As Byte() = rsa.Encrypt(Encoding.UTF8.GetBytes(pwd), False)
            '結果を返す
            Return Convert.ToBase64String(encBytes)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' パブリック・プライベート復号化
    ''' </summary>
    ''' <param name="pkey"></param>
    ''' <param name="encpwd"></param>
    ''' <param name="sys"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DecryptWithPrivateKey(pkey As String, encpwd As String, Optional sys As C_EncDec.ESYSTEM = ESYSTEM.APL) As String
        ' Reverses EncryptWithPublicKey; pkey must be XML that includes the private parameters, as
        ' from ToXmlString(True), or Decrypt fails.
        Try
            '秘密キー情報を読み込む
            Dim rsa As RSACryptoServiceProvider
            If sys = C_EncDec.ESYSTEM.APL Then
                rsa = New RSACryptoServiceProvider
            Else
                Dim csp As New CspParameters()
                csp.Flags = CspProviderFlags.UseMachineKeyStore
                rsa = New RSACryptoServiceProvider(csp)
            End If
            rsa.FromXmlString(pkey)
            '秘密キーで復号化する
            Dim decBytes As Byte() = rsa.Decrypt(Convert.FromBase64String(encpwd), False)
            '結果を返す
            Return Encoding.UTF8.GetString(decBytes)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' バイト配列の長さを、新しい長さに変える
    ''' </summary>
    ''' <param name="bytes"></param>
    ''' <param name="newSize"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ResizeBytesArray(bytes As Byte(), newSize As Integer) As Byte()
        ' Creates a zero-filled array of exactly newSize bytes, because VB bounds are inclusive;
        ' newSize 16 gives indexes 0 to 15.
        Dim newBytes(newSize - 1) As Byte
        Dim Cnt As Integer

        ' Short input is copied and the rest stays zero; longer input is XOR-folded so every input
        ' byte still affects the result.
        If bytes.Length <= newSize Then
            For Cnt = 0 To bytes.Length - 1
                newBytes(Cnt) = bytes(Cnt)
            Next
        Else
            Dim j As Integer = 0
            ' Example with newSize 8 and 10 input bytes b0 to b9: positions 0 to 7 take b0 to b7,
            ' then j wraps, so position 0 becomes b0 Xor b8 and position 1 becomes b1 Xor b9.
            For i As Integer = 0 To bytes.Length - 1
                '排他的論理輪（xor）
                newBytes(j) = (newBytes(j) Xor bytes(i))
                j += 1
                '新しい配列の長さを超えたら先頭に戻る
                If j >= newBytes.Length Then
                    j = 0
                End If
            Next
        End If
        Return newBytes
    End Function


    ''' <summary>
    ''' データの暗号化方式
    ''' </summary>
    ''' <remarks></remarks>
    Enum EDMODE
        ''' <summary>
        ''' 暗号標準(Advanced Encryption Standard)
        ''' </summary>
        ''' <remarks></remarks>
        AES
        ''' <summary>
        ''' データ暗号標準
        ''' </summary>
        ''' <remarks></remarks>
        DES
        ''' <summary>
        ''' WindowsOS
        ''' </summary>
        ''' <remarks></remarks>
        DPAPI
        ''' <summary>
        ''' トリプル共通鍵暗号
        ''' </summary>
        ''' <remarks></remarks>
        TRPLDES
    End Enum


    ''' <summary>
    ''' 利用システム
    ''' </summary>
    ''' <remarks></remarks>
    Enum ESYSTEM
        ''' <summary>
        ''' In the RSA methods APL selects a provider with default settings, and each other member
        ''' selects the machine key store.
        ''' </summary>
        APL
        WEB
        COM
    End Enum

End Class
