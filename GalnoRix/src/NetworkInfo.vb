''' <summary>
''' Structure Laptopnetwork and peripheral USB Ports
''' </summary>
Public Structure NetworkInfo

    Dim ComputerName As String
    Dim Adapters() As System.Net.NetworkInformation.NetworkInterface
    Dim NumberOfIPAdresses As Integer
    ''' <summary>
    ''' Arrays are Nothing in a new instance and must be allocated before use.
    ''' </summary>
    Dim IPAdress() As String
    Dim SubnetMask() As String
    Dim DefaultGateway() As String

End Structure
