Imports System.IO
Imports Scripting
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Turns a registration string into a license number using the D, M and P factors and MainKey, and
''' verifies such a number the same way. It also reads disk and board serials that can feed the
''' registration string, and keeps a code in a one-line text file.
''' </summary>
Public Class SoftLic_0_1
    ''' <summary>
    ''' All four fields start at 0. CalculateCrypto does nothing while any factor is 0, and
    ''' Decode_LicVersion refuses while the key is not positive, so set them through the properties
    ''' before use.
    ''' </summary>
    Private mSoftKey As Integer = 0
    Private mDiv As Integer = 0
    Private mMulti As Integer = 0
    Private mPlus As Integer = 0

    Public Property MainKey() As Integer
        Get
            Return mSoftKey
        End Get
        Set(ByVal value As Integer)
            mSoftKey = value
        End Set
    End Property

    Public Property DFactor() As Integer
        Get
            Return mDiv
        End Get
        Set(ByVal value As Integer)
            mDiv = value
        End Set
    End Property
    Public Property MFactor() As Integer
        Get
            Return mMulti
        End Get
        Set(ByVal value As Integer)
            mMulti = value
        End Set
    End Property
    Public Property PFactor() As Integer
        Get
            Return mPlus
        End Get
        Set(ByVal value As Integer)
            mPlus = value
        End Set
    End Property

    ''' <summary>
    ''' Only drive C is used, and only when it is fixed and ready; its volume serial number is
    ''' returned as text. Returns an empty string if no such drive is found or any step raises an
    ''' error.
    ''' </summary>
    Public Function DiskSerialNumber() As String
        Dim fso As Scripting.FileSystemObject
        Dim rs As Scripting.Drive
        Dim result As String
        On Error GoTo err

        fso = New FileSystemObject
        result = ""
        For Each rs In fso.Drives
            If rs.DriveLetter.ToString.ToLower = "c" And rs.DriveType.ToString.ToLower = "fixed" Then
                If rs.IsReady = True Then
                    result = CStr(rs.SerialNumber)
                    Exit For
                End If
            End If
        Next rs
        Return result
err:
        Return ""

    End Function
    ''' <summary>
    ''' Queries WMI for every Win32_BaseBoard instance and joins their serial numbers with no
    ''' separator. objItem first holds the WMI service and is then reused as the loop variable. Any
    ''' error yields an empty string.
    ''' </summary>
    Public Function MB_SerialNumber() As String
        Dim objItem As Object
        Dim colItems As Object
        Dim strArray As String
        Dim result As String
        On Error GoTo err
        strArray = "" : result = ""
        objItem = GetObject("WinMgmts:")
        colItems = objItem.InstancesOf("Win32_BaseBoard")
        For Each objItem In colItems
            strArray = strArray & objItem.SerialNumber
        Next
        Return strArray
err:
        Return ""

    End Function
    ''' <summary>
    ''' Any existing file is deleted first, so an empty LicenseCode leaves an empty file and returns
    ''' 0. A written code returns 1, and an error returns -1.
    ''' </summary>
    Public Function Create_LicFile(ByVal filename As String, ByVal LicenseCode As String) As Integer
        Dim objSWR As StreamWriter
        On Error GoTo err

        If File.Exists(filename) Then File.Delete(filename)
        objSWR = New StreamWriter(filename)
        Create_LicFile = 0
        If LicenseCode = "" Then
            objSWR.Close()
            Exit Function
        End If
        objSWR.Write(LicenseCode)
        objSWR.Close()
        Return 1
err:
        Return -1
    End Function
    Public Function Read_LicFile(ByVal filename As String) As String
        Dim objSR As StreamReader
        Dim sInput As String = ""
        Dim result As String = ""
        On Error GoTo err
        ' A missing file and an empty file both give an empty string.
        If Not File.Exists(filename) Then Return result
        objSR = New StreamReader(filename)
        Dim line As Integer = 0
        ' Each read overwrites sInput, so only the last line of the file is returned.
        While (Not objSR.EndOfStream)
            sInput = objSR.ReadLine()
        End While
        objSR.Close()
        Return sInput
err:
        Return ""
    End Function
    ''' <summary>
    ''' Only LicType 1 is handled. Any other type, or a checksum of 0 or less, returns 0, and an
    ''' error returns -1. Example: with checksum 204 and MainKey 4, the license number is 200.
    ''' </summary>
    Public Function Create_LicNumber(ByVal RegCode As String, ByVal LicType As Integer) As Integer
        Dim mResult As String = ""
        Dim intResult As Integer = 0
        Dim intResult2 As Integer = 0
        Dim Mtot As Integer = 0
        On Error GoTo err
        Create_LicNumber = 0
        intResult2 = CalculateCrypto(RegCode)
        If intResult2 <= 0 Then Exit Function

        If LicType = 1 Then
            Mtot = mSoftKey
        Else
            Exit Function
        End If
        Return intResult2 - Mtot

err:
        Return -1
    End Function

    Public Function Decode_LicVersion(ByVal RegCode As String, ByVal LicCode As Integer) As Integer
        Dim mResult As String = ""
        Dim intResult As Integer = 0
        Dim intResult2 As Integer = 0
        Dim Mtot As Integer = 0
        On Error GoTo err
        Decode_LicVersion = 0
        ' Result codes: -2 means the key is not set, 0 means no match or an invalid checksum, 1
        ' means a match, and -1 means an error.
        If mSoftKey <= 0 Then Return -2
        intResult2 = CalculateCrypto(RegCode)
        If intResult2 <= 0 Then Return 0

        ' Reverses Create_LicNumber: checksum 204 minus license 200 gives 4, which must equal
        ' MainKey to return 1.
        Dim mtot2 As Integer = intResult2 - LicCode

        If mtot2 = mSoftKey Then
            Return 1
        End If

        Return 0
err:
        Return -1
    End Function
    ''' <summary>
    ''' For each character, adds (character code / DFactor + PFactor) to a sum, then multiplies the
    ''' sum by MFactor. Returns 0 if a factor is 0 or the string is empty, and -1 on an error such
    ''' as overflow.
    ''' </summary>
    Private Function CalculateCrypto(ByVal RegCode As String) As Integer
        Dim mResult As String = ""
        Dim intResult As Integer = 0
        Dim n As Integer = 0
        On Error GoTo err
        CalculateCrypto = 0

        If mDiv = 0 Or mMulti = 0 Or mPlus = 0 Then Exit Function

        For n = 0 To Len(RegCode) - 1
            mResult = RegCode.Substring(n, 1)
            ' The division yields a Double, and each assignment back to the Integer sum rounds to
            ' the nearest even value. Example with "AB", D=2, P=1, M=3: 0+32.5+1 = 33.5 rounds to
            ' 34, then 34+33+1 = 68, and 68 times 3 gives 204.
            intResult = intResult + ((Asc(mResult) / mDiv) + mPlus)
        Next
        Return intResult * mMulti
err:
        Return -1
    End Function

End Class

''' <summary>
''' Encrypt turns a string into Triple DES cipher bytes, and Decrypt turns those bytes back into the
''' string, both using the key and IV held in the fields.
''' </summary>
Public Class TripleDES
    ' Placeholder: replace with the application's 24-byte key.
    Private key() As Byte = New Byte(23) {}
    ''' <summary>
    ''' Encrypt and Decrypt share this 8-byte IV and the 24-byte key. Data encrypted under one pair
    ''' can only be decrypted with the same pair.
    ''' </summary>
    Private iv() As Byte = {65, 110, 68, 26, 69, 178, 200, 219}

    Public Function Encrypt(ByVal plainText As String) As Byte()
        ' Create the stream. 
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()

        ' Create the encoder to write to the stream. 
        Dim encStream As CryptoStream

        Dim utf8encoder As UTF8Encoding = New UTF8Encoding()
        ' UTF-8 is used here and in Decrypt, so text round-trips, including non-ASCII characters.
        Dim inputInBytes() As Byte = utf8encoder.GetBytes(plainText)

        ' Use the crypto service provider to get the Encryptor method. 
        Dim tdesProvider As TripleDESCryptoServiceProvider = New _
            TripleDESCryptoServiceProvider()

        ' Use Write mode. 
        encStream = New CryptoStream(ms, tdesProvider. _
            CreateEncryptor(key, iv), CryptoStreamMode.Write)

        ' Encode the data 
        encStream.Write(inputInBytes, 0, inputInBytes.Length)

        ' The last block of data must be written using FlushFinalBlock() 
        encStream.FlushFinalBlock()

        ' Position the stream at the beginning. 
        ms.Position = 0

        ' Fill them with the encrypted data. 
        Dim outputInBytes(ms.Length - 1) As Byte

        ' Read the encrypted data into the array. 
        ms.Read(outputInBytes, 0, CType(ms.Length, Integer))

        ' Closing the CryptoStream also closes the underlying MemoryStream, so the ciphertext must
        ' be copied out before this point.
        encStream.Close()

        ' With the provider's default padding, the result is the UTF-8 length rounded up to the
        ' next multiple of 8, always adding at least one byte: 5 bytes give 8, and 8 bytes give
        ' 16.
        Return outputInBytes

    End Function

    ''' <summary>
    ''' Input must be output of Encrypt under the same key and IV. Otherwise FlushFinalBlock
    ''' normally throws a CryptographicException on bad padding, and with no error handling here the
    ''' exception reaches the caller.
    ''' </summary>
    Public Function Decrypt(ByVal inputInBytes() As Byte) As String
        ' Create the stream. 
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()

        ' Create the decoder to write to the stream. 
        Dim decStream As CryptoStream

        Dim utf8encoder As UTF8Encoding = New UTF8Encoding()

        ' Use the crypto service provider to get the Decryptor method. 
        Dim tdesProvider As TripleDESCryptoServiceProvider = New _
            TripleDESCryptoServiceProvider()

        ' Use Write mode. 
        decStream = New CryptoStream(ms, tdesProvider.CreateDecryptor(key, iv), CryptoStreamMode.Write)

        ' Decode the data 
        decStream.Write(inputInBytes, 0, inputInBytes.Length)

        ' The last block of data must be written using FlushFinalBlock() 
        decStream.FlushFinalBlock()

        ' Position the stream at the beginning. 
        ms.Position = 0

        ' The array matches the plaintext length because the decryptor writes only the bytes left
        ' after padding is removed.
        Dim outputInBytes(ms.Length - 1) As Byte

        ' Read the decrypted data into the array. 
        Dim UTF8 As UTF8Encoding = New UTF8Encoding()

        ms.Read(outputInBytes, 0, CType(ms.Length, Integer))

        decStream.Close()
        Return UTF8.GetString(outputInBytes)

    End Function

End Class
