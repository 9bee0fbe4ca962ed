Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

''' <summary>
''' Decrypts an encoded string with a fixed key and parses its dash-separated fields. The text
''' before the first dash is read at fixed offsets as two digits, two digits and a four-digit year.
''' The final section is read as a numeric cost factor. Every public method here goes through
''' Decoding first.
''' </summary>
Public Class SecurityDLL

    ''' <summary>
    ''' Returns an empty string only when decryption raises CryptographicException. Other exceptions
    ''' propagate to the caller, such as the FormatException that Convert.FromBase64String raises
    ''' for non-Base64 input.
    ''' </summary>
    Public Function Decoding(ByVal clientpassword As String) As String

        'pwd is the string to be decoded
        Dim pwd As String
        pwd = clientpassword

        Dim key As String = "<decryption-key>"
        ' Simple3Des turns the key string into the 3DES key and IV, so the input must have been
        ' encrypted with the same key string to decrypt.
        Dim src As Simple3Des = New Simple3Des(key)
        Try
            Decoding = src.DecryptData(pwd)
        Catch e As System.Security.Cryptography.CryptographicException
            Decoding = ""
        End Try
    End Function
    ''' <summary>
    ''' Returns True only if the decrypted text has at least two dashes and its first field is at
    ''' least ten characters long with Int16-convertible text at offsets 0-1 and 3-4. Any exception
    ''' during parsing yields False.
    ''' </summary>
    Public Function veryfyPassword(ByVal password As String) As Boolean
        Try
            Dim decryptedText As String = Decoding(password)
            Dim indexofdash As Integer
            Dim templength As Integer
            Dim restText As String
            Dim originalpassword As String
            Dim dateused As String
            Dim costfactor As String
            indexofdash = decryptedText.IndexOf("-")
            ' Worked example: for "A-B-C-D", restText is "B-C-D", originalpassword is "B",
            ' dateused is "C-D" and costfactor is "D". For "A-B-C", dateused is "C", IndexOf
            ' returns -1, and costfactor becomes the whole of "C".
            templength = decryptedText.Length - (indexofdash + 1)
            restText = decryptedText.Substring(indexofdash + 1, templength)
            indexofdash = restText.IndexOf("-")
            ' When the remainder has no second dash this becomes Substring(0, -1), which throws;
            ' the outer Catch turns that into False.
            originalpassword = restText.Substring(0, indexofdash)
            templength = restText.Length - originalpassword.Length
            dateused = restText.Substring(indexofdash + 1, templength - 1)
            'dateused still holds the factor, separated again by a dash
            indexofdash = dateused.IndexOf("-")
            costfactor = dateused.Substring(indexofdash + 1)

            'the date is the part before the first dash
            indexofdash = 0
            If (True) Then
                Try
                    indexofdash = decryptedText.IndexOf("-")
                    If indexofdash = -1 Then
                        Return False
                    Else
                        Dim datetobechecked_temp As String = decryptedText.Substring(0, indexofdash)
                        ' The fixed offsets 0, 3 and 6 require the first field to be at least ten
                        ' characters long; a shorter field throws and returns False.
                        Dim datetobcheckedDD As String = datetobechecked_temp.Substring(0, 2)
                        Dim datetobcheckedMM As String = datetobechecked_temp.Substring(3, 2)
                        Dim datetobcheckedYY As String = datetobechecked_temp.Substring(6, 4)

                        ' The Int16 conversions are what reject non-numeric text at offsets 0-1
                        ' and 3-4. The year substring is extracted but not converted, so only its
                        ' length matters.
                        Dim currentdate As String = Convert.ToInt16(datetobcheckedMM).ToString
                        Dim currentmonth As String = Convert.ToInt16(datetobcheckedDD).ToString
                        Dim currentyear As String = Convert.ToInt16(datetobcheckedMM).ToString


                        Return True

                    End If
                Catch ex As Exception
                    Return False
                End Try


            End If
            Return False

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Parses the same way as veryfyPassword and converts the last section with the current
    ''' culture's number format. Any exception returns 1.0, which is also what an empty decrypted
    ''' string produces, because its Substring call gets a length of -1.
    ''' </summary>
    Public Function RetrieveCostFactor(ByVal password As String) As Double
        Dim decryptedText As String
        Try
            decryptedText = Decoding(password)
            'the cost factor is the last section of the password
            Dim indexofdash As Integer
            Dim templength As Integer
            Dim restText As String
            Dim originalpassword As String
            Dim dateused As String
            Dim costfactor As String
            indexofdash = decryptedText.IndexOf("-")
            templength = decryptedText.Length - (indexofdash + 1)
            restText = decryptedText.Substring(indexofdash + 1, templength)
            indexofdash = restText.IndexOf("-")
            originalpassword = restText.Substring(0, indexofdash)
            templength = restText.Length - originalpassword.Length
            dateused = restText.Substring(indexofdash + 1, templength - 1)
            indexofdash = dateused.IndexOf("-")
            costfactor = dateused.Substring(indexofdash + 1)
            Return Convert.ToDouble(costfactor)
        Catch ex As Exception
            Return 1.0
        End Try
    End Function

    ''' <summary>
    ''' Treats the first field as an expiry and checks three conditions in order. It returns False
    ''' once the current year exceeds the four-digit year, or once the current month exceeds offsets
    ''' 0-1 within that year, or once the current day exceeds offsets 3-4 within that month.
    ''' Otherwise it returns True. Each test uses a strict greater-than, so the limit day itself
    ''' still passes.
    ''' </summary>
    Public Function veryfyPasswordWithDate(ByVal password As String) As Boolean

        ' Decoding runs outside the Try, so a FormatException from non-Base64 input reaches the
        ' caller instead of producing False.
        Dim decryptedText As String = Decoding(password)
        If (True) Then
            Try
                Dim indexofdash = decryptedText.IndexOf("-")

                If indexofdash = -1 Then
                    Return False
                Else
                    Dim datetobechecked_temp As String = decryptedText.Substring(0, indexofdash)
                    Dim datetobcheckedDD As String = datetobechecked_temp.Substring(0, 2)
                    Dim datetobcheckedMM As String = datetobechecked_temp.Substring(3, 2)
                    Dim datetobcheckedYY As String = datetobechecked_temp.Substring(6, 4)

                    Dim currentdate As String = Date.Now.Day.ToString
                    Dim currentmonth As String = Date.Now.Month.ToString
                    Dim currentyear As String = Date.Now.Year.ToString
                    'first check if the year has passed
                    If Convert.ToInt16(currentyear) > Convert.ToInt16(datetobcheckedYY) Then
                        Return False

                    End If
                    'then the month within the same year
                    If Convert.ToInt16(currentyear) = Convert.ToInt16(datetobcheckedYY) And Convert.ToInt16(currentmonth) > Convert.ToInt16(datetobcheckedDD) Then
                        Return False

                    End If

                    If Convert.ToInt16(currentyear) = Convert.ToInt16(datetobcheckedYY) And Convert.ToInt16(currentmonth) = Convert.ToInt16(datetobcheckedDD) And Convert.ToInt16(currentdate) > Convert.ToInt16(datetobcheckedMM) Then
                        Return False

                    End If

                    Return True
                End If
            Catch ex As Exception
                Return False

            End Try
        End If


    End Function

End Class

''' <summary>
''' Wraps a TripleDES provider whose key and IV are both derived deterministically in the
''' constructor. Two instances built from the same key string therefore decrypt the same input
''' identically.
''' </summary>
Public NotInheritable Class Simple3Des


    Private TripleDes As New TripleDESCryptoServiceProvider

    ''' <summary>
    ''' Hashes the UTF-16 bytes of the string with SHA-1, which gives 20 bytes. ReDim Preserve then
    ''' keeps the first length bytes or pads with zero bytes. With the default 192-bit key, length
    ''' is 24, so four zero bytes are appended; for the 64-bit block, length is 8 and the first 8
    ''' bytes are kept.
    ''' </summary>
    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()

        Dim sha1 As New SHA1CryptoServiceProvider

        ' Hash the key 
        Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        ' Truncate or pad the hash 
        ReDim Preserve hash(length - 1)
        Return hash
    End Function
    Sub New(ByVal key As String)
        ' Initialize the crypto provider.
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

 
    ''' <summary>
    ''' The input must be Base64 ciphertext produced with the same key and IV. FlushFinalBlock
    ''' strips the padding and throws CryptographicException if it is invalid, which Decoding
    ''' catches. The plaintext bytes are read back as UTF-16.
    ''' </summary>
    Public Function DecryptData(ByVal encryptedtext As String) As String
        ' Convert the encrypted text string to a byte array. 
        Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)

        ' Create the stream. 
        Dim ms As New System.IO.MemoryStream
        ' Create the decoder to write to the stream. 
        Dim decStream As New CryptoStream(ms, _
            TripleDes.CreateDecryptor(), _
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()

        ' Convert the plaintext stream to a string. 
        Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
    End Function

End Class
