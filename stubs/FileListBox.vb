' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.FileListBox (the VB6 compatibility library,
' which Mono does not have): a ListBox of the names of the files in Path (the current folder at
' first) that match Pattern (wildcards * and ?, several separated by ";", letter case ignored).
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Class FileListBox
        Inherits System.Windows.Forms.ListBox

        Private FPath As String = System.IO.Directory.GetCurrentDirectory
        Private FPattern As String = "*.*"

        Public Property Path As String
            Get
                Return FPath
            End Get
            Set(ByVal Value As String)
                FPath = Value
                Refresh()
            End Set
        End Property

        Public Property Pattern As String
            Get
                Return FPattern
            End Get
            Set(ByVal Value As String)
                FPattern = Value
                Refresh()
            End Set
        End Property

        Public Overrides Sub Refresh()
            Items.Clear()
            Dim Folder As String = DataEngine.Engine.ResolvePath(FPath)
            If System.IO.Directory.Exists(Folder) Then
                Dim Files() As String = System.IO.Directory.GetFiles(Folder)
                Array.Sort(Files, StringComparer.OrdinalIgnoreCase)
                For Each F As String In Files
                    Dim N As String = System.IO.Path.GetFileName(F)
                    For Each P As String In FPattern.Split(";"c)
                        Dim Pat As String = LCase(Trim(P))
                        If Pat = "*.*" OrElse LCase(N) Like Pat Then
                            Items.Add(N)
                            Exit For
                        End If
                    Next
                Next
            End If
            MyBase.Refresh()
        End Sub
    End Class
End Namespace
