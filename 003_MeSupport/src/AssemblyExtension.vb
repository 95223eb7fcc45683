''' <summary>
''' Walks an assembly's reference graph depth-first, loading each referenced assembly by full name
''' and adding its AssemblyName to a caller-supplied collection. It also reads the description
''' attribute of assemblies that have no public key token.
''' </summary>
Module AssemblyExtension
    ''' <summary>
    ''' Lấy danh sách các assembly được tham chiếu
    ''' </summary>
    Public Sub GetAllReferenceAssemblies(ByVal sourceAssembly As System.Reflection.Assembly, ByVal allowGacAssembly As Boolean, ByVal list As System.Collections.Generic.ICollection(Of System.Reflection.AssemblyName))
        If sourceAssembly Is Nothing Then
            Throw New System.ArgumentNullException("Source Assembly")
        End If
        If list Is Nothing Then
            Throw New System.ArgumentNullException("Destination List")
        End If
        ' The source is added before its references are visited, so the FullName check below sees
        ' it and reference cycles end; this add itself has no duplicate check.
        list.Add(sourceAssembly.GetName())
        ' GAC assemblies are still recorded, but their own references are followed only when
        ' allowGacAssembly is True.
        If allowGacAssembly OrElse Not sourceAssembly.GlobalAssemblyCache Then
            For Each referencedAssemblyName As System.Reflection.AssemblyName In sourceAssembly.GetReferencedAssemblies()
                If list.Where(Function(a) a.FullName = referencedAssemblyName.FullName).Count() = 0 Then
                    ' If a reference cannot be resolved, Load throws and the list keeps whatever
                    ' was added so far.
                    Dim referencedAssembly As System.Reflection.Assembly = System.Reflection.Assembly.Load(referencedAssemblyName.FullName)
                    GetAllReferenceAssemblies(referencedAssembly, allowGacAssembly, list)
                End If
            Next
        End If
    End Sub

    Public Function GetDescriptionOfReferenceAssembly(NameAssembly As System.Reflection.AssemblyName) As String
        Dim m_Description As String = ""

        Dim m_PublicKeyToken As Byte() = NameAssembly.GetPublicKeyToken()

        ' Only assemblies with an empty token (not strong-named) are loaded and read; every other
        ' one yields "".
        If m_PublicKeyToken.Length = 0 Then
            Dim m_Assembly As System.Reflection.Assembly = System.Reflection.Assembly.Load(NameAssembly.FullName)
            Dim ainfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(m_Assembly)
            m_Description = ainfo.Description
        End If
        Return m_Description
    End Function
End Module
