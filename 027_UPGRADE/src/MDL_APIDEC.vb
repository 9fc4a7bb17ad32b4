' Declares the Win32 registry, SID, ACL and security descriptor functions and structures, and uses
' them in UpdateLicenseKeyPermissions to write a new DACL on one fixed HKEY_CLASSES_ROOT Licenses
' subkey. The routine builds the world SID, opens the key, reads the current descriptor with a
' size query and then a full call, and takes its DACL size. It then builds an ACL with room for
' the old DACL bytes plus one ACE, and adds an allow ACE granting GENERIC_ALL to that SID. Finally
' it attaches the ACL to a fresh descriptor, writes it to the key and closes the key. The
' structures hold pointers in 32-bit Integer fields.
Option Explicit On

Module MDL_APIDEC


    Public Const GMEM_MOVEABLE As Short = &H2
    Public Const LMEM_FIXED As Short = &H0
    Public Const LMEM_ZEROINIT As Short = &H40
    ''' <summary>
    ''' Zero-initialised fixed memory flags: 0 Or &amp;H40 gives &amp;H40.
    ''' </summary>
    Public Const LPTR As Integer = (LMEM_FIXED Or LMEM_ZEROINIT)

    ''' <summary>
    ''' Access mask bits; GENERIC_READ is bit 31, so as an Integer it is negative.
    ''' </summary>
    Public Const GENERIC_READ As Integer = &H80000000
    Public Const GENERIC_ALL As Integer = &H10000000
    Public Const GENERIC_EXECUTE As Integer = &H20000000
    Public Const GENERIC_WRITE As Integer = &H40000000

    Public Const DACL_SECURITY_INFORMATION As Short = &H4
    Public Const SECURITY_DESCRIPTOR_REVISION As Short = 1
    Public Const SECURITY_DESCRIPTOR_MIN_LENGTH As Short = 20
    Public Const ACL_REVISION2 As Short = 2
    Public Const ACL_REVISION As Short = 2
    Public Const MAXDWORD As Short = &HFFFFS
    Public Const SidTypeUser As Short = 1

    ''' <summary>
    ''' The last three names reuse the first three values, so Enterprise equals tsEnterp (1) and any
    ''' comparison treats them as the same member.
    ''' </summary>
    Public Enum tsIndApp
        tsBothApp   ' 0 
        tsEnterp    '1
        tsSprint    '2
        Jalvotro = tsBothApp
        Enterprise = tsEnterp
        Sprint = tsSprint
    End Enum

    Public Structure Modulo
        Dim Chiave As String
        Dim Label As String
        Dim Cartella1 As String
        Dim Cartella2 As String
        ''' <summary>
        ''' Holds one of the tsIndApp values 0 to 2.
        ''' </summary>
        Dim IndApp As tsIndApp
    End Structure

    Public Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Public Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Public Declare Function LookupAccountName Lib "advapi32.dll" Alias "LookupAccountNameA" (ByRef lpSystemName As String, ByVal lpAccountName As String, ByRef Sid As Object, ByRef cbSid As Integer, ByVal ReferencedDomainName As String, ByRef cbReferencedDomainName As Integer, ByRef peUse As Integer) As Integer
    Public Declare Function InitializeSecurityDescriptor Lib "advapi32.dll" (ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR, ByVal dwRevision As Integer) As Integer
    Public Declare Function GetSecurityDescriptorDacl Lib "advapi32.dll" (ByRef pSecurityDescriptor As Byte, ByRef lpbDaclPresent As Integer, ByRef pDacl As Integer, ByRef lpbDaclDefaulted As Integer) As Integer
    ''' <summary>
    ''' Both names bind GetFileSecurityA: the N form takes the descriptor buffer as a raw Integer
    ''' address, the other takes it through the first byte of a buffer.
    ''' </summary>
    Public Declare Function GetFileSecurityN Lib "advapi32.dll" Alias "GetFileSecurityA" (ByVal lpFileName As String, ByVal RequestedInformation As Integer, ByVal pSecurityDescriptor As Integer, ByVal nLength As Integer, ByRef lpnLengthNeeded As Integer) As Integer
    Public Declare Function GetFileSecurity Lib "advapi32.dll" Alias "GetFileSecurityA" (ByVal lpFileName As String, ByVal RequestedInformation As Integer, ByRef pSecurityDescriptor As Byte, ByVal nLength As Integer, ByRef lpnLengthNeeded As Integer) As Integer
    Public Declare Function GetAclInformation Lib "advapi32.dll" (ByVal pAcl As Integer, ByRef pAclInformation As Object, ByVal nAclInformationLength As Integer, ByVal dwAclInformationClass As Integer) As Integer
    Public Declare Function GetLengthSid Lib "advapi32.dll" (ByRef pSid As Object) As Integer
    Public Declare Function InitializeAcl Lib "advapi32.dll" (ByRef pAcl As Byte, ByVal nAclLength As Integer, ByVal dwAclRevision As Integer) As Integer
    Public Declare Function GetAce Lib "advapi32.dll" (ByVal pAcl As Integer, ByVal dwAceIndex As Integer, ByRef pace As Object) As Integer
    Public Declare Function AddAce Lib "advapi32.dll" (ByVal pAcl As Integer, ByVal dwAceRevision As Integer, ByVal dwStartingAceIndex As Integer, ByVal pAceList As Integer, ByVal nAceListLength As Integer) As Integer
    Public Declare Function AddAccessAllowedAce Lib "advapi32.dll" (ByRef pAcl As Byte, ByVal dwAceRevision As Integer, ByVal AccessMask As Integer, ByRef pSid As Object) As Integer
    Public Declare Function SetSecurityDescriptorDacl Lib "advapi32.dll" (ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR, ByVal bDaclPresent As Integer, ByRef pDacl As Byte, ByVal bDaclDefaulted As Integer) As Integer
    Public Declare Function SetFileSecurity Lib "advapi32.dll" Alias "SetFileSecurityA" (ByVal lpFileName As String, ByVal SecurityInformation As Integer, ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR) As Integer
    ''' <summary>
    ''' Copies cbCopy bytes from the raw address hpvSource into hpvDest; the routine below uses it
    ''' to read the SID bytes out of the pointer from AllocateAndInitializeSid.
    ''' </summary>
    Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvDest As Object, ByVal hpvSource As Integer, ByVal cbCopy As Integer)
    Public Declare Function RegGetKeySecurity Lib "advapi32.dll" (ByVal hKey As Integer, ByVal SecurityInformation As Integer, ByRef pSecurityDescriptor As Object, ByRef lpcbSecurityDescriptor As Integer) As Integer
    Public Declare Function RegSetKeySecurity Lib "advapi32.dll" (ByVal hKey As Integer, ByVal SecurityInformation As Integer, ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR) As Integer
    Public Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Public Declare Function ConvertSidToStringSid Lib "advapi32.dll" Alias "ConvertSidToStringSidA" (ByRef Sid As Object, ByRef SidString As String) As Integer
    Public Declare Function RegDeleteValue Lib "advapi32.dll" Alias "RegDeleteValueA" (ByVal hKey As Integer, ByVal lpValueName As String) As Integer
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    Public Declare Function AllocateAndInitializeSid Lib "advapi32.dll" (ByRef pIdentifierAuthority As SID_IDENTIFIER_AUTHORITY, ByVal nSubAuthorityCount As Byte, ByVal nSubAuthority0 As Integer, ByVal nSubAuthority1 As Integer, ByVal nSubAuthority2 As Integer, ByVal nSubAuthority3 As Integer, ByVal nSubAuthority4 As Integer, ByVal nSubAuthority5 As Integer, ByVal nSubAuthority6 As Integer, ByVal nSubAuthority7 As Integer, ByRef lpPSid As Integer) As Integer

    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    ''' <summary>
    ''' Registry calls return these codes directly; 122 from a size query means the needed length
    ''' has been written back.
    ''' </summary>
    Public Const ERROR_INSUFFICIENT_BUFFER As Short = 122
    Public Const ERROR_SUCCESS As Short = 0
    Public Const SECURITY_WORLD_RID As Short = &H0

    ''' <summary>
    ''' Information class passed to GetAclInformation so it fills an ACL_SIZE_INFORMATION.
    ''' </summary>
    Public Const AclSizeInformation As Short = 2
    Public Const SD_SIZE As Decimal = 65536 + 20

    ''' <summary>
    ''' Absolute descriptor layout: 1 + 1 + 2 + four 4-byte pointers = 20 bytes, matching
    ''' SECURITY_DESCRIPTOR_MIN_LENGTH.
    ''' </summary>
    Public Structure SECURITY_DESCRIPTOR
        Dim Revision As Byte
        Dim Sbz1 As Byte
        Dim Control As Short
        Dim Owner As Integer
        Dim Group As Integer
        Dim sACL As Integer
        Dim Dacl As Integer
    End Structure

    Public Structure SID_IDENTIFIER_AUTHORITY
        <VBFixedArray(6)> Dim Value() As Byte

        ''' <summary>
        ''' Value stays Nothing until this runs; ReDim Value(6) gives upper bound 6 as the
        ''' VBFixedArray attribute declares.
        ''' </summary>
        Public Sub Initialize()
            ReDim Value(6)
        End Sub
    End Structure

    Public Structure ACE_HEADER
        Dim AceType As Byte
        Dim AceFlags As Byte
        Dim AceSize As Short
    End Structure

    Public Structure ACL
        Dim AclRevision As Byte
        Dim Sbz1 As Byte
        Dim AclSize As Short
        Dim AceCount As Short
        Dim Sbz2 As Short
    End Structure

    ''' <summary>
    ''' Filled by GetAclInformation; AclBytesInUse is what the routine below uses to size the
    ''' replacement ACL.
    ''' </summary>
    Public Structure ACL_SIZE_INFORMATION
        Dim AceCount As Integer
        Dim AclBytesInUse As Integer
        Dim AclBytesFree As Integer
    End Structure

    ''' <summary>
    ''' Header (4) + Mask (4) + SidStart (4) = 12 bytes; SidStart is the first 4 bytes of the SID,
    ''' which the rest of the SID follows in memory.
    ''' </summary>
    Public Structure ACCESS_ALLOWED_ACE
        Dim Header As ACE_HEADER
        Dim Mask As Integer
        Dim SidStart As Integer
    End Structure

    Public Sub UpdateLicenseKeyPermissions()
        Dim rc As Integer, sd_len As Integer
        Dim bytes() As Byte, sid_copy() As Byte
        Dim Dacl_present As Integer, Dacl_defaulted As Integer
        Dim pDacl As Integer, key_hklm As Integer
        Dim Aclsize As ACL_SIZE_INFORMATION
        Dim new_ace As ACCESS_ALLOWED_ACE
        Dim SIDAdmin As SID_IDENTIFIER_AUTHORITY
        Dim SD As SECURITY_DESCRIPTOR
        Dim pSIDAdmin As Integer
        Dim iStat As Integer
        Dim cbAclSize As Integer


        ' Any runtime error below jumps to err_handler, which shows the error number and
        ' description.
        On Error GoTo err_handler

        'create and init the SID_IDENTIFIER_AUTHORITY
        'structure and allocate the SID with AllocateAndInitializeSid
        SIDAdmin.Value(0) = 0
        SIDAdmin.Value(1) = 0
        SIDAdmin.Value(2) = 0
        SIDAdmin.Value(3) = 0
        SIDAdmin.Value(4) = 0
        ' Authority bytes 0,0,0,0,0,1 with one subauthority of 0 (SECURITY_WORLD_RID) make the SID
        ' S-1-1-0; pSIDAdmin receives its address.
        SIDAdmin.Value(5) = 1
        iStat = AllocateAndInitializeSid(SIDAdmin, 1, 0, _
            0, 0, 0, 0, 0, 0, 0, pSIDAdmin)

        ' A nonzero return is an error code, so the routine leaves with no key opened.
        rc = RegOpenKey(HKEY_CLASSES_ROOT, _
            "Licenses\80E80EF0-DBBE-11D0-BCE2-00A0C90DCA10", key_hklm)
        If rc Then
            Exit Sub
        End If

        ' Get the current SD size.
        ReDim bytes(0)
        ' Size query: with a one-byte buffer and sd_len at 0, the call fails with 122 and writes
        ' the needed length into sd_len.
        rc = RegGetKeySecurity(HKEY_CLASSES_ROOT, _
            DACL_SECURITY_INFORMATION, bytes(0), sd_len)
        ' ReDim bytes(sd_len) gives sd_len + 1 elements, one byte more than asked for; the second
        ' call must then return ERROR_SUCCESS.
        If rc = ERROR_INSUFFICIENT_BUFFER Then
            ' The buffer wasn't big enough. Resize it to hold the SD.
            ReDim bytes(sd_len)

            ' Get the SD
            rc = RegGetKeySecurity(HKEY_CLASSES_ROOT, _
                DACL_SECURITY_INFORMATION, bytes(0), sd_len)
        End If

        ' See if RegGetKeySecurity succeeded.
        If rc <> ERROR_SUCCESS Then Exit Sub

        'initialize SD
        rc = InitializeSecurityDescriptor(SD, _
                SECURITY_DESCRIPTOR_REVISION)
        ' SD starts as an empty revision-1 descriptor; a zero return means failure.
        If rc = 0 Then Exit Sub

        'read DACL information from an SD to pAcl pointer
        rc = GetSecurityDescriptorDacl(bytes(0), _
            Dacl_present, pDacl, Dacl_defaulted)
        ' pDacl receives the address of the DACL inside the bytes buffer read above; Dacl_present
        ' 0 means no DACL, so there is nothing to size.
        If rc = 0 Then Exit Sub

        'is DACL present?
        If Dacl_present = 0 Then Exit Sub

        'Get the ACL size information.
        rc = GetAclInformation(pDacl, Aclsize, Len(Aclsize), AclSizeInformation)
        ' GetAclInformation returns nonzero on success; comparing with False tests for 0.
        If rc = False Then Exit Sub

        ' it seems we need to allow enough room for an ACCESS_ALLOWED_ACE structure
        ' However, we also to add room for the SID
        new_ace.Header.AceSize = Len(new_ace) + GetLengthSid(pSIDAdmin) - 4
        ' For example, if the old DACL uses 100 bytes, cbAclSize = 100 + 20 = 120.
        cbAclSize = Aclsize.AclBytesInUse + new_ace.Header.AceSize

        'allocate space for the new ACL,
        ReDim bytes(cbAclSize)

        'initialize new acl
        rc = InitializeAcl(bytes(0), cbAclSize, ACL_REVISION2)
        ' After this the SID is copied byte by byte into sid_copy so AddAccessAllowedAce gets the
        ' SID contents rather than the pointer value.
        If rc = 0 Then Exit Sub
        'Make room for a the SID and copy it to the ACCESS_ALLOWED_ACE structure.
        ReDim sid_copy(GetLengthSid(pSIDAdmin))
        'copy sid from admin pointer to sid_copy
        CopyMemory(sid_copy(0), pSIDAdmin, GetLengthSid(pSIDAdmin))

        'add the Allow to the new ACL with GENERIC_ALL access
        rc = AddAccessAllowedAce(bytes(0), ACL_REVISION2, GENERIC_ALL, sid_copy(0))
        ' The ACE carries GENERIC_ALL (&H10000000) for the copied SID; on failure control skips to
        ' closing the key.
        If rc = 0 Then GoTo GetOut2

        'Set the ACL on the SD.
        rc = SetSecurityDescriptorDacl(SD, 1, bytes(0), False)

        ' SD now holds the address of the bytes buffer as its DACL, so bytes must not be resized
        ' or replaced before RegSetKeySecurity reads it.
        If rc = 0 Then GoTo GetOut2

        ' Finally, Set the security on the registry key.
        rc = RegSetKeySecurity(key_hklm, _
            DACL_SECURITY_INFORMATION, SD)

' Reached on an ACE or DACL failure, or after RegSetKeySecurity, whose result is not checked.
GetOut2: ' close open objects
        RegCloseKey(key_hklm)
        Exit Sub

' Shows a critical OK-only message titled with LabelMsgboxApplicazione and then ends the routine.
err_handler:
        MsgBox("Errore: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, LabelMsgboxApplicazione)
    End Sub

End Module
