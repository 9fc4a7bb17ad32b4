Imports Microsoft.VisualBasic.ControlChars
Imports SolraDex.AlyCE.Shared
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

Public Module CryptoModule
    Const MS_DEF_PROV = "Microsoft Base Cryptographic Provider v1.0"
    Const SERVICE_PROVIDER = "Microsoft Base Cryptographic Provider v1.0"
    ''' <summary>
    ''' Named key container that GetCSPDetails and EncryptDecrypt open first and create if it is
    ''' absent.
    ''' </summary>
    Const KEY_CONTAINER = "Metallica"

    'Dll declarations
    Private Declare Function CryptAcquireContext Lib "advapi32.dll" Alias "CryptAcquireContextA" _
        (ByRef phProv As Integer,
         ByVal pszContainer As String,
         ByVal pszProvider As String,
         ByVal dwProvType As Integer,
         ByVal dwFlags As Integer) As Integer

    ''' <summary>
    ''' pdwDataLen goes in as the buffer capacity and comes back as the number of bytes written,
    ''' which GetCSPDetails then passes to ByteToStr.
    ''' </summary>
    Private Declare Function CryptGetProvParam Lib "advapi32.dll" _
        (ByVal hProv As Integer,
         ByVal dwParam As Integer,
         ByVal pbData() As Byte,
         ByRef pdwDataLen As Integer,
         ByVal dwFlags As Integer) As Integer

    Private Declare Function CryptCreateHash Lib "advapi32.dll" _
        (ByVal hProv As Integer,
         ByVal Algid As Integer,
         ByVal hKey As Integer,
         ByVal dwFlags As Integer,
         ByRef phHash As Integer) As Integer

    Private Declare Function CryptHashData Lib "advapi32.dll" _
        (ByVal hHash As Integer,
         ByVal pbData As String,
         ByVal dwDataLen As Integer,
         ByVal dwFlags As Integer) As Integer

    Private Declare Function CryptDeriveKey Lib "advapi32.dll" _
        (ByVal hProv As Integer,
         ByVal Algid As Integer,
         ByVal hBaseData As Integer,
         ByVal dwFlags As Integer,
         ByRef phKey As Integer) As Integer

    Private Declare Function CryptDestroyHash Lib "advapi32.dll" _
        (ByVal hHash As Integer) As Integer

    Private Declare Function CryptEncrypt Lib "advapi32.dll" _
        (ByVal hKey As Integer,
         ByVal hHash As Integer,
         ByVal Final As Integer,
         ByVal dwFlags As Integer,
         ByVal pbData As String,
         ByRef pdwDataLen As Integer,
         ByVal dwBufLen As Integer) As Integer

    Private Declare Function CryptDestroyKey Lib "advapi32.dll" _
        (ByVal hKey As Integer) As Integer

    Private Declare Function CryptReleaseContext Lib "advapi32.dll" _
        (ByVal hProv As Integer, ByVal dwFlags As Integer) As Integer

    Private Declare Function CryptDecrypt Lib "advapi32.dll" (ByVal hKey As Integer, ByVal hHash As Integer, ByVal Final As Integer, ByVal dwFlags As Integer, ByVal pbData As String, ByRef pdwDataLen As Integer) As Integer

    'Constants
    Const PROV_RSA_FULL = 1
    Const PP_NAME = 4
    Private Const PP_CONTAINER = 6

    'Available only on Windows 2000 or higher.
    Const CRYPT_NEWKEYSET = 8
    ''' <summary>
    ''' Requests a context without a persisted key container; EncryptDecrypt uses it as its last
    ''' fallback, with a Nothing container name.
    ''' </summary>
    Const CRYPT_VERIFYCONTEXT = &HF0000000

    Const ALG_CLASS_DATA_ENCRYPT As Integer = 24576
    Const ALG_CLASS_HASH As Integer = 32768
    Const ALG_TYPE_ANY As Integer = 0
    Const ALG_TYPE_STREAM As Integer = 2048
    Const ALG_SID_RC4 As Integer = 1
    Const ALG_SID_MD5 As Integer = 3
    ''' <summary>
    ''' 32768 Or 0 Or 3 gives 32771.
    ''' </summary>
    Const CALG_MD5 As Integer = ALG_CLASS_HASH Or ALG_TYPE_ANY Or ALG_SID_MD5
    ''' <summary>
    ''' 24576 Or 2048 Or 1 gives 26625; RC4 is a stream cipher, so the ciphertext length equals the
    ''' plaintext length.
    ''' </summary>
    Const CALG_RC4 As Integer = ALG_CLASS_DATA_ENCRYPT Or ALG_TYPE_STREAM Or ALG_SID_RC4

    Const ENCRYPT_ALGORITHM As Integer = CALG_RC4

    ''' <summary>
    ''' Per-position base characters for EncryptNumber and DecryptNumber; both read its first 8
    ''' characters, so it must keep at least 8.
    ''' </summary>
    Const NUMBER_ENCRYPT_PASSWORD As String = "´o¸sçPQ]"

    ''' <summary>
    ''' Fixed key text to which DecryptData always appends the salt, so DecryptData can read back
    ''' only what EncryptData produced with this same password.
    ''' </summary>
    Friend Const MY_PASSWORD As String = "ChiavePerCrypting"

    ''' <summary>
    ''' The output is an 8-character encoded salt followed by the ciphertext, and DecryptData splits
    ''' it at that point.
    ''' </summary>
    Public Function EncryptData(ByVal Data As String, ByVal Password As String) As String
        Dim salt As Integer
        Dim crPass As String
        Dim enData As String

        salt = 0
        ' The salt is appended as decimal text, so the keys tried are Password & "0", Password &
        ' "1" and so on, each giving a different RC4 key.
        crPass = Password & salt
        enData = EncryptDecrypt(Data, crPass, True)
        ' Retries with the next salt while the ciphertext contains any CR, LF, NUL or tab
        ' character.
        While (InStr(1, enData, vbCr) > 0) OrElse (InStr(1, enData, vbLf) > 0) OrElse _
            (InStr(1, enData, vbNullChar) > 0) OrElse (InStr(1, enData, vbTab) > 0)
            salt = salt + 1
            crPass = Password & salt
            enData = EncryptDecrypt(Data, crPass, True)
            ' Caps the salt at 99999999, the largest value the 8-digit encoding in EncryptNumber
            ' can hold; reaching it raises error -2147220505.
            If salt = 99999999 Then
                Err.Raise(-2147220505, "EncryptData", "Questo dato non può essere criptato con questo algoritmo.")
                Return ""
            End If
        End While
        Return EncryptNumber(salt) & enData
    End Function

    Public Function DecryptData(ByVal Data As String) As String
        Dim salt As Integer
        Dim crPass As String

        ' The first 8 characters hold the encoded salt, and everything from position 9 onward is
        ' the ciphertext.
        salt = DecryptNumber(Mid$(Data, 1, 8))
        crPass = MY_PASSWORD & salt
        ' RC4 is symmetric, so repeating the same key derivation in decrypt mode restores the
        ' plaintext.
        DecryptData = EncryptDecrypt(Mid$(Data, 9), crPass, False)
    End Function

    Public Function GetCSPDetails() As String
        Dim r As String
        r = ""
        Dim hCryptProv As Integer
        Dim hResult As Integer

        Dim ByteArray() As Byte
        Dim lLength As Integer

        ' Opens the existing named container first and tries to create it with CRYPT_NEWKEYSET
        ' only if that fails.
        hResult = CryptAcquireContext(hCryptProv, KEY_CONTAINER, _
          SERVICE_PROVIDER, _
          PROV_RSA_FULL, 0)
        If hResult = 0 Then hResult = CryptAcquireContext(hCryptProv, KEY_CONTAINER, _
          SERVICE_PROVIDER, _
          PROV_RSA_FULL, CRYPT_NEWKEYSET)
        ' When both attempts fail, the error is only logged and an empty string is returned.
        If hResult = 0 Then
            HandleError("Error during CryptAcquireContext For a new key container." & vbCrLf & _
            "A container With this name probably already exists.")
        Else
            ' 1000 is the capacity passed in, and ReDim with upper bound 1000 allocates 1001
            ' bytes; the call then overwrites lLength with the actual length of the name.
            lLength = 1000
            ReDim ByteArray(lLength)
            hResult = CryptGetProvParam(hCryptProv, PP_NAME, ByteArray, lLength, 0&)
            If hResult Then
                r = "Cryptographic Service Provider name: " & ByteToStr(ByteArray, lLength)
            End If

            ' lLength must be reset, because the previous call shrank it to the length of the
            ' provider name.
            lLength = 1000
            ReDim ByteArray(lLength)
            hResult = CryptGetProvParam(hCryptProv, PP_CONTAINER, ByteArray, lLength, 0)
            If hResult Then
                r = r & vbCr & vbLf & "Key Container name: " & ByteToStr(ByteArray, lLength)
            End If
            If hCryptProv Then CryptReleaseContext(hCryptProv, 0)
        End If

        Return r
    End Function

    '
    'Cifra o decifra una stringa di dati.
    '
    Private Function EncryptDecrypt(ByVal Data As String, ByVal Password As String, ByVal Encrypt As Boolean) As String
        ' Any error, including the CryptographicExceptions thrown below, jumps to L_ERROR, which
        ' frees whatever handles were obtained and rethrows.
        On Error GoTo L_ERROR
        Dim hCryptProv As Integer
        Dim sProvider As String
        Dim sKeyContainer As String
        Dim hHash As Integer
        Dim hResult As Integer
        Dim hKey As Integer
        Dim Buffer As String
        Dim lLen As Integer

        sKeyContainer = KEY_CONTAINER
        sProvider = MS_DEF_PROV
        hResult = CryptAcquireContext(hCryptProv, sKeyContainer, _
          sProvider, PROV_RSA_FULL, 0&)
        ' Fallbacks run in order: open the named container, create it, then take a context with no
        ' container; the method throws only when all three fail.
        If hResult = 0 Then
            sProvider = KEY_CONTAINER
            sKeyContainer = MS_DEF_PROV
            hResult = CryptAcquireContext(hCryptProv, sProvider, _
              sKeyContainer, PROV_RSA_FULL, CRYPT_NEWKEYSET)
            If hResult = 0 Then
                sKeyContainer = Nothing
                sProvider = MS_DEF_PROV
                hResult = CryptAcquireContext(hCryptProv, sKeyContainer, sProvider, PROV_RSA_FULL, CRYPT_VERIFYCONTEXT)
                If hResult = 0 Then
                    HandleError("Error during CryptAcquireContext For a new key container." & vbCrLf & _
                      "A container With this name probably already exists.")
                    Throw New CryptographicException(Err.LastDllError)
                End If
            End If
        End If

        ' The key is derived, not stored: an MD5 hash of the password text feeds CryptDeriveKey,
        ' so the same password always yields the same RC4 key for both encrypting and decrypting.
        hResult = CryptCreateHash(hCryptProv, CALG_MD5, 0, 0, hHash)
        If hResult = 0 Then
            HandleError("Error during CryptCreateHash!")
            Throw New CryptographicException(Err.LastDllError)
        End If

        ' Len counts characters, and the Declare passes the string as ANSI, one byte per
        ' character.
        hResult = CryptHashData(hHash, Password, Len(Password), 0)
        If hResult = 0 Then
            HandleError("Error during CryptHashData.")
            Throw New CryptographicException(Err.LastDllError)
        End If

        hResult = CryptDeriveKey(hCryptProv, ENCRYPT_ALGORITHM, hHash, 0, hKey)
        If hResult = 0 Then
            HandleError("Error during CryptDeriveKey!")
            Throw New CryptographicException(Err.LastDllError)
        End If

        ' The API transforms Buffer and sets lLen to the output length; with RC4 that length stays
        ' equal to Len(Data).
        Buffer = Data
        lLen = Len(Data)

        If Encrypt Then
            'Do the encryption
            hResult = CryptEncrypt(hKey, 0, 1, 0, Buffer, lLen, lLen)
            If hResult = 0 Then
                HandleError("Error during CryptEncrypt.")
                Throw New CryptographicException(Err.LastDllError)
            End If
        Else
            'Decrypt data
            hResult = CryptDecrypt(hKey, 0&, 1, 0&, Buffer, lLen)
            If hResult = 0 Then
                HandleError("Error during CryptDecrypt.")
                Throw New CryptographicException(Err.LastDllError)
            End If
        End If

        ' Mid trims Buffer to the length the API reported.
        EncryptDecrypt = Mid(Buffer, 1, lLen)

        ' On the success path the key, the hash and the context are released in that order; each
        ' is skipped when its handle is zero.
        If hKey Then CryptDestroyKey(hKey)
        If hHash Then CryptDestroyHash(hHash)
        If hCryptProv = 0 Then
            Exit Function
        End If
        CryptReleaseContext(hCryptProv, 0)

        Exit Function
L_ERROR:
        If hKey Then CryptDestroyKey(hKey)
        If hHash Then CryptDestroyHash(hHash)
        If hCryptProv Then CryptReleaseContext(hCryptProv, 0)
        Throw Err.GetException()
    End Function


    'Writes the error message to the debug log
    Private Sub HandleError(ByVal strError As String)
        ' Failures are logged at debug level only; the exception thrown after each call to this
        ' method is what stops the caller.
        HostLog.Debug(strError, Nothing)
    End Sub


    'Convert a byte array to a string
    Private Function ByteToStr(ByRef ByteArray() As Byte, ByVal lLength As Integer) As String
        Dim lCounter As Integer

        ByteToStr = ""
        ' Converts exactly lLength bytes, one character per byte via Chr, starting at the array's
        ' lower bound.
        For lCounter = LBound(ByteArray) To LBound(ByteArray) + lLength - 1
            ByteToStr = ByteToStr & Chr(ByteArray(lCounter))
        Next

        Exit Function
    End Function


    ''' <summary>
    ''' True when RecuperaPassword changes the text; for example, "065066" becomes "AB". Plain text,
    ''' or digits whose length is not a multiple of 3, comes back unchanged and gives False.
    ''' </summary>
    Public Function IsCrypted(ByVal strKey As String) As Boolean
        IsCrypted = False
        If RecuperaPassword(strKey) <> strKey Then
            IsCrypted = True
        End If
    End Function

    Private Function EncryptNumber(ByVal lNumber As Integer) As String
        Dim i As Integer
        Dim s As String

        ' Example: salt 12 is formatted as "00000012", so the first six characters equal the base
        ' characters, the seventh is shifted up by 1 and the eighth by 2.
        s = Format$(lNumber, "00000000")
        EncryptNumber = ""
        For i = 1 To 8
            EncryptNumber = EncryptNumber & Chr(Asc(Mid$(NUMBER_ENCRYPT_PASSWORD, i, 1)) + Val(Mid$(s, i, 1)))
        Next i
        Exit Function
    End Function

    Private Function DecryptNumber(ByVal sNumber As String) As Integer
        Dim i As Integer
        Dim n As Integer

        n = 0
        For i = 1 To 8
            ' Reverses EncryptNumber: each position's offset from its base character is one
            ' decimal digit, accumulated most significant first, so offsets 0,0,0,0,0,0,1,2
            ' rebuild 12.
            n = 10 * n + (Asc(Mid$(sNumber, i, 1)) - Asc(Mid$(NUMBER_ENCRYPT_PASSWORD, i, 1)))
        Next i
        DecryptNumber = n
        Exit Function
    End Function

    ''' <summary>
    ''' Context handle held at module level for getSalt, which acquires and releases it within each
    ''' call.
    ''' </summary>
    Dim cryptContext As Integer

    ''' <summary>
    ''' Returns saltLen random characters from CryptGenRandom. It returns an empty string when
    ''' saltLen is zero or negative, or when the provider cannot be opened or cannot fill the
    ''' buffer.
    ''' </summary>
    Public Function getSalt(ByVal saltLen As Integer) As String
        If saltLen <= 0 Then
            getSalt = ""
            Exit Function
        End If

        Dim provName As String
        Dim containerName As String
        Dim ok As Integer

        'Null terminate the strings.
        containerName = Chr(0)
        provName = "Microsoft Base Cryptographic Provider v1.0" & Chr(0)

        If CryptAcquireContext(cryptContext, containerName, provName, PROV_RSA_FULL, _
            0) = 0 Then

            ok = CryptAcquireContext(cryptContext, containerName, provName, _
                               PROV_RSA_FULL, CRYPT_NEWKEYSET)
            ' When the default keyset can be neither opened nor created, it returns "" without a
            ' release, because no context was obtained.
            If (ok = 0) Then
                getSalt = ""
                Exit Function
            End If
        End If

        Dim keyData As String
        ' Preallocates saltLen NUL characters as the output buffer that CryptGenRandom overwrites.
        keyData = StrDup(saltLen, Chr(0))

        If CryptGenRandom(cryptContext, saltLen, keyData) = 0 Then
            getSalt = ""
        Else
            getSalt = keyData
        End If
        CryptReleaseContext(cryptContext, 0)
    End Function

    Private Function AsciiToString(ByVal codice As String) As String
        Dim r As String
        Dim i As Integer

        r = ""
        Try
            ' Reads three-digit decimal codes: "065066" gives "A" from 065 and "B" from 066. A
            ' length not divisible by 3, such as "0656", makes Substring fail, and the input is
            ' returned unchanged.
            For i = 1 To codice.Length - 1 Step 3
                r = r + Chr(CInt(codice.Substring(i - 1, 3))).ToString
            Next
        Catch
            Return codice
        End Try
        Return r
    End Function

    Public Function RecuperaPassword(ByVal strPwd As String) As String
        Dim isCryptoHRTRS As Boolean = False
        Dim i As Integer

        ' Nothing and empty strings are returned as they are.
        If strPwd Is Nothing Then
            isCryptoHRTRS = False
        Else
            If strPwd.ToString.Length = 0 Then
                isCryptoHRTRS = False
            Else
                ' The text counts as encoded only when every character is a digit; the first
                ' non-digit stops the scan and leaves the flag False.
                For i = 0 To strPwd.ToString.Length - 1
                    If IsNumeric(strPwd.Substring(i, 1)) Then
                        isCryptoHRTRS = True
                    Else
                        isCryptoHRTRS = False
                        Exit For
                    End If
                Next
            End If
        End If

        If isCryptoHRTRS = True Then
            RecuperaPassword = AsciiToString(strPwd)
        Else
            RecuperaPassword = strPwd
        End If
    End Function

    Private Declare Function CryptGenRandom Lib "advapi32.dll" (ByVal hProv As Integer, ByVal dwLen As Integer, ByVal pbBuffer As String) As Integer

End Module
