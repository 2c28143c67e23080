Imports OpenNETCF
Imports OpenNETCF.Security.Cryptography

''' <summary>
''' Checks a device-bound key: the text before the first dash is read as an expiry date, and the key
''' must equal that prefix plus a digest of the prefix and device ID.
''' </summary>
Module DeviceIDModule

  Friend Function IsValidKey(ByVal Key As String) As Boolean
    If Key.IndexOf("-") = -1 Then Return False
    Dim tokens() As String = Key.Split("-")
    Dim mString As String = tokens(0) & "-"
    mString &= OpenNETCF.Win32.Core.GetDeviceID
    Dim mMd5 As New MD5CryptoServiceProvider()
    Dim i As Integer, hash() As Byte

    hash = mMd5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(mString))
    mString = tokens(0) & "-"

    ' Bytes are read last to first, each as one to three decimal digits.
    For i = hash.Length - 1 To 0 Step -1
      mString &= hash(i).ToString
    Next
    
    If mString.Length > 18 Then mString = mString.Substring(0, 18)

    ' Test Date 
    Dim ExpireDate As Date = New Date(tokens(0).Substring(4), tokens(0).Substring(2, 2), tokens(0).Substring(0, 2))
    If ExpireDate <= New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day) Then Return False

    Return (mString = Key)
  End Function

End Module
