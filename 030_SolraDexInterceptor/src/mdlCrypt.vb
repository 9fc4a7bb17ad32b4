Option Explicit On

Imports System.Text.ASCIIEncoding
Imports System.Text.UnicodeEncoding
Imports System.Runtime.InteropServices
Imports System
Imports System.Security.Cryptography


''' <summary>
''' Wraps Windows CryptoAPI calls in advapi32 to RC4-encrypt strings under a key derived from an MD5
''' hash. A counter prefix keeps line-break, tab and null characters out of the ciphertext. The
''' module also reads provider details, makes random salt and turns all-digit strings back into
''' text.
''' </summary>
Public Module mdlCrypt

#Region " Variabili publiche "
    ''' <summary>
    ''' Declared Friend so other code in the assembly can pass it as the Password argument; the
    ''' functions here take the password as a parameter instead of reading this constant.
    ''' </summary>
    Friend Const MY_PASSWORD As String = "ChiavePerCrypting"
#End Region

#Region " Variabili private "
    ''' <summary>
    ''' Provider handle that only getSalt uses. Because it lives at module level, every call to
    ''' getSalt writes to and releases the same field.
    ''' </summary>
    Private cryptContext As Integer
#End Region

#Region " Costanti private "
    Private Const MS_DEF_PROV As String = "Microsoft Base Cryptographic Provider v1.0"
    ''' <summary>
    ''' Provider name passed to every CryptAcquireContext call in this module.
    ''' </summary>
    Private Const SERVICE_PROVIDER As String = "Microsoft Base Cryptographic Provider v1.0"
    ''' <summary>
    ''' Named key container that EncryptDecrypt and GetCSPDetails open first, creating it if the
    ''' open fails.
    ''' </summary>
    Private Const KEY_CONTAINER As String = "Metallica"
    'Parameters used for CryptAcquireContext
    Private Const PROV_RSA_FULL As Int32 = 1
    'Parameters used for CryptGetProvParam
    Private Const PP_NAME As Int32 = 4
    Private Const PP_CONTAINER As Int32 = 6
    'Parameters used for CryptAquireContext
    Private Const CRYPT_NEWKEYSET As Int32 = &H8
    Private Const CRYPT_VERIFYCONTEXT As Int32 = &HF0000000
    Private Const ALG_CLASS_DATA_ENCRYPT As Int32 = 24576
    Private Const ALG_CLASS_HASH As Int32 = 32768
    Private Const ALG_TYPE_ANY As Int32 = 0
    Private Const ALG_TYPE_STREAM As Int32 = 2048
    Private Const ALG_SID_RC4 As Int32 = 1
    Private Const ALG_SID_MD5 As Int32 = 3
    ''' <summary>
    ''' Evaluates to 32768 Or 0 Or 3 = 32771 (&amp;H8003), the hash algorithm id passed to
    ''' CryptCreateHash.
    ''' </summary>
    Private Const CALG_MD5 = (ALG_CLASS_HASH Or ALG_TYPE_ANY Or ALG_SID_MD5)
    ''' <summary>
    ''' Evaluates to 24576 Or 2048 Or 1 = 26625 (&amp;H6801), the RC4 id passed to CryptDeriveKey
    ''' through ENCRYPT_ALGORITHM.
    ''' </summary>
    Private Const CALG_RC4 = (ALG_CLASS_DATA_ENCRYPT Or ALG_TYPE_STREAM Or ALG_SID_RC4)
    Private Const ENCRYPT_ALGORITHM As Int32 = CALG_RC4 'choose stream cipher for speed
    ''' <summary>
    ''' Base string for EncryptNumber and DecryptNumber. Each of its first eight character codes is
    ''' shifted by one counter digit, so it must keep at least eight characters.
    ''' </summary>
    Private Const NUMBER_ENCRYPT_PASSWORD As String = "´o¸sçPQ]"

#End Region

#Region " Metodi privati "
    ''' <summary>
    ''' Each advapi32 declaration returns nonzero on success and zero on failure. With SetLastError
    ''' on, the Win32 code is available through Err.LastDllError. VBByRefStr parameters travel as
    ''' ANSI buffers that the API can write back into.
    ''' </summary>
    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function CryptAcquireContext(ByRef phProv As Int32, _
                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pszContainer As String, _
                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pszProvider As String, _
                                        ByVal dwProvType As Int32, _
                                        ByVal dwFlags As Int32) _
                                        As Int32

    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function CryptGetProvParam(ByVal hProv As Int32, _
                                         ByVal dwParam As Int32, _
                                         ByVal pbData() As Byte, _
                                         ByRef pdwDataLen As Int32, _
                                         ByVal dwFlags As Int32) _
                                         As Int32

    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function CryptCreateHash(ByVal hProv As Int32, _
                                     ByVal Algid As Int32, _
                                     ByVal hKey As Int32, _
                                     ByVal dwFlags As Int32, _
                                     ByRef phHash As Int32) _
                                     As Int32

    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function CryptHashData(ByVal hHash As Int32, _
                                    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pbData As String, _
                                    ByVal dwDataLen As Int32, _
                                    ByVal dwFlags As Int32) _
                                    As Int32

    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function CryptDeriveKey(ByVal hProv As Int32, _
                                      ByVal Algid As Int32, _
                                      ByVal hBaseData As Int32, _
                                      ByVal dwFlags As Int32, _
                                      ByRef phKey As Int32) _
                                      As Int32

    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function CryptDestroyHash(ByVal hHash As Int32) _
                                       As Int32

    End Function

    ''' <summary>
    ''' Writes the ciphertext back into pbData and the resulting length into pdwDataLen, within a
    ''' buffer of dwBufLen bytes.
    ''' </summary>
    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function CryptEncrypt(ByVal hKey As Int32, _
                                   ByVal hHash As Int32, _
                                   ByVal Final As Int32, _
                                   ByVal dwFlags As Int32, _
                                   <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pbData As String, _
                                   ByRef pdwDataLen As Int32, _
                                   ByVal dwBufLen As Int32) _
                                   As Int32

    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function CryptDestroyKey(ByVal hKey As Int32) _
                                     As Int32

    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function CryptReleaseContext(ByVal hProv As Int32, _
                                         ByVal dwFlags As Int32) _
                                         As Int32

    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function CryptDecrypt(ByVal hKey As Int32, _
                                   ByVal hHash As Int32, _
                                   ByVal Final As Int32, _
                                   ByVal dwFlags As Int32, _
                                   <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pbData As String, _
                                   ByRef pdwDataLen As Int32) _
                                   As Int32

    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
        Private Function CryptGenRandom(ByVal hProv As Int32, _
                                        ByVal dwLen As Int32, _
            <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pbBuffer As String) _
                                        As Int32
    End Function


#End Region

#Region " Metodi pubblici "
    ''' <summary>
    ''' Encrypts Data with Password followed by a counter starting at 0, and retries with the next
    ''' counter until the ciphertext contains no CR, LF, null or tab. For example, if counters 0 and
    ''' 1 produce a CR but 2 does not, the key text is Password &amp; "2". The result is the encoded
    ''' counter followed by the ciphertext.
    ''' </summary>
    Public Function EncryptData(ByVal Data As String, ByVal Password As String) As String

        Dim dataCrypted As String
        Dim newPassword As String
        Dim i As Integer = 0

        newPassword = Password & CStr(i)
        dataCrypted = EncryptDecrypt(Data, newPassword, True)

        Do While (InStr(1, dataCrypted, vbCr) > 0 _
                    Or InStr(1, dataCrypted, vbLf) > 0 _
                    Or InStr(1, dataCrypted, vbNullChar) > 0 _
                    Or InStr(1, dataCrypted, vbTab) > 0 _
                )

            i = i + 1
            newPassword = Password & CStr(i)
            dataCrypted = EncryptDecrypt(Data, newPassword, True)

            ' The loop stops once the counter reaches 99999999, the largest value that fits the
            ' eight-digit prefix, and raises error -2147220505.
            If i = 99999999 Then
                Err.Raise(-2147220505, "EncryptData", _
                          "Questo dato non può essere criptato con questo algoritmo.")
                Return ""
            End If

        Loop

        ' The prefix is always eight characters because EncryptNumber formats the counter to eight
        ' digits, and DecryptData depends on this fixed width.
        Return EncryptNumber(i) & dataCrypted

    End Function

    ''' <summary>
    ''' Reverses EncryptData. The first eight characters decode to the counter, which is appended to
    ''' Password to rebuild the same key, and the text from character 9 onward is decrypted. RC4 is
    ''' symmetric, so one routine serves both directions.
    ''' </summary>
    Public Function DecryptData(ByVal Data As String, ByVal Password As String) As String

        Dim passwordNumber As Integer
        Dim dataDecrypted As String
        Dim newPassword As String

        ' If Data has fewer than eight characters, Mid returns a shorter string, and DecryptNumber
        ' then fails when it calls Asc on an empty character.
        passwordNumber = DecryptNumber(Mid(Data, 1, 8))
        newPassword = Password & CStr(passwordNumber)
        dataDecrypted = EncryptDecrypt(Mid(Data, 9), newPassword, False)
        Return dataDecrypted

    End Function

    ''' <summary>
    ''' Opens the named key container, creating it if the first open fails. It then returns text
    ''' with the provider name and the container name read through CryptGetProvParam. If both opens
    ''' fail, it only writes a debug message.
    ''' </summary>
    Public Function GetCSPDetails() As String

        Dim phProv As Int32
        Dim strBuffer As String
        Dim lBuffSize As Int32
        Dim bBuff() As Byte

        Dim buffName As String
        Dim buffProv As String
        buffName = KEY_CONTAINER
        buffProv = SERVICE_PROVIDER

        If CBool(CryptAcquireContext(phProv, buffName, buffProv, PROV_RSA_FULL, 0)) = False AndAlso _
           CBool(CryptAcquireContext(phProv, buffName, buffProv, PROV_RSA_FULL, CRYPT_NEWKEYSET)) = False Then
            HandleError("Error during CryptAcquireContext For a new key container." & vbCrLf & "A container With this name probably already exists.")
        Else

            ' The buffer has 1001 bytes (0 To 1000) while 1000 is passed as its size.
            ' CryptGetProvParam overwrites lBuffSize with the length it actually wrote, and
            ' ByteToStr uses that length.
            lBuffSize = 1000
            ReDim bBuff(0 To lBuffSize)

            If CBool(CryptGetProvParam(phProv, PP_NAME, bBuff, lBuffSize, 0)) = True Then
                strBuffer = "Cryptographic Service Provider name: " & ByteToStr(bBuff, lBuffSize)
            End If

            ' The reset is needed because the previous call replaced lBuffSize with the length of
            ' the provider name.
            lBuffSize = 1000
            ReDim bBuff(0 To lBuffSize)

            If CBool(CryptGetProvParam(phProv, PP_CONTAINER, bBuff, lBuffSize, 0)) = True Then
                strBuffer = strBuffer & vbCrLf & "Key Container name: " & ByteToStr(bBuff, lBuffSize)
            End If

            ' The handle is released only if one was obtained, that is, if it is nonzero.
            If CBool(phProv) = True Then
                CryptReleaseContext(phProv, 0)
            End If

        End If
        Return strBuffer

    End Function

    ''' <summary>
    ''' Gets a provider in up to three attempts: open the named container, create it, or fall back
    ''' to a verify-only context with no container. It then hashes Password, derives an RC4 key from
    ''' that hash and encrypts or decrypts Data in place. RC4 keeps the length, so output and input
    ''' have the same number of characters.
    ''' </summary>
    Private Function EncryptDecrypt(ByVal Data As String, ByVal Password As String, ByVal Encrypt As Boolean) As String

        Dim phHash As Integer
        Dim phKey As Integer
        Dim phProv As Integer
        Dim lRet As Integer
        Dim phBuffer As String
        Dim dataLen As Integer

        ' Every Throw below jumps to EncryptDecrypt_Error, which frees the handles obtained so far
        ' and then rethrows.
        On Error GoTo EncryptDecrypt_Error

        Dim buffName As String
        Dim buffProv As String

        buffName = KEY_CONTAINER
        buffProv = SERVICE_PROVIDER
        lRet = CryptAcquireContext(phProv, buffName, buffProv, PROV_RSA_FULL, 0)

        If lRet = 0 Then
            buffName = KEY_CONTAINER
            buffProv = SERVICE_PROVIDER
            lRet = CryptAcquireContext(phProv, buffName, buffProv, PROV_RSA_FULL, CRYPT_NEWKEYSET)
            If lRet = 0 Then
                buffName = Nothing
                buffProv = SERVICE_PROVIDER
                lRet = CryptAcquireContext(phProv, buffName, buffProv, PROV_RSA_FULL, CRYPT_VERIFYCONTEXT)
                If lRet = 0 Then
                    HandleError("Error during CryptAcquireContext For a new key container." & vbCrLf _
                                 & "A container With this name probably already exists.")
                    Throw New CryptographicException(Err.LastDllError)
                End If
            End If
        End If

        lRet = CryptCreateHash(phProv, CALG_MD5, 0, 0, phHash)
        If lRet = 0 Then
            HandleError("Error during CryptCreateHash!")
            Throw New CryptographicException(Err.LastDllError)
        End If

        ' The key depends only on the Password text, so the same password and counter always give
        ' the same key stream. That is what lets DecryptData rebuild it.
        lRet = CryptHashData(phHash, Password, Len(Password), 0)
        If lRet = 0 Then
            HandleError("Error during CryptHashData.")
            Throw New CryptographicException(Err.LastDllError)
        End If

        lRet = CryptDeriveKey(phProv, ENCRYPT_ALGORITHM, phHash, 0, phKey)
        If lRet = 0 Then
            HandleError("Error during CryptDeriveKey!")
            Throw New CryptographicException(Err.LastDllError)
        End If

        ' The data is copied because CryptEncrypt and CryptDecrypt overwrite the buffer through
        ' the by-reference string.
        phBuffer = Data
        dataLen = Len(Data)

        If Encrypt = True Then
            ' Final is 1, so the whole string is handled in one call. The buffer length equals
            ' dataLen because a stream cipher adds no padding.
            lRet = CryptEncrypt(phKey, 0, 1, 0, phBuffer, dataLen, dataLen)
            If lRet = 0 Then
                HandleError("Error during CryptEncrypt.")
                Throw New CryptographicException(Err.LastDllError)
            End If
        Else
            lRet = CryptDecrypt(phKey, 0, 1, 0, phBuffer, dataLen)
            If lRet = 0 Then
                HandleError("Error during CryptDecrypt.")
                Throw New CryptographicException(Err.LastDllError)
            End If
        End If

        ' The result is cut to the length the API reported back in dataLen.
        EncryptDecrypt = Mid(phBuffer, 1, dataLen)

        ' Handles are freed in the reverse of the order they were created: key, then hash, then
        ' provider. A zero handle was never created and is skipped.
        If CBool(phKey) = True Then
            lRet = CryptDestroyKey(phKey)
        End If

        If CBool(phHash) = True Then
            lRet = CryptDestroyHash(phHash)
        End If

        If CBool(phProv) = True Then
            lRet = CryptReleaseContext(phProv, 0)
        End If

        Exit Function

EncryptDecrypt_Error:
        If CBool(phKey) = True Then
            CryptDestroyKey(phKey)
        End If
        If CBool(phHash) = True Then
            CryptDestroyHash(phHash)
        End If
        If CBool(phProv) = True Then
            CryptReleaseContext(phProv, 0)
        End If
        ' Err.GetException returns the exception that caused the jump, so callers see the original
        ' CryptographicException or runtime error.
        Throw Err.GetException()

    End Function

    ''' <summary>
    ''' Only prints to the debug output. It neither throws nor stops, so callers that must abort
    ''' throw right after calling it.
    ''' </summary>
    Private Sub HandleError(ByVal strError As String)
        Debug.Print(strError)
    End Sub

    ''' <summary>
    ''' Builds a string from the first lLength bytes, starting at the array's lower bound, with one
    ''' Chr per byte. For example, bytes 65 and 66 with lLength 2 give "AB".
    ''' </summary>
    Private Function ByteToStr(ByRef ByteArray() As Byte, ByVal lLength As Int32) As String
        Dim lIndex As Int32
        Dim strTemp As String

        strTemp = ""
        For lIndex = LBound(ByteArray) To LBound(ByteArray) + lLength - 1
            strTemp = strTemp & Chr(ByteArray(lIndex))
        Next lIndex

        ByteToStr = strTemp
    End Function

    ''' <summary>
    ''' Returns True when RecuperaPassword changes strKey. That happens only for a non-empty,
    ''' all-numeric string that AsciiToString turns into different text. Nothing, "" and other
    ''' strings give False.
    ''' </summary>
    Public Function IsCrypted(ByVal strKey As String) As Boolean

        Dim blnRet As Boolean = False
        Dim strDecrypted As String = RecuperaPassword(strKey)

        If strDecrypted <> strKey Then blnRet = True

        Return blnRet

    End Function


    ''' <summary>
    ''' Formats the counter as eight digits and shifts each base character code by the matching
    ''' digit. For example, 12 becomes "00000012", so the first six characters stay unchanged, the
    ''' seventh moves up by 1 and the eighth by 2.
    ''' </summary>
    Private Function EncryptNumber(ByVal lNumber As Integer) As String

        Dim lppcNumeroDaCave As String
        Dim lppcNumeroFinale As String
        Dim lIndex As Integer

        lppcNumeroDaCave = Format(lNumber, "00000000")
        lppcNumeroFinale = ""
        For lIndex = 1 To 8
            lppcNumeroFinale = lppcNumeroFinale & _
                Chr(Asc(Mid$(NUMBER_ENCRYPT_PASSWORD, lIndex, 1)) _
                  + Val(Mid$(lppcNumeroDaCave, lIndex, 1)) _
                )
        Next
        EncryptNumber = lppcNumeroFinale

    End Function

    ''' <summary>
    ''' Inverse of EncryptNumber: it subtracts each base character code from the input's code and
    ''' accumulates the resulting digits in base 10. Offsets 0,0,0,0,0,0,1,2 give 12.
    ''' </summary>
    Private Function DecryptNumber(ByVal sNumber As String) As Integer

        Dim lNumerino As Integer
        Dim lIndex As Integer

        lNumerino = 0
        For lIndex = 1 To 8
            lNumerino = 10 * lNumerino + _
                            ( _
                    Asc(Mid$(sNumber, lIndex, 1)) _
                    - Asc(Mid$(NUMBER_ENCRYPT_PASSWORD, lIndex, 1)) _
                            )
        Next
        DecryptNumber = lNumerino

    End Function

    ''' <summary>
    ''' Returns saltLen characters filled by CryptGenRandom, one random byte each, so the result may
    ''' contain nulls. It returns "" when saltLen is not positive, when no provider can be acquired
    ''' or when generation fails.
    ''' </summary>
    Public Function getSalt(ByVal saltLen As Int32) As String
        Dim Salt As String = vbNullChar
        Dim MS_DEF_PROV As String = SERVICE_PROVIDER & vbNullChar

        If saltLen <= 0 Then Return ""
        ' The handle goes into the shared module field, and it is released on both outcomes below.
        If CryptAcquireContext(cryptContext, Salt, MS_DEF_PROV, PROV_RSA_FULL, 0&) = 0 Then
            ' crypto context already exists. Pass CRYPT_NEWKEYSET to create a
            ' new key container The CALL To CryptAcquireContext And subsequently closes
            ' the key. If not already installed, you should add a check For a
            ' value res such that res <> NTE_BAD_KEYSET.
            If CryptAcquireContext(cryptContext, Salt, MS_DEF_PROV, PROV_RSA_FULL, CRYPT_NEWKEYSET) = 0 Then
                'Error could not create key, existed AndJust now got clobbered
                Return ""
            End If
        End If
        ' The buffer must already hold saltLen characters because CryptGenRandom writes into it in
        ' place.
        Salt = StrDup(saltLen, vbNullChar)
        If CryptGenRandom(cryptContext, saltLen, Salt) = 0 Then
            'Error could not generate random
            CryptReleaseContext(cryptContext, 0)
            Return ""
        Else
            'done
            CryptReleaseContext(cryptContext, 0)
            getSalt = Salt
        End If
    End Function

    ''' <summary>
    ''' Reads codice in groups of three digits and takes each group as a character code, so "065066"
    ''' gives "AB". When the length is 3n+1, the last digit is dropped. When it is 3n+2, Substring
    ''' fails and the input is returned unchanged, as happens with any other conversion error.
    ''' </summary>
    Private Function AsciiToString(ByVal codice As String) As String
        Dim sInterceptorEncriptSting As String = ""
        Try
            For i As Integer = 1 To codice.Length - 1 Step 3
                sInterceptorEncriptSting += Chr(codice.Substring(i - 1, 3)).ToString
            Next
        Catch
            Return codice
        End Try

        Return sInterceptorEncriptSting
    End Function

    ''' <summary>
    ''' Decodes the string through AsciiToString only when every character is numeric. Nothing, ""
    ''' and strings containing any other character are returned as given.
    ''' </summary>
    Public Function RecuperaPassword(ByVal strPwd As String) As String
        Dim i As Integer
        Dim bolConversionePossibile As Boolean = False

        If strPwd Is Nothing Then
            bolConversionePossibile = False
        ElseIf strPwd.ToString.Length = 0 Then
            bolConversionePossibile = False
        Else
            For i = 0 To strPwd.ToString.Length - 1
                If IsNumeric(strPwd.Substring(i, 1)) Then
                    bolConversionePossibile = True
                Else
                    bolConversionePossibile = False
                    ' The first non-numeric character settles the result, so the rest of the
                    ' string is not scanned.
                    Exit For
                End If
            Next

        End If

        If bolConversionePossibile Then
            Return AsciiToString(strPwd)
        Else
            'non è necessario conversione va già bene
            Return strPwd
        End If
    End Function
#End Region

End Module
