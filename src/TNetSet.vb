' Reads, changes and restores the TCP/IP settings of one Ethernet adapter through the WMI classes
' Win32_NetworkAdapter and Win32_NetworkAdapterConfiguration, and logs each step to
' TUtilZipLine24.Log. PickAdapter chooses the adapter and records its Index and SettingID. It also
' uses RegValue to check whether DNS is automatic. StoreAdapter then copies that adapter's current
' addresses, gateways, DNS list and DHCP flag into the shared NetCfg field. SetStaticIP runs both
' and then applies new static settings, and RestoreAdapter later applies the saved copy again.
' Each WMI instance is found by comparing its Index with NetCfg.Index, so RestoreAdapter and the
' display methods depend on an earlier SetStaticIP (or PickAdapter plus StoreAdapter) call on the
' same TNetSet instance.
Imports System.Management
Imports System.Net


' In Windows 2000 EnableDHCP and EnableStatic are not recognized when imported WMI namespace
' and inserted code into project by clicking through the Project Add New Item dialog
' dynamic cast as object results: Error BC30456: 'EnableDHCP' is not a member of 'Object'
' code valid in Windows XP

Public Class TNetSet

    ''' <summary>
    ''' Saved copy of one adapter's settings. PickAdapter fills Index, SettingID, DNSAuto and
    ''' NetConnectionStatus, and StoreAdapter fills the rest. Array fields hold what WMI returned,
    ''' or Nothing when WMI reported no value.
    ''' </summary>
    Public Structure NetworkAdapterConfigObj
        Public Index As String                      ' DHCP - Win32_NetworkAdapterConfiguration Index
        Public SettingID As String                  ' DHCP - Win32_NetworkAdapterConfiguration SettingID
        Public DNSAuto As Boolean                   ' Registry SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\{Win32_NetworkAdapterConfiguration SettingID}\NameServer is empty

        Public MACAddress As String                 ' MAC - Win32_NetworkAdapterConfiguration MACAddress
        Public Description As String                ' "Out-Of-Box Smart Bus Device(Smart Card)"
        Public IPAddress As String()                ' {"10.43.44.66"}
        Public IPSubnet As String()                 ' {"255.255.255.0"}
        Public DefaultIPGateway As String()         ' {"10.43.44.1"}
        ''' <summary>
        ''' Holds the text of WMI's Boolean, "True" or "False", because VB converts the Boolean when
        ''' it is assigned. RestoreAdapter converts this text back to Boolean in its If test.
        ''' </summary>
        Public DHCPEnabled As String
        Public DNSServerSearchOrder As String()
        Public NetConnectionStatus As String        ' Win32_NetworkAdapter
    End Structure

    ''' <summary>
    ''' State shared by every method of the class. Index is the key that matches this record to a
    ''' live Win32_NetworkAdapterConfiguration instance.
    ''' </summary>
    Public NetCfg As NetworkAdapterConfigObj

    Public Sub SetStaticIP(ByVal IPList, ByVal SNList, ByVal Gateway, ByVal DNSList)

        Dim objWMIMC As System.Management.ManagementClass, objWMI, outParams As System.Management.ManagementBaseObject, colNAC As System.Management.ManagementObjectCollection
        Dim objWMINAC As System.Management.ManagementObject

        objWMIMC = New System.Management.ManagementClass("Win32_NetworkAdapterConfiguration")

        objWMI = Nothing
        outParams = Nothing

        ' Both calls must come before any change, so that the copy RestoreAdapter later applies is
        ' taken from the settings in place before the switch. Calling them after the change would
        ' save the new static values.
        PickAdapter()
        StoreAdapter()

        TUtilZipLine24.Log.Add("Changing to Static IP ... " & vbCrLf)

        ' Each configuration instance is checked, but only the one whose Index matches is changed.
        ' If none matches, nothing is changed and "done" is still logged.
        colNAC = objWMIMC.GetInstances()

        For Each objWMINAC In colNAC
            If objWMINAC.Item("Index") = NetCfg.Index Then
                ' Each WMI method needs a fresh parameter object built for that method name. The
                ' return values put in outParams are never read, so a rejected call shows only in
                ' the DisplayNetworkInfo output.
                objWMI = objWMINAC.GetMethodParameters("EnableStatic")
                objWMI.Item("IPAddress") = IPList
                objWMI.Item("SubnetMask") = SNList
                outParams = objWMINAC.InvokeMethod("EnableStatic", objWMI, Nothing)

                ' Gateway that is to be set
                objWMI = objWMINAC.GetMethodParameters("SetGateways")
                ' The gateway array and the metric array are paired by position, so one gateway
                ' gets one metric.
                objWMI.Item("DefaultIPGateway") = New String() {Gateway}
                objWMI.Item("GatewayCostMetric") = New Integer() {1}
                ' Set gateway and metric (1=lowest, 9999 = highest)
                outParams = objWMINAC.InvokeMethod("SetGateways", objWMI, Nothing)

                objWMI = objWMINAC.GetMethodParameters("SetDNSServerSearchOrder")
                objWMI.Item("DNSServerSearchOrder") = DNSList
                outParams = objWMINAC.InvokeMethod("SetDNSServerSearchOrder", objWMI, Nothing)

            End If
        Next
        TUtilZipLine24.Log.Add("done" & vbCrLf)


        ' The saved (before) settings are logged first, then the live (after) settings, so the log
        ' shows both for comparison.
        DisplayStoredInfo()
        DisplayNetworkInfo()

    End Sub

    ''' <summary>
    ''' Selects the adapter that SetStaticIP and RestoreAdapter act on. It sets NetCfg.Index from
    ''' Win32_NetworkAdapter, then looks up the matching SettingID, then reads the NameServer
    ''' registry value to decide DNSAuto. WMI query errors are shown in a message box rather than
    ''' passed to the caller.
    ''' </summary>
    Public Sub PickAdapter()


        Dim objWMIAdapterSearcher As System.Management.ManagementObjectSearcher
        Dim objWMIAdapter As System.Management.ManagementObject
        Dim AdapterCount As Integer = 0
        Dim LANCount As Integer = 0
        Dim EthernetCount As Integer = 0
        Dim Connection As String

        Dim objWMINASearcher As System.Management.ManagementObjectSearcher
        Dim objWMINA As System.Management.ManagementObject


        TUtilZipLine24.Log.Add("> Pick" & vbCrLf)

        ' If no adapter matches, or the query fails, Index stays "-1", which no configuration
        ' has, so the later steps change no adapter.
        NetCfg.Index = "-1"

        Try
            ' Pick Ethernet adapter on Local Area Connection
            objWMIAdapterSearcher = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_NetworkAdapter")

            TUtilZipLine24.Log.Add("-> Network Adapter" & vbCrLf)

            For Each objWMIAdapter In objWMIAdapterSearcher.Get()

                ' Every adapter WMI lists is counted, including those without a connection name.
                ' The three counts are only logged.
                AdapterCount = AdapterCount + 1

                Connection = objWMIAdapter.Item("NetConnectionID")
                ' VB string comparison treats Nothing as "", so adapters with a null or empty
                ' NetConnectionID are both skipped.
                If Connection <> Nothing Then
                    ' Contains also matches names such as "Local Area Connection 2". When several
                    ' Ethernet adapters match, each one overwrites NetCfg.Index, so the last one
                    ' listed is the one kept.
                    If Connection.Contains("Local Area Connection") Then
                        LANCount = LANCount + 1
                        ' Pick Ethernet (vs Token Ring, Fiber, ATM, etc.)
                        If objWMIAdapter.Item("AdapterType") = "Ethernet 802.3" Then
                            EthernetCount = EthernetCount + 1
                            NetCfg.Index = objWMIAdapter.Item("Index")
                            TUtilZipLine24.Log.Add("Index: " & NetCfg.Index & vbCrLf)
                            NetCfg.NetConnectionStatus = objWMIAdapter.Item("NetConnectionStatus")
                            TUtilZipLine24.Log.Add("NetConnectionStatus: " + NetCfg.NetConnectionStatus & vbCrLf)
                        End If
                    End If
                End If

            Next

            ' ********************** Get Network Adapter Configuration Settings for future use  
            ' Or at least initialize the structure

            TUtilZipLine24.Log.Add("Adapter count: " + AdapterCount.ToString() & vbCrLf)
            TUtilZipLine24.Log.Add("LAN count: " + LANCount.ToString() & vbCrLf)
            TUtilZipLine24.Log.Add("Ethernet count: " + EthernetCount.ToString() & vbCrLf)

            TUtilZipLine24.Log.Add("<- Network Adapter" & vbCrLf)

            ' A second pass over the configuration class maps the chosen Index to its SettingID,
            ' which names the adapter's key under the Tcpip Interfaces registry path.
            objWMINASearcher = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_NetworkAdapterConfiguration")

            TUtilZipLine24.Log.Add("-> Network Adapter Configuration" & vbCrLf)

            For Each objWMINA In objWMINASearcher.Get()
                ' If no configuration has this Index, SettingID keeps whatever value it held
                ' before this call.
                If objWMINA.Item("Index") = NetCfg.Index Then
                    NetCfg.SettingID = objWMINA.Item("SettingID")
                End If
            Next

            TUtilZipLine24.Log.Add("SettingID: " + NetCfg.SettingID & vbCrLf)

            Dim NameServer, regError As String

            regError = ""

            ' RegValue returns Nothing when the key or value is missing. The = "" test below
            ' treats Nothing like an empty string, so a missing NameServer also sets DNSAuto to
            ' True.
            NameServer = RegValue(Microsoft.Win32.RegistryHive.LocalMachine, "SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\" + NetCfg.SettingID + "\", "NameServer", regError)

            If NameServer = "" Then
                NetCfg.DNSAuto = True
                TUtilZipLine24.Log.Add("DNS Auto - On" & vbCrLf)
            Else
                NetCfg.DNSAuto = False
                TUtilZipLine24.Log.Add("DNS Auto - Off" & vbCrLf)
            End If

            ' EthernetCount is only counted inside the LAN test, so it never exceeds LANCount; the
            ' message warns but does not stop the caller.
            If LANCount < 1 Or EthernetCount < 1 Then
                MsgBox("No Ethernet Adapter Found!")
            End If

        Catch er As System.Management.ManagementException
            MsgBox("An error occurred while querying for WMI data: " + er.Message)
        End Try

        TUtilZipLine24.Log.Add("< Pick" & vbCrLf)

    End Sub

    ''' <summary>
    ''' Copies the live settings of the adapter chosen by PickAdapter into NetCfg, and so must run
    ''' after it. If no instance matches NetCfg.Index, every field keeps its earlier value.
    ''' </summary>
    Public Sub StoreAdapter()


        Dim objWMISearcher As System.Management.ManagementObjectSearcher
        Dim objWMI As System.Management.ManagementObject

        TUtilZipLine24.Log.Add("> Store" & vbCrLf)

        Try
            ' ********************** Get Network Adapter Configuration Settings
            objWMISearcher = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_NetworkAdapterConfiguration")
            TUtilZipLine24.Log.Add("-> Network Adapter Configuration" & vbCrLf)
            TUtilZipLine24.Log.Add("Store ... " & vbCrLf)


            For Each objWMI In objWMISearcher.Get()

                ' Store NIC values
                If objWMI.Item("Index") = NetCfg.Index Then
                    ' Re-reading Index stores WMI's own value back as text. It is the same number
                    ' the comparison just matched.
                    NetCfg.Index = objWMI.Item("Index")
                    NetCfg.MACAddress = objWMI.Item("MACAddress")
                    NetCfg.Description = objWMI.Item("Description")
                    NetCfg.DefaultIPGateway = objWMI.Item("DefaultIPGateway")
                    NetCfg.DHCPEnabled = objWMI.Item("DHCPEnabled")
                    NetCfg.DNSServerSearchOrder = objWMI.Item("DNSServerSearchOrder")
                    NetCfg.IPAddress = objWMI.Item("IPAddress")
                    NetCfg.IPSubnet = objWMI.Item("IPSubnet")
                End If
            Next

        Catch er As System.Management.ManagementException
            MsgBox("An error occurred while querying for WMI data: " + er.Message)
        End Try

        TUtilZipLine24.Log.Add("done" & vbCrLf)

        TUtilZipLine24.Log.Add("<- Network Adapter Configuration" & vbCrLf)

        TUtilZipLine24.Log.Add("< Store" & vbCrLf)
    End Sub


    ''' <summary>
    ''' Applies the copy taken by StoreAdapter to the adapter with NetCfg.Index. It re-enables DHCP
    ''' if DHCP was on or no real address was stored; otherwise it applies the saved static address,
    ''' gateways and DNS list. Afterwards it logs the live settings.
    ''' </summary>
    Public Sub RestoreAdapter()
        '		 3. Restore DHCP enabled status and enable DHCP if necessary.
        '3a. DNSServerSearchOrder	String[]	Array of DNS server IP Address		
        '3a. This tells Windows to search DNS servers in the order listed in this object property.		
        '3b. DefaultIPGateway	{10.43.44.1}	String[]	Array of IP Gateway		
        '3c. DHCPEnabled  indicates that DHCP was either enabled initially or was disabled after an IP address update		
        '3d. Index  If IP address was NOT obtained through DHCP determine the	appropriate Win32_NetworkAdapterConfiguration Index		

        Dim objWMIMC As System.Management.ManagementClass, objWMI, outParams As System.Management.ManagementBaseObject, colNAC As System.Management.ManagementObjectCollection
        Dim objWMINAC As System.Management.ManagementObject

        objWMIMC = New System.Management.ManagementClass("Win32_NetworkAdapterConfiguration")

        objWMI = Nothing
        outParams = Nothing

        TUtilZipLine24.Log.Add("-> Restore" & vbCrLf)
        TUtilZipLine24.Log.Add("Index: " + NetCfg.Index & vbCrLf)
        TUtilZipLine24.Log.Add("Description: " + NetCfg.Description & vbCrLf)
     
        Try

            colNAC = objWMIMC.GetInstances()

            For Each objWMINAC In colNAC

                If objWMINAC.Item("Index") = NetCfg.Index Then

                    ' OrElse: a DHCP adapter may have no address stored at all.
                    If NetCfg.DHCPEnabled OrElse NetCfg.IPAddress(0) = "0.0.0.0" Then

                        TUtilZipLine24.Log.Add("DHCP Enabled" & vbCrLf)

                        objWMI = objWMINAC.GetMethodParameters("EnableDHCP")
                        outParams = objWMINAC.InvokeMethod("EnableDHCP", objWMI, Nothing)

                        ' DNSAuto records whether the registry held no NameServer value when the
                        ' adapter was picked. That decides whether DNS goes back to automatic or
                        ' to the saved server list.
                        If NetCfg.DNSAuto Then
                            objWMI = objWMINAC.GetMethodParameters("SetDNSServerSearchOrder")
                            ' A null search order removes any statically set DNS servers, which
                            ' returns the adapter to DNS obtained automatically.
                            objWMI.Item("DNSServerSearchOrder") = Nothing
                            outParams = objWMINAC.InvokeMethod("SetDNSServerSearchOrder", objWMI, Nothing)
                        Else
                            objWMI = objWMINAC.GetMethodParameters("SetDNSServerSearchOrder")
                            objWMI.Item("DNSServerSearchOrder") = NetCfg.DNSServerSearchOrder
                            outParams = objWMINAC.InvokeMethod("SetDNSServerSearchOrder", objWMI, Nothing)
                        End If
                    Else

                        TUtilZipLine24.Log.Add("DHCP Disabled" & vbCrLf)

                        ' The saved IPAddress and IPSubnet arrays are sent as read from WMI, so
                        ' every address and mask pair the adapter had is restored together.
                        objWMI = objWMINAC.GetMethodParameters("EnableStatic")

                        objWMI.Item("IPAddress") = NetCfg.IPAddress
                        objWMI.Item("SubnetMask") = NetCfg.IPSubnet

                        TUtilZipLine24.Log.Add("Set IPs and SNs" & vbCrLf)
                        
                        outParams = objWMINAC.InvokeMethod("EnableStatic", objWMI, Nothing)

                        ' Gateway that is to be set
                        objWMI = objWMINAC.GetMethodParameters("SetGateways")

                        ' The saved gateway array is sent without a GatewayCostMetric entry,
                        ' unlike in SetStaticIP.
                        objWMI.Item("DefaultIPGateway") = NetCfg.DefaultIPGateway

                        TUtilZipLine24.Log.Add("Set Gateways" & vbCrLf)

                        outParams = objWMINAC.InvokeMethod("SetGateways", objWMI, Nothing)

                        objWMI = objWMINAC.GetMethodParameters("SetDNSServerSearchOrder")
                        objWMI.Item("DNSServerSearchOrder") = NetCfg.DNSServerSearchOrder

                        TUtilZipLine24.Log.Add("DNS Servers" & vbCrLf)

                        outParams = objWMINAC.InvokeMethod("SetDNSServerSearchOrder", objWMI, Nothing)
                    End If
                End If
            Next

        Catch er As System.Management.ManagementException
            MsgBox("An error occurred while querying for WMI data: " + er.Message)

        End Try
        TUtilZipLine24.Log.Add("<- Restore" & vbCrLf)

        ' Logs the live settings so that the result of the restore can be compared with the
        ' DisplayStoredInfo output.
        DisplayNetworkInfo()

    End Sub
    ''' <summary>
    ''' Logs the saved copy held in NetCfg, one line per array entry. A Nothing array still produces
    ''' its label with an empty value, so the log has the same labels either way.
    ''' </summary>
    Public Sub DisplayStoredInfo()

        Dim str As String
        Dim strip, sn As String()

        Try


            TUtilZipLine24.Log.Add("-> Display Stored Config" & vbCrLf)


            If NetCfg.DefaultIPGateway Is Nothing Then
                TUtilZipLine24.Log.Add("DefaultIPGateway: " & vbCrLf)
            Else
                For Each str In NetCfg.DefaultIPGateway
                    TUtilZipLine24.Log.Add("DefaultIPGateway: " + str & vbCrLf)
                Next str
            End If

            TUtilZipLine24.Log.Add("DHCPEnabled: " + NetCfg.DHCPEnabled & vbCrLf)

                If NetCfg.DNSServerSearchOrder Is Nothing Then
                    TUtilZipLine24.Log.Add("DNSServerSearchOrder: " & vbCrLf)
                Else
                    For Each str In NetCfg.DNSServerSearchOrder
                        TUtilZipLine24.Log.Add("DNSServerSearchOrder: " + str & vbCrLf)
                    Next str
                End If

                TUtilZipLine24.Log.Add("Index: " + NetCfg.Index & vbCrLf)

                If NetCfg.IPAddress Is Nothing Then
                    TUtilZipLine24.Log.Add("IPAddress: " & vbCrLf)
                Else
                    strip = NetCfg.IPAddress
                    For Each str In strip
                        TUtilZipLine24.Log.Add("IPAddress: " + str & vbCrLf)
                    Next str
                End If

                If NetCfg.IPSubnet Is Nothing Then
                    TUtilZipLine24.Log.Add("IPSubnet: " & vbCrLf)
                Else
                    sn = NetCfg.IPSubnet
                    For Each str In sn
                        TUtilZipLine24.Log.Add("IPSubnet: " + str & vbCrLf)
                    Next str
                End If
         

        Catch er As System.Management.ManagementException
            MsgBox("An error occurred while querying for WMI data: " + er.Message)
        End Try

        TUtilZipLine24.Log.Add("<- Display Stored Config" & vbCrLf)
    End Sub
    ''' <summary>
    ''' Queries WMI again for the instance matching NetCfg.Index and logs its current settings in
    ''' the same layout as DisplayStoredInfo, so the two blocks can be compared line by line.
    ''' </summary>
    Public Sub DisplayNetworkInfo()


        Dim str As String
        Dim strip, sn As String()

        TUtilZipLine24.Log.Add("-> Display Network Config" & vbCrLf)

        Try

            Dim objWMISearcher As System.Management.ManagementObjectSearcher
            Dim objWMI As System.Management.ManagementObject

            objWMISearcher = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_NetworkAdapterConfiguration")

            For Each objWMI In objWMISearcher.Get()

                If objWMI.Item("Index") = NetCfg.Index Then
                    If objWMI.Item("DefaultIPGateway") Is Nothing Then
                        TUtilZipLine24.Log.Add("DefaultIPGateway: " & vbCrLf)
                    Else
                        ' WMI returns these properties as Object, so they are cast to String()
                        ' before enumeration. The Nothing test above covers adapters that have no
                        ' value.
                        For Each str In CType(objWMI.Item("DefaultIPGateway"), String())
                            TUtilZipLine24.Log.Add("DefaultIPGateway: " + str & vbCrLf)
                        Next str
                    End If
                    TUtilZipLine24.Log.Add("DHCPEnabled: " + objWMI.Item("DHCPEnabled").ToString() & vbCrLf)
                    If objWMI.Item("DNSServerSearchOrder") Is Nothing Then
                        TUtilZipLine24.Log.Add("DNSServerSearchOrder: " & vbCrLf)
                    Else
                        For Each str In CType(objWMI.Item("DNSServerSearchOrder"), String())
                            TUtilZipLine24.Log.Add("DNSServerSearchOrder: " + str & vbCrLf)
                        Next str
                    End If
                    TUtilZipLine24.Log.Add("Index: " + objWMI.Item("Index").ToString() & vbCrLf)
                    If objWMI.Item("IPAddress") Is Nothing Then
                        TUtilZipLine24.Log.Add("IPAddress: " & vbCrLf)
                    Else
                        strip = objWMI.Item("IPAddress")
                        For Each str In strip
                            TUtilZipLine24.Log.Add("IPAddress: " + str & vbCrLf)
                        Next str
                    End If

                    If objWMI.Item("IPSubnet") Is Nothing Then
                        TUtilZipLine24.Log.Add("IPSubnet: " & vbCrLf)
                    Else
                        sn = objWMI.Item("IPSubnet")
                        For Each str In sn
                            TUtilZipLine24.Log.Add("IPSubnet: " + str & vbCrLf)
                        Next str
                    End If
                End If
            Next

        Catch er As System.Management.ManagementException
            MsgBox("An error occurred while querying for WMI data: " + er.Message)
        End Try
        TUtilZipLine24.Log.Add("<- Display Network Config" & vbCrLf)

    End Sub

    ''' <summary>
    ''' Reads one registry value as a String. It returns Nothing when the subkey or value is missing
    ''' or when an exception occurs. ErrInfo is set by reference to describe why no value came back.
    ''' </summary>
    Public Function RegValue( _
    ByVal Hive As Microsoft.Win32.RegistryHive, _
    ByVal Key As String, _
    ByVal ValueName As String, _
    ByRef ErrInfo As String) As String

        ' Registry root for the requested hive
        Dim CurrentRegistry As Microsoft.Win32.RegistryKey = Nothing

        ' Requested registry subkey
        Dim CurrentSubKey As Microsoft.Win32.RegistryKey

        Dim KeyValue As String = Nothing

        ' A hive not listed here leaves CurrentRegistry as Nothing. OpenSubKey then throws, the
        ' Catch block takes the exception, and ErrInfo gets the exception message.
        Select Case Hive
            Case Microsoft.Win32.RegistryHive.ClassesRoot
                CurrentRegistry = Microsoft.Win32.Registry.ClassesRoot
            Case Microsoft.Win32.RegistryHive.CurrentConfig
                CurrentRegistry = Microsoft.Win32.Registry.CurrentConfig
            Case Microsoft.Win32.RegistryHive.CurrentUser
                CurrentRegistry = Microsoft.Win32.Registry.CurrentUser
            Case Microsoft.Win32.RegistryHive.DynData
                CurrentRegistry = Microsoft.Win32.Registry.DynData
            Case Microsoft.Win32.RegistryHive.LocalMachine
                CurrentRegistry = Microsoft.Win32.Registry.LocalMachine
            Case Microsoft.Win32.RegistryHive.PerformanceData
                CurrentRegistry = Microsoft.Win32.Registry.PerformanceData
            Case Microsoft.Win32.RegistryHive.Users
                CurrentRegistry = Microsoft.Win32.Registry.Users
        End Select


        Try
            ' Opens the requested registry key. 
            CurrentSubKey = CurrentRegistry.OpenSubKey(Key)
            If CurrentSubKey IsNot Nothing Then
                ' If the value does not exist, .GetValue returns Nothing
                KeyValue = CurrentSubKey.GetValue(ValueName)
                CurrentSubKey.Close()
            End If
        Catch exc As Exception
            ' Catch any exception; probably the passed SubKey is invalid 
            ErrInfo = exc.Message
        Finally
            ' This test relies on the caller passing ErrInfo as "". For example, when the key
            ' opens but the value is absent, KeyValue stays Nothing (which compares equal to ""),
            ' so ErrInfo becomes the "No value found" message. An exception message already stored
            ' is kept.
            If ErrInfo = "" And KeyValue = "" Then
                ErrInfo = "No value found for requested registry key"
            End If
        End Try

        ' Nothing is returned for every failure or missing value, so callers should test the
        ' result with = "" as PickAdapter does.
        RegValue = KeyValue
    End Function

End Class
