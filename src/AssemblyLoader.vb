Imports System.Reflection
Imports System.IO
Imports System.Security.Cryptography

Public Class AssemblyLoader
    Private Shared AssembliesDictionary As Dictionary(Of String, Assembly) = Nothing

    ''' <summary>
    ''' Loads an embedded assembly and records it by full name. Throws if ResourceName is not in the
    ''' manifest. FileName names the temp-folder copy used when in-memory loading fails.
    ''' </summary>
    Shared Sub LoadEmbeddedAssembly(ByVal ResourceName As String, ByVal FileName As String)
        If AssembliesDictionary Is Nothing Then
            AssembliesDictionary = New Dictionary(Of String, Assembly)()
        End If

        Dim AssembliesBytes() As Byte = Nothing
        Dim TempAssembly As Assembly = Nothing

        ' If this was a clean way to load an Assemblies from Embedded Resources, 
        ' as following lines shows in 4 lines of codes, this function doesn't need to be created
        Using ManifestResourceStream As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(ResourceName)
            If ManifestResourceStream Is Nothing Then
                Throw New Exception(ResourceName & " is not found in Embedded Resources.")
            End If

            AssembliesBytes = New Byte(CInt(ManifestResourceStream.Length) - 1) {}
            ManifestResourceStream.Read(AssembliesBytes, 0, CInt(ManifestResourceStream.Length))

            ' Any load failure is swallowed here and handled by the temp-file path below.
            Try
                TempAssembly = Assembly.Load(AssembliesBytes)
                ' A repeated load replaces the assembly recorded under the same full name.
                AssembliesDictionary(TempAssembly.FullName) = TempAssembly
                Return
            Catch ex As Exception
            End Try
        End Using

        ' The following code only executed if "Return" in Try block didn't call,
        ' that if "Assembly.Load(AssembliesBytes)" didn't work

        ' The Problem with Assembly.Load(AssembliesBytes) is that if the dll is 
        ' "mixed code" that is a mix of unmanaged and managed code, it can't be loaded that way
        ' Therefore need to save it to disk in Temp directory

        Dim NeedToDelete As Boolean = False
        Dim filePath As String = ""
        Using sha1 As New SHA1CryptoServiceProvider()
            Dim hash1 As String = BitConverter.ToString(sha1.ComputeHash(AssembliesBytes)).Replace("-", String.Empty)
            ' GetTempPath ends with a separator, so plain concatenation gives a valid path.
            filePath = Path.GetTempPath() & FileName

            If File.Exists(filePath) Then
                Dim filesBytes As Byte() = File.ReadAllBytes(filePath)
                Dim hash2 As String = BitConverter.ToString(sha1.ComputeHash(filesBytes)).Replace("-", String.Empty)

                ' A matching SHA1 means the temp file already holds these exact bytes, so it is
                ' reused. Otherwise it is overwritten.
                If hash1 = hash2 Then
                    NeedToDelete = True
                    GoTo [Continue]
                Else
                    NeedToDelete = False
                    GoTo [Continue]
                End If
            Else
                NeedToDelete = False
                GoTo [Continue]
            End If
        End Using
[Continue]:
        If NeedToDelete = False Then
            ' Save this to Temp directory
            File.WriteAllBytes(filePath, AssembliesBytes)
        End If

        TempAssembly = Assembly.LoadFile(filePath)
        AssembliesDictionary.Add(TempAssembly.FullName, TempAssembly)
        Return
    End Sub

    ''' <summary>
    ''' Needs the exact full display name used as the key. Returns Nothing for unknown names or
    ''' before any load.
    ''' </summary>
    Shared Function FindLoadedAssembly(ByVal AssemblyFullName As String) As Assembly
        If (AssembliesDictionary Is Nothing) OrElse (AssembliesDictionary.Count = 0) Then
            Return Nothing
        End If

        If AssembliesDictionary.ContainsKey(AssemblyFullName) = True Then
            Return AssembliesDictionary(AssemblyFullName)
        Else
            Return Nothing
        End If
    End Function

End Class
