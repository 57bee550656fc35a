' Stand-in for TalteVioEncryptions.BFE, the maker's licence library, which is not here.
' It gives this machine's licence ID. The maker's key format and secret are not here either, so
' DecryptActivationSerialNo decrypts no key: it always returns an empty text, which never passes
' the program's licence check. The program therefore stays unlicensed with this stand-in.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace TalteVioEncryptions

    Public Class BFE

        ' This machine's licence ID: a hash of the machine's identity, the same on every run.
        Public Function EncryptHardDiskKey(ByVal strKey As String) As String
            Dim strMachine As String = Environment.MachineName
            Try
                If File.Exists("/etc/machine-id") Then strMachine = File.ReadAllText("/etc/machine-id").Trim()
            Catch
            End Try
            Using oHash As MD5 = MD5.Create()
                Dim bytHash() As Byte = oHash.ComputeHash(Encoding.UTF8.GetBytes(strMachine & strKey))
                Return BitConverter.ToString(bytHash, 0, 8).Replace("-", "")
            End Using
        End Function

        ' No key can be decrypted without the maker's secret: the result is always empty.
        Public Function DecryptActivationSerialNo(ByVal strActivationKey As String, ByVal strDecrypted As String) As String
            Return ""
        End Function

    End Class

End Namespace
