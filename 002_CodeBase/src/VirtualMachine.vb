''' <summary>
''' Tells whether the program runs in a virtual machine, from the maker and model that the machine's
''' firmware reports (WMI on Windows, the DMI files elsewhere). GetVMInfo names the hypervisor
''' found, or NONE.
''' </summary>
Friend Class VirtualMachine
    Private Shared ReadOnly Hypervisors As String() = {"VMWARE", "VIRTUALBOX", "KVM", "QEMU", "XEN", "HYPER-V", "VIRTUAL MACHINE", "PARALLELS", "BOCHS"}

    Friend ReadOnly Property GetVMInfo As String
        Get
            Dim Maker As String = ""
            Try
                Using Searcher As New System.Management.ManagementObjectSearcher("SELECT Manufacturer, Model FROM Win32_ComputerSystem")
                    For Each Item As System.Management.ManagementObject In Searcher.Get()
                        Maker &= Item("Manufacturer") & " " & Item("Model") & " "
                    Next
                End Using
            Catch ex As Exception
                For Each DmiFile As String In {"/sys/class/dmi/id/sys_vendor", "/sys/class/dmi/id/product_name"}
                    If IO.File.Exists(DmiFile) Then Maker &= IO.File.ReadAllText(DmiFile) & " "
                Next
            End Try
            For Each Name As String In Hypervisors
                If Maker.ToUpperInvariant.Contains(Name) Then Return Name
            Next
            Return "NONE"
        End Get
    End Property
End Class
