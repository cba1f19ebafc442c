' Stand-in for the commercial licensing library that the program calls (Licensing.LicenseManager,
' LicenseState, KeyGenerator.Builder), written for this project. It holds no keys, so a licence is
' never approved: the program runs as a trial of ExpirationDays days, counted from the first use
' that this stand-in records on the machine.
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Text

Namespace LicenseState
    Public Enum Valid
        Trial
        Expired
        Approved
    End Enum
End Namespace

Namespace Licensing
    Public NotInheritable Class LicenseManager
        Private Shared ReadOnly current As New License

        Public Shared Function GetLicense() As License
            Return current
        End Function
    End Class

    Public Class License
        ''' <summary>Length of the trial in days.</summary>
        Public Property ExpirationDays As Integer = 30

        ''' <summary>The file that holds the date of the first use on this machine.</summary>
        Public ReadOnly Property RecordFile As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Licensing", "first-use")
            End Get
        End Property

        ''' <summary>Days since the first use; the first call on a machine records today.</summary>
        Public Function GetUsedDays() As Integer
            If Not File.Exists(RecordFile) Then
                Directory.CreateDirectory(Path.GetDirectoryName(RecordFile))
                File.WriteAllText(RecordFile, Date.Today.ToString("yyyy-MM-dd"))
            End If
            Dim firstUse = Date.ParseExact(File.ReadAllText(RecordFile).Trim, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
            Return Math.Max(0, CInt((Date.Today - firstUse).TotalDays))
        End Function

        Public Function GetState() As LicenseState.Valid
            If GetUsedDays() < ExpirationDays Then Return LicenseState.Valid.Trial
            Return LicenseState.Valid.Expired
        End Function

        ''' <summary>The properties of an approved licence; a trial has none.</summary>
        Public Function GetProperties() As SortedList
            Return New SortedList
        End Function
    End Class
End Namespace

Namespace KeyGenerator
    Public NotInheritable Class Builder
        ''' <summary>
        ''' A hash of the machine facts that the flags select, as five groups of four hex digits.
        ''' </summary>
        Public Shared Function Generate(ByVal machineName As Boolean, ByVal userName As Boolean, ByVal osVersion As Boolean,
                                        ByVal processorCount As Boolean, ByVal networkAddress As Boolean, ByVal domainName As Boolean) As String
            Dim facts As New StringBuilder
            If machineName Then facts.Append(Environment.MachineName).Append("|")
            If userName Then facts.Append(Environment.UserName).Append("|")
            If osVersion Then facts.Append(Environment.OSVersion.VersionString).Append("|")
            If processorCount Then facts.Append(Environment.ProcessorCount).Append("|")
            If networkAddress Then
                For Each nic In NetworkInterface.GetAllNetworkInterfaces()
                    If nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then facts.Append(nic.GetPhysicalAddress().ToString).Append("|")
                Next
            End If
            If domainName Then facts.Append(Environment.UserDomainName).Append("|")
            Dim hash As Byte()
            Using sha As SHA1 = SHA1.Create()
                hash = sha.ComputeHash(Encoding.UTF8.GetBytes(facts.ToString))
            End Using
            Dim hex As String = BitConverter.ToString(hash).Replace("-", "")
            Return String.Join("-", Enumerable.Range(0, 5).Select(Function(i) hex.Substring(i * 4, 4)))
        End Function
    End Class
End Namespace
