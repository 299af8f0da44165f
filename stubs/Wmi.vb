' Stand-in for WMI reached through GetObject("WinMgmts:") (MdlConnection.MacAddress): Mono has no
' WMI and its GetObject throws "Cannot create ActiveX component". This module's GetObject is found
' before Interaction.GetObject. For "WinMgmts:" it gives an object whose
' InstancesOf("Win32_BaseBoard") holds one board with SerialNumber = this machine's board serial
' (/sys/class/dmi/id/board_serial when readable, else /etc/machine-id); anything else goes on
' to Interaction.GetObject.
Public Module Wmi

    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If String.Compare(PathName, "WinMgmts:", True) = 0 AndAlso [Class] Is Nothing Then Return New WmiServices
        Return Interaction.GetObject(PathName, [Class])
    End Function

    Public Class WmiServices
        Public Function InstancesOf(ByVal ClassName As String) As Object
            If String.Compare(ClassName, "Win32_BaseBoard", True) <> 0 Then Throw New NotSupportedException("WMI class " & ClassName)
            Dim Boards As New List(Of BaseBoard)
            Boards.Add(New BaseBoard)
            Return Boards
        End Function
    End Class

    Public Class BaseBoard
        Public ReadOnly Property SerialNumber As String
            Get
                For Each F As String In {"/sys/class/dmi/id/board_serial", "/etc/machine-id"}
                    Try
                        Dim S As String = System.IO.File.ReadAllText(F).Trim()
                        If S <> "" Then Return S
                    Catch ex As Exception
                    End Try
                Next
                Return ""
            End Get
        End Property
    End Class
End Module
