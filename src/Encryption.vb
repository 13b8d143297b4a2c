Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reversible, deterministic encoding of the credentials the program keeps (saved settings and
''' logins, the broker's Redis password). The same text always gives the same result, so an encoded
''' user name can key a dictionary. It is AES with a fixed key of this program's own: it keeps the
''' saved values from being plain text and is no protection against a reader of this code.
''' </summary>
Public Module Encryption

    Private ReadOnly Key As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("CyteTro saved settings"))
    Private ReadOnly IV As Byte() = New Byte(15) {}

    ''' <summary>
    ''' Nothing and "" both give "".
    ''' </summary>
    Public Function encryptString(text As String) As String
        If String.IsNullOrEmpty(text) Then Return ""
        Using cipher As Aes = Aes.Create(), transform = cipher.CreateEncryptor(Key, IV)
            Dim data As Byte() = Encoding.UTF8.GetBytes(text)
            Return Convert.ToBase64String(transform.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    ''' <summary>
    ''' The inverse of encryptString. Text that encryptString did not write gives "".
    ''' </summary>
    Public Function decryptString(text As String) As String
        If String.IsNullOrEmpty(text) Then Return ""
        Try
            Using cipher As Aes = Aes.Create(), transform = cipher.CreateDecryptor(Key, IV)
                Dim data As Byte() = Convert.FromBase64String(text)
                Return Encoding.UTF8.GetString(transform.TransformFinalBlock(data, 0, data.Length))
            End Using
        Catch ex As FormatException
            Return ""
        Catch ex As CryptographicException
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' True only for a value written by encryptString("True") (or CStr(True)).
    ''' </summary>
    Public Function decryptBool(text As String) As Boolean
        Dim value As Boolean
        Boolean.TryParse(decryptString(text), value)
        Return value
    End Function

End Module
