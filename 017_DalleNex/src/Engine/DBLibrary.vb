Option Strict Off
Option Explicit On

''' <summary>
''' The library as a whole: its version, and Unlock, the licence check a caller runs before using
''' the tables. A key is accepted only if it is one issued for this library; no key is issued with
''' this build, so every key is refused.
''' </summary>
Public NotInheritable Class DBLibrary

    Private Sub New()
    End Sub

    ''' <summary>The version of this library, from its assembly.</summary>
    Public Shared ReadOnly Property LibraryVersion() As String
        Get
            Return GetType(DBLibrary).Assembly.GetName().Version.ToString()
        End Get
    End Property

    ''' <summary>Throws UnauthorizedAccessException when the key is not one issued for this library.</summary>
    Public Shared Sub Unlock(ByVal Key As String)
        If Not IssuedKeys.Contains(If(Key, "")) Then
            Throw New UnauthorizedAccessException("The data library could not be unlocked: the key is not valid.")
        End If
    End Sub

    ''' <summary>The keys issued for this build: none.</summary>
    Private Shared ReadOnly IssuedKeys As New HashSet(Of String)

End Class
