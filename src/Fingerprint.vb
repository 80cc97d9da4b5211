Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' A stable id of this machine, built from facts that stay the same across starts: the machine
''' name, the processor count, the operating system platform and its word size.
''' </summary>
Public Module Fingerprint
    Public Function GetMachineId() As String
        Dim facts = String.Join("|", Environment.MachineName.ToUpperInvariant(), Environment.ProcessorCount,
                                Environment.OSVersion.Platform, Environment.Is64BitOperatingSystem)
        Using sha As SHA256 = SHA256.Create()
            Dim hash = sha.ComputeHash(Encoding.UTF8.GetBytes(facts))
            ' 16 bytes give 32 hex digits, e.g. 3F2A...; the same facts always give the same id.
            Return BitConverter.ToString(hash, 0, 16).Replace("-", "")
        End Using
    End Function
End Module
