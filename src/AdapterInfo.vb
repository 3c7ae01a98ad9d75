Namespace mac

    ''' <summary>
    ''' This machine's network adapter, whose address the registration key is made for.
    ''' </summary>
    Public Class AdapterInfo

        ''' <summary>
        ''' The physical address of the first adapter that has one, as hex text, or "" when none
        ''' has. The tag names the caller's use and does not change the address.
        ''' </summary>
        Public Shared Function GetMac(ByVal tag As String) As String
            For Each adapter As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                Dim address As String = adapter.GetPhysicalAddress().ToString()
                If address.Trim("0"c) <> "" Then Return address
            Next
            Return ""
        End Function

    End Class

End Namespace
