' Stand-in for the outside SoftActivate.Licensing library: KeyHelper.GetCurrentHardwareId, an id of this machine
' (20 characters in groups of 5) hashed from its name, processor count, OS and network card addresses, and the type
' LicenseTemplate that 004 declares a field of. No key is made or checked here.
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Text

Namespace SoftActivate.Licensing
    Public Class LicenseTemplate
    End Class

    Public NotInheritable Class KeyHelper
        Private Const Alphabet As String = "ABCDEFGHJKLMNPQRSTUVWXYZ23456789"

        Public Shared Function GetCurrentHardwareId() As String
            Dim facts As New StringBuilder()
            facts.Append(Environment.MachineName).Append("|"c).Append(Environment.ProcessorCount).Append("|"c).Append(Environment.OSVersion.Platform)
            Try
                For Each mac In NetworkInterface.GetAllNetworkInterfaces().
                        Where(Function(n) n.NetworkInterfaceType <> NetworkInterfaceType.Loopback).
                        Select(Function(n) n.GetPhysicalAddress().ToString()).Where(Function(a) a <> "").OrderBy(Function(a) a)
                    facts.Append("|"c).Append(mac)
                Next
            Catch ex As NetworkInformationException
            End Try
            Dim hash As Byte()
            Using sha = SHA256.Create()
                hash = sha.ComputeHash(Encoding.UTF8.GetBytes(facts.ToString()))
            End Using
            Dim id As New StringBuilder()
            For i = 0 To 19
                If i > 0 AndAlso i Mod 5 = 0 Then id.Append("-"c)
                id.Append(Alphabet(hash(i) Mod 32))
            Next
            Return id.ToString()
        End Function
    End Class
End Namespace
