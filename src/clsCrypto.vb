Imports System
Imports System.Text


Public Class clsCrypto

    ''' <summary>
    ''' The private constructor means the class cannot be instantiated, so callers use only its
    ''' Shared members.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Turns the string into UTF-16 bytes, two per character, before encrypting; DecryptW reverses
    ''' this with the same encoding, so the two make a matched pair.
    ''' </summary>
    Public Shared Function Encrypt(ByVal PassPhrase As String, ByVal Data As String) As Byte()
        Return Encrypt(PassPhrase, System.Text.Encoding.Unicode.GetBytes(Data))
    End Function

    Public Shared Function Encrypt(ByVal PassPhrase As String, ByVal Data As Byte()) As Byte()

        Dim result() As Byte = Nothing
        Dim hProv As IntPtr = IntPtr.Zero
        Dim hKey As IntPtr = IntPtr.Zero

        Try
            ' Opens a temporary provider context with no key container, since the key is derived
            ' from the passphrase on every call rather than stored.
            If (False = WinApi.CryptAcquireContext(hProv, Nothing, WinApi.MS_DEF_PROV, WinApi.PROV_RSA_FULL, WinApi.CRYPT_VERIFYCONTEXT)) Then
                Failed("CryptAcquireContext")
            End If

            hKey = GetCryptoKey(hProv, PassPhrase)
            Dim res, bufSize As Integer
            bufSize = Data.Length
            res = Data.Length
            ' Sizing pass with a Nothing buffer: bufSize goes in as the data length and comes back
            ' as the size needed once the final block is padded. For example, 5 characters are 10
            ' bytes, and RC2's 8-byte blocks give 16.
            If (False = WinApi.CryptEncrypt(hKey, IntPtr.Zero, True, 0, Nothing, bufSize, res)) Then
                Failed("CryptEncrypt")
            End If

            ' The buffer must be at least the padded size, because the next call encrypts in place
            ' and may write past Data.Length.
            ReDim result(bufSize - 1)
            Buffer.BlockCopy(Data, 0, result, 0, Data.Length)
            res = Data.Length
            bufSize = result.Length

            ' Real pass: res is the plaintext length (ByRef), and bufSize is the capacity that the
            ' provider may fill.
            If (False = WinApi.CryptEncrypt(hKey, IntPtr.Zero, True, 0, result, res, bufSize)) Then
                Failed("CryptEncrypt")
            End If
        Finally
            ' The key is destroyed before the context it was made from is released; both checks
            ' skip handles that were never obtained, since Failed threw first.
            If (False = hKey.Equals(IntPtr.Zero)) Then
                WinApi.CryptDestroyKey(hKey)
            End If

            If (False = hProv.Equals(IntPtr.Zero)) Then
                WinApi.CryptReleaseContext(hProv, Nothing)
            End If
        End Try

        Return result
    End Function

    Public Shared Function DecryptW(ByVal PassPhrase As String, ByVal Data As Byte()) As String
        ' Any decryption failure throws from Decrypt; only a failure inside GetString falls back
        ' to an empty string.
        Dim source() As Byte = Decrypt(PassPhrase, Data)
        Dim result As String

        Try
            result = Encoding.Unicode.GetString(source, 0, source.Length)
        Catch ex As Exception
            result = ""
        End Try
        Return result
    End Function

    Public Shared Function Decrypt(ByVal PassPhrase As String, ByVal Data As Byte()) As Byte()
        Dim result(), resultWithPadding() As Byte
        ' Works on a copy, because CryptDecrypt overwrites its buffer in place and the caller's
        ' array must stay intact.
        resultWithPadding = CType(Data.Clone(), Byte())
        result = Nothing
        Dim hProv As IntPtr = IntPtr.Zero
        Dim hKey As IntPtr = IntPtr.Zero

        Try
            If (False = WinApi.CryptAcquireContext(hProv, Nothing, WinApi.MS_DEF_PROV, WinApi.PROV_RSA_FULL, WinApi.CRYPT_VERIFYCONTEXT)) Then
                Failed("CryptAcquireContext")
            End If

            hKey = GetCryptoKey(hProv, PassPhrase)
            Dim res As Integer = resultWithPadding.Length

            ' On return, res holds the plaintext length with the padding removed, so for a 16-byte
            ' input it gives 10 again in the example above.
            If (False = WinApi.CryptDecrypt(hKey, IntPtr.Zero, True, 0, resultWithPadding, res)) Then
                Failed("CryptDecrypt")
            End If
            ReDim result(res - 1)
            ' Only the first res bytes are real data; the rest of the cloned buffer is discarded.
            Buffer.BlockCopy(resultWithPadding, 0, result, 0, res)
        Finally
            If (False = hKey.Equals(IntPtr.Zero)) Then
                WinApi.CryptDestroyKey(hKey)
            End If

            If (False = hProv.Equals(IntPtr.Zero)) Then
                WinApi.CryptReleaseContext(hProv, Nothing)
            End If
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Both Encrypt and Decrypt derive the key here, so the same passphrase always yields the same
    ''' key and a round trip works. The caller owns the returned key handle and must destroy it.
    ''' </summary>
    Private Shared Function GetCryptoKey(ByVal hProv As IntPtr, ByVal passphrase As String) As IntPtr
        Dim hHash As IntPtr = IntPtr.Zero
        Dim hKey As IntPtr = IntPtr.Zero

        Try
            If (False = WinApi.CryptCreateHash(hProv, WinApi.CALG_MD5, Nothing, Nothing, hHash)) Then
                Failed("CryptCreateHash")
            End If

            ' Under Encoding.ASCII, any non-ASCII character becomes "?", so passphrases that
            ' differ only in such characters produce the same key.
            Dim bytes() As Byte = Encoding.ASCII.GetBytes(passphrase)
            If (False = WinApi.CryptHashData(hHash, bytes, bytes.Length, Nothing)) Then
                Failed("CryptHashData")
            End If

            If (False = WinApi.CryptDeriveKey(hProv, WinApi.CALG_RC2, hHash, WinApi.CRYPT_EXPORTABLE, hKey)) Then
                Failed("CryptDeriveKey")
            End If
        Finally
            ' The hash is needed only to derive the key, so it is freed here whether or not
            ' derivation succeeded.
            If (False = hHash.Equals(IntPtr.Zero)) Then
                WinApi.CryptDestroyHash(hHash)
            End If
        End Try

        Return hKey
    End Function

    ''' <summary>
    ''' This method never returns normally, so the code after each call to Failed runs only when the
    ''' API call succeeded.
    ''' </summary>
    Private Shared Sub Failed(ByVal command As String)
        ' The error code is read first, before any other call can overwrite the thread's
        ' last-error value.
        Dim erNo As Integer = WinApi.GetLastError()
        Dim result As New StringBuilder(500)

        Try
            WinApi.FormatMessage(WinApi.FORMAT_MESSAGE_FROM_SYSTEM, Nothing, erNo, Nothing, result, 500, Nothing)
        Catch
            result.Append("N/A.")
        End Try

        ' The error code is shown in hex, so for example 87 prints as 0x57.
        Throw New SystemException(String.Format("{0} failed." & vbCrLf & "Last error - 0x{1:x}." & vbCrLf & "Error message - {2}", command, erNo, result.ToString()))
    End Sub


    Private Class WinApi
        Public Sub New()
        End Sub

        ''' <summary>
        ''' The algorithm IDs are built from their class, type and sub-ID bits: MD5 is 0x8000 or 0
        ''' or 3, which is 0x8003, and RC2 is 0x6000 or 0x600 or 2, which is 0x6602.
        ''' </summary>
        Public Shared ReadOnly CALG_MD5 As Integer = (ALG_CLASS_HASH Or ALG_TYPE_ANY Or ALG_SID_MD5)
        Public Shared ReadOnly CALG_DES As Integer = (ALG_CLASS_DATA_ENCRYPT Or ALG_TYPE_BLOCK Or ALG_SID_DES)
        Public Shared ReadOnly CALG_RC2 As Integer = (ALG_CLASS_DATA_ENCRYPT Or ALG_TYPE_BLOCK Or ALG_SID_RC2)
        Public Shared ReadOnly CALG_RC4 As Integer = (ALG_CLASS_DATA_ENCRYPT Or ALG_TYPE_STREAM Or ALG_SID_RC4)

        Private Const ALG_CLASS_HASH As Integer = (4 << 13)
        Private Const ALG_TYPE_ANY As Integer = (0)
        Private Const ALG_CLASS_DATA_ENCRYPT As Integer = (3 << 13)
        Private Const ALG_TYPE_STREAM As Integer = (4 << 9)
        Private Const ALG_TYPE_BLOCK As Integer = (3 << 9)
        Private Const ALG_SID_DES As Integer = 1
        Private Const ALG_SID_RC4 As Integer = 1
        Private Const ALG_SID_RC2 As Integer = 2
        Private Const ALG_SID_MD5 As Integer = 3

        Public Const MS_DEF_PROV As String = "Microsoft Base Cryptographic Provider v1.0"
        Public Const PROV_RSA_FULL As Integer = 1

        Public Const CRYPT_VERIFYCONTEXT As Integer = &HF0000000
        Public Const CRYPT_EXPORTABLE As Integer = 1

        Private Const CryptDll As String = "coredll.dll"
        Private Const KernelDll As String = "coredll.dll"

        ''' <summary>
        ''' The container name is marshalled as an ANSI string; Encrypt and Decrypt always pass
        ''' Nothing for it.
        ''' </summary>
        Declare Function CryptAcquireContext Lib "coredll.dll" Alias "CryptAcquireContext" (ByRef phProv As IntPtr, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pszContainer As String, ByVal pszProvider As String, ByVal dwProvType As Integer, ByVal dwFlags As Integer) As Boolean
        Declare Function CryptReleaseContext Lib "coredll.dll" Alias "CryptReleaseContext" (ByVal hProv As IntPtr, ByVal dwFlags As Integer) As Boolean
        Declare Function CryptDeriveKey Lib "coredll.dll" Alias "CryptDeriveKey" (ByVal hProv As IntPtr, ByVal Algid As Integer, ByVal hBaseData As IntPtr, ByVal dwFlags As Integer, ByRef phKey As IntPtr) As Boolean
        Declare Function CryptCreateHash Lib "coredll.dll" Alias "CryptCreateHash" (ByVal hProv As IntPtr, ByVal Algid As Integer, ByVal hKey As IntPtr, ByVal dwFlags As Integer, ByRef phHash As IntPtr) As Boolean
        Declare Function CryptHashData Lib "coredll.dll" Alias "CryptHashData" (ByVal hHash As IntPtr, ByVal pbData() As Byte, ByVal dwDataLen As Integer, ByVal dwFlags As Integer) As Boolean
        ''' <summary>
        ''' pdwDataLen is both input and output (data length in, result length out), while dwBufLen
        ''' is the buffer capacity.
        ''' </summary>
        Declare Function CryptEncrypt Lib "coredll.dll" Alias "CryptEncrypt" (ByVal hKey As IntPtr, ByVal hHash As IntPtr, ByVal Final As Boolean, ByVal dwFlags As Integer, ByVal pbData() As Byte, ByRef pdwDataLen As Integer, ByVal dwBufLen As Integer) As Boolean
        Declare Function CryptDecrypt Lib "coredll.dll" Alias "CryptDecrypt" (ByVal hKey As IntPtr, ByVal hHash As IntPtr, ByVal Final As Boolean, ByVal dwFlags As Integer, ByVal pbData() As Byte, ByRef pdwDataLen As Integer) As Boolean
        Declare Function CryptDestroyHash Lib "coredll.dll" Alias "CryptDestroyHash" (ByVal hHash As IntPtr) As Boolean
        Declare Function CryptDestroyKey Lib "coredll.dll" Alias "CryptDestroyKey" (ByVal hKey As IntPtr) As Boolean
        Declare Function GetLastError Lib "coredll.dll" Alias "GetLastError" () As Integer

        Public Const FORMAT_MESSAGE_FROM_SYSTEM As Integer = &H1000
        ''' <summary>
        ''' Writes at most nSize characters into lpBuffer, so the StringBuilder capacity in Failed
        ''' must be at least 500.
        ''' </summary>
        Declare Function FormatMessage Lib "coredll.dll" Alias "FormatMessage" (ByVal dwFlags As Integer, ByVal lpSource As String, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As StringBuilder, ByVal nSize As Integer, ByVal Arguments() As String) As Integer
    End Class


End Class
