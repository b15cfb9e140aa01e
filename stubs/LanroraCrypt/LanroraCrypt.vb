' Stand-in for the outside LanroraCrypt library, which can't be had here. It keeps only the two
' members the program calls: LanroraEnCrypt turns text into registry-safe Base64 (AES with a new IV
' each time, sealed with an HMAC), and LanroraDeCrypt turns it back. Text that is not its own
' output throws (FormatException or CryptographicException).
Namespace LanroraCrypt

    Public Class LanroraCrypt

        Private Shared ReadOnly m_arrSecret As Byte() = Encoding.UTF8.GetBytes("LanroraCrypt stand-in")

        Public Function LanroraEnCrypt(ByVal sText As String) As String
            Using oAes As Aes = NewAes()
                Dim arrPlain As Byte() = Encoding.UTF8.GetBytes(sText)
                Dim arrCipher As Byte() = oAes.CreateEncryptor().TransformFinalBlock(arrPlain, 0, arrPlain.Length)
                Dim arrBody As Byte() = oAes.IV.Concat(arrCipher).ToArray()
                Return Convert.ToBase64String(arrBody.Concat(Seal(arrBody)).ToArray())
            End Using
        End Function

        Public Function LanroraDeCrypt(ByVal sText As String) As String
            Dim arrData As Byte() = Convert.FromBase64String(sText)
            If arrData.Length < 64 Then Throw New CryptographicException("The text is too short to be encrypted.")
            Dim arrBody As Byte() = arrData.Take(arrData.Length - 32).ToArray()
            If Not Seal(arrBody).SequenceEqual(arrData.Skip(arrBody.Length)) Then Throw New CryptographicException("The text was not encrypted here.")
            Using oAes As Aes = NewAes()
                oAes.IV = arrBody.Take(16).ToArray()
                Return Encoding.UTF8.GetString(oAes.CreateDecryptor().TransformFinalBlock(arrBody, 16, arrBody.Length - 16))
            End Using
        End Function

        Private Shared Function NewAes() As Aes
            Dim oAes As Aes = Aes.Create()
            oAes.Key = Derive("key")
            Return oAes
        End Function

        Private Shared Function Seal(ByVal arrBody As Byte()) As Byte()
            Using oMac As New HMACSHA256(Derive("mac"))
                Return oMac.ComputeHash(arrBody)
            End Using
        End Function

        Private Shared Function Derive(ByVal sPurpose As String) As Byte()
            Using oSha As SHA256 = SHA256.Create()
                Return oSha.ComputeHash(m_arrSecret.Concat(Encoding.UTF8.GetBytes(sPurpose)).ToArray())
            End Using
        End Function

    End Class

End Namespace
