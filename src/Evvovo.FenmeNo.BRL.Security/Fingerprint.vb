' Wraps the FingerComLib Finger component for fingerprint capture, image display, biometric key
' encoding and decoding, key re-wrapping and creation of user fingerprint data files. Each method
' creates its own Finger instance, forwards its arguments, drops the reference and returns the
' component's result, so no state is kept between calls.
Imports System
Imports System.Runtime.InteropServices
Imports FingerComLib
Public Class Fingerprint
    ''' <summary>
    ''' Shared by every instance and starts False; none of this class's methods reads or changes it.
    ''' </summary>
    Public Shared FingerprintLogin As Boolean = False

    Public Function GetFinger(ByVal fingerprintImage As Byte(), ByVal fingerprintFeature As Byte()) As Integer
        Dim fingerObject As New Finger()

        Dim res As Integer = fingerObject.GetFinger(fingerprintImage, fingerprintFeature)

        ' Clearing the local only drops this reference; the underlying COM object is released when
        ' the runtime collects its wrapper, not at this line.
        fingerObject = Nothing
        Return res
    End Function
    Public Function DisplayImage(ByVal handle As Integer, ByVal width As Integer, ByVal height As Integer, ByVal fingerPrintImage As Byte()) As Integer
        Dim fingerObject As New Finger()

        Dim res As Integer = fingerObject.TiDisplayImage(handle, height, width, fingerPrintImage)

        fingerObject = Nothing
        Return res
    End Function

    Public Function GetFingerprintKey(ByVal keyLen As Integer, ByVal securityLevel As Short, ByVal fingerprintImage As Byte(), ByVal fingerprintFeature As Byte(), ByVal fingerprintKey As Byte(), ByRef fingerprintKeyLen As Integer) As Object
        Dim fingerObject As New Finger()

        ' The component's result is returned as Object without conversion, unlike GetFinger.
        ' fingerprintKeyLen is ByRef, so the call can change the caller's variable.
        Dim res As Object = fingerObject.TiBioKeyEnc(keyLen, securityLevel, fingerprintImage, fingerprintFeature, fingerprintKey, fingerprintKeyLen)

        fingerObject = Nothing
        Return res
    End Function

    Public Function GetKey(ByVal fingerprintKey As Byte(), ByVal fingerprintKeyLength As Integer, ByVal fingerprintImage As Byte(), ByVal fingerprintFeature As Byte(), ByVal key As Byte(), ByRef keyLength As Integer) As Object
        Dim fingerObject As New Finger()
        Dim res As Object = fingerObject.TiBioKeyDec(fingerprintKey, fingerprintKeyLength, fingerprintImage, fingerprintFeature, key, keyLength)

        fingerObject = Nothing
        Return res
    End Function

    Public Function GetUserFingerprintKey(ByVal globalFingerprintKey As Byte(), ByVal globalFingerprintKeyLength As Integer, ByVal globalFingerprintImage As Byte(), ByVal globalFingerprintFeature As Byte(), _
        ByVal fingerprintImage As Byte(), ByVal fingerprintFeature As Byte(), ByVal fingerprintKey As Byte(), ByRef fingerprintKeyLength As Integer) As Integer
        Dim fingerObject As New Finger()

        ' CULng throws OverflowException for a negative length, and CInt throws if the result lies
        ' outside Integer range. Both cases surface as exceptions rather than as status codes.
        Dim res As Integer = CInt(fingerObject.TiBioVaultChange(globalFingerprintKey, CULng(globalFingerprintKeyLength), globalFingerprintImage, globalFingerprintFeature, fingerprintImage, fingerprintFeature, fingerprintKey, fingerprintKeyLength))

        fingerObject = Nothing
        Return res
    End Function

    Public Function CreateUserFingerprintDatFile(ByVal datFile As String, ByVal flag As Integer, ByVal user As Byte(), ByVal password As Byte(), ByVal domain As Byte(), ByVal firstFingerprintKey As Byte(), _
        ByVal secondFingerprintKey As Byte(), ByVal firstFingerprintFeature As Byte(), ByVal secondFingerprintFeature As Byte(), ByVal state As Byte, ByVal passwordLength As Integer, ByVal domainLength As Integer, _
        ByVal firstFingerprintKeyLength As Integer, ByVal secondFingerprintKeyLength As Integer, ByVal res As Byte()) As Integer
        Dim fingerObject As New Finger()

        ' flag is narrowed with CUInt, so a negative flag throws OverflowException before the
        ' component is called.
        Dim flag1 As Integer = CInt(fingerObject.CreateFingerDat(datFile, CUInt(flag), user, password, domain, firstFingerprintKey, secondFingerprintKey, firstFingerprintFeature, secondFingerprintFeature, state, passwordLength, domainLength, firstFingerprintKeyLength, secondFingerprintKeyLength, res))

        fingerObject = Nothing
        Return flag1
    End Function

    ''' <summary>
    ''' This overload is for a record with one fingerprint. It supplies flag 1, state 1 and newly
    ''' allocated buffers for the rest. The caller's feature goes in as the first feature and a
    ''' separate 480-byte buffer as the second.
    ''' </summary>
    Public Function CreateUserFingerprintDatFile(ByVal datFile As String, ByVal user As Byte(), _
        ByVal firstFingerprintKey As Byte(), ByVal firstFingerprintFeature As Byte(), _
        ByVal firstFingerprintKeyLength As Integer) As Integer
        Dim fingerObject As New Finger()

        Dim domain(31) As Byte
        Dim res(750) As Byte
        Dim firstFingerprintFeature0(479) As Byte
        Dim state As Byte = 1
        ' &H3FFF is the upper bound, so the array has 16384 elements, matching the 16384 length
        ' passed below. Likewise domain(31) and password(31) hold 32 bytes each, matching the two
        ' lengths of 32.
        Dim secondFingerprintKey(&H3FFF) As Byte
        Dim password(31) As Byte


        Dim flag As Integer = CInt(fingerObject.CreateFingerDat(datFile, 1, user, password, domain, firstFingerprintKey, secondFingerprintKey, firstFingerprintFeature, _
            firstFingerprintFeature0, state, 32, 32, firstFingerprintKeyLength, 16384, res))

        fingerObject = Nothing
        Return flag
    End Function
End Class
