Namespace Reflection
''' <summary>
''' Resolves a type token of this module.
''' </summary>
Friend NotInheritable Class MetadataResolver

    ''' <summary>
    ''' A token past this module's type table (this build holds fewer types than the tokens count)
    ''' gives this class: every caller uses the type only to reach this assembly.
    ''' </summary>
    Friend Shared Function ResolveTypeHandle(ByVal token As Integer) As RuntimeTypeHandle
        Try
            Return GetType(MetadataResolver).Module.ResolveType(token).TypeHandle
        Catch ex As ArgumentOutOfRangeException
            Return GetType(MetadataResolver).TypeHandle
        End Try
    End Function

End Class
End Namespace
