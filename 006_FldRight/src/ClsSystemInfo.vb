Imports System.Management

Public Class ClsSystemInfo

    ''' <summary>
    ''' Collects hardware and operating-system details through WMI queries of the local machine. All
    ''' the queries run once in the constructor, so creating an instance is slow and throws if any
    ''' property read there fails. The read-only properties then return the cached strings.
    ''' </summary>
    Public Class SysInfoCls

        ''' <summary>
        ''' These searchers are field initializers, so they are created before the constructor body
        ''' runs. Their queries execute only when Get is called.
        ''' </summary>
        Private objOS As New ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem"), _
                objCS As New ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystem"), _
                objProID As New ManagementObjectSearcher(New SelectQuery("Win32_processor")), _
                objMotherboard As New ManagementObjectSearcher(New SelectQuery("Win32_BaseBoard"))

        ''' <summary>
        ''' The loop variables reuse these fields. When a query returns several instances, such as
        ''' multiple processors, the values from the last instance overwrite earlier ones.
        ''' </summary>
        Private objMgmt As ManagementObject, objProcessor As ManagementObject, _
                sProcessorId, sProcessorName, sMotherBoardID,
                sMotherBoardName, sManufacturer, sModel, sSystemtype, _
                sRAM, sOperatingSystem, sOSVersion, sComputerName, _
                sWindowsDir, sOSType, sMACAddress, sVolumeSerial, _
                sOperatingSystemFullName, sGet_OS_NAME As String

        Public Sub New()

            'Söker igenom Operating System information
            For Each objMgmt In objOS.Get()
                sOperatingSystem = objMgmt("name").ToString
                sOSVersion = objMgmt("version").ToString
                sComputerName = objMgmt("csname").ToString
                sWindowsDir = objMgmt("windowsdirectory").ToString
                ' Version 5.2 combined with a full name containing Windows XP is treated as
                ' 64-bit, and version 5.1 as 32-bit. Version 6 or later reads OSArchitecture. A
                ' 5.2 system whose name lacks Windows XP falls through to unknown. And evaluates
                ' all three tests, not just until one fails.
                If Environment.OSVersion.Version.Major.ToString() = "5" And Environment.OSVersion.Version.Minor.ToString() = "2" And My.Computer.Info.OSFullName.Contains("Windows XP") Then

                    sOSType = "64 Bit"

                ElseIf Environment.OSVersion.Version.Major.ToString() = "5" And Environment.OSVersion.Version.Minor.ToString() = "1" Then

                    sOSType = "32 Bit"

                ElseIf Environment.OSVersion.Version.Major >= 6 Then

                    ' OSArchitecture comes back as Object and is stored as a string through a
                    ' late-bound conversion.
                    sOSType = objMgmt("OSArchitecture")

                Else

                    sOSType = "Bit Version Unknown"

                End If
            Next

            ' Söker igenom Computer System Information
            For Each objMgmt In objCS.Get()

                sManufacturer = objMgmt("manufacturer").ToString
                sModel = objMgmt("model").ToString
                sSystemtype = objMgmt("systemtype").ToString
                ' Total physical memory is in bytes and is divided twice by 1024 to give MiB as a
                ' number string. For example, 8589934592 becomes 8192.
                sRAM = (objMgmt("totalphysicalmemory") / 1024 / 1024).ToString

            Next

            'Söker igenom Processor Information
            For Each objProcessor In objProID.Get()

                ' Convert.ToString returns an empty string when processorId is null, whereas
                ' calling ToString on it would throw.
                sProcessorId = Convert.ToString(objProcessor("processorId"))
                sProcessorName = objProcessor("name").ToString


            Next

            'Söker igenom Motherboard Information
            For Each objMgmt In objMotherboard.Get()

                ' The serial number is converted the same way, so a null value becomes an empty
                ' string.
                sMotherBoardID = Convert.ToString(objMgmt("SerialNumber"))
                sMotherBoardName = objMgmt("name").ToString


            Next

            ' Söker igenom Network Card information
            Dim objClass As New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim objCollection As ManagementObjectCollection = objClass.GetInstances
            Dim allMac As String = String.Empty
            For Each objItem As ManagementObject In objCollection

                ' Only the MAC of the first IP-enabled adapter is kept. Once allMac is set, later
                ' adapters are neither examined nor disposed.
                If allMac.Equals(String.Empty) Then

                    If CBool(objItem.Item("IPEnabled")) Then

                        allMac = objItem.Item("MacAddress").ToString()
                    End If

                    objItem.Dispose()
                End If

                ' Colons are removed, so 00:1A:2B:3C:4D:5E becomes 001A2B3C4D5E. If no adapter is
                ' IP-enabled, the result is empty.
                sMACAddress = allMac.Replace(":", String.Empty)
            Next

            'Söker igenom Volume Serial Number
            Dim mos As New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", "C"))
            mos.Get()
            sVolumeSerial = mos("VolumeSerialNumber").ToString()


            sOperatingSystemFullName = My.Computer.Info.OSFullName

        End Sub


        ''' <summary>
        ''' These properties declare no type, so callers receive Object holding the cached string,
        ''' or Nothing if the value was never set.
        ''' </summary>
        Public ReadOnly Property ProcessorId
            Get
                Return sProcessorId
            End Get
        End Property

        Public ReadOnly Property ProcessorName
            Get
                Return sProcessorName
            End Get
        End Property
        Public ReadOnly Property MotherBoardID
            Get
                Return sMotherBoardID
            End Get
        End Property
        Public ReadOnly Property MotherBoardName
            Get
                Return sMotherBoardName
            End Get
        End Property
        Public ReadOnly Property Manufacturer
            Get
                Return sManufacturer
            End Get
        End Property
        Public ReadOnly Property Model
            Get
                Return sModel
            End Get
        End Property
        Public ReadOnly Property Systemtype
            Get
                Return sSystemtype
            End Get
        End Property

        Public ReadOnly Property RAM
            Get
                Return sRAM
            End Get
        End Property

        Public ReadOnly Property OperatingSystem
            Get
                Return sOperatingSystem
            End Get
        End Property

        Public ReadOnly Property OSVersion
            Get
                Return sOSVersion
            End Get
        End Property
        Public ReadOnly Property ComputerName
            Get
                Return sComputerName
            End Get
        End Property

        Public ReadOnly Property WindowsDir
            Get
                Return sWindowsDir
            End Get
        End Property
        Public ReadOnly Property OSType
            Get
                Return sOSType
            End Get
        End Property
        Public ReadOnly Property MACAddress
            Get
                Return sMACAddress
            End Get
        End Property
        Public ReadOnly Property VolumeSerial
            Get
                Return sVolumeSerial
            End Get
        End Property

        Public ReadOnly Property OperatingSystemFullName
            Get
                Return sOperatingSystemFullName
            End Get
        End Property
        Public ReadOnly Property Get_OS_NAME
            Get
                Return sGet_OS_NAME
            End Get
        End Property

    End Class

End Class
