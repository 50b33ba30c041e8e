Imports System.Collections.Generic
Imports System.Reflection
Imports RENLAVO.Utilities.Attributes

Namespace Shell
''' <summary>
''' Provides a representation of known root folder ids (GUIDs).
''' </summary>
Public NotInheritable Class KnownFolder

    Private Shared ReadOnly _dictionary As New Dictionary(Of Guid, String)

    ''' <summary>
    ''' Collects every public shared Guid field with its DisplayNameAttribute. A field without the
    ''' attribute throws, and two fields with the same Guid make Dictionary.Add throw. Either
    ''' failure stops the type from initializing.
    ''' </summary>
    Shared Sub New()

        For Each _field In GetType(KnownFolder).GetFields(BindingFlags.Static Or BindingFlags.Public)
            If _field.FieldType Is GetType(Guid) Then
                Dim currentFolder As Guid = CType(_field.GetValue(Nothing), Guid)
                Dim description As DisplayNameAttribute = CType(_field.GetCustomAttribute(GetType(DisplayNameAttribute)), DisplayNameAttribute)
                _dictionary.Add(currentFolder, description.Name)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gets the list of known root folders.
    ''' </summary>
    ''' <returns>Returns a dictionary containing the known folders.</returns>
    Public Shared ReadOnly Property Folders As Dictionary(Of Guid, String)
        Get
            ' This is the same dictionary used for lookups, so changes made by callers affect
            ' GetDisplayName.
            Return _dictionary
        End Get
    End Property

    ''' <summary>
    ''' Returns the display name of provided folder id.
    ''' </summary>
    ''' <param name="folderId">The folder id.</param>
    ''' <returns>Returns the folder name or if not found a string describing it accordingly.</returns>
    Public Shared Function GetDisplayName(folderId As Guid) As String
        Dim result As String = String.Empty

        If Not _dictionary.TryGetValue(folderId, result) Then
            ' Unknown ids return message text instead of an empty string or Nothing.
            Return String.Format("Unknown folder id: {0:D}", folderId)
        End If

        Return result
    End Function

End Class
End Namespace
