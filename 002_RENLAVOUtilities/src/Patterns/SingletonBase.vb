Namespace Patterns
    ''' <summary>
    ''' Implements the SingletonBase Pattern.
    ''' </summary>
    ''' <typeparam name="T">The type of object producted by the factory method <see cref="Instance"/>.</typeparam>
    Public MustInherit Class SingletonBase(Of T As Class)

#Region " Fields "
        ''' <summary>
        ''' Default Lazy mode runs the factory on one thread only; a factory exception is cached and
        ''' rethrown on every later read.
        ''' </summary>
        Private Shared ReadOnly _instance As Lazy(Of T) = New Lazy(Of T)(Function() CreateInstanceOfT())
#End Region

#Region " Properties "
        ''' <summary>
        ''' Gets the lazy value for the Singleton Instance.
        ''' </summary>
        ''' <returns>Singleton.</returns>
        Public Shared ReadOnly Property Instance As T
            Get
                Return _instance.Value
            End Get
        End Property
#End Region

#Region " Methods "
        Private Shared Function CreateInstanceOfT() As T
            Try
                ' True allows a non-public parameterless constructor.
                Return TryCast(Activator.CreateInstance(GetType(T), True), T)
            Catch ex As Exception
                ' Keeps the original failure as inner exception.
                Throw New InvalidOperationException(String.Format(RES_SingletonBase_ExNoPublicParamlessCtor, GetType(T).Name), ex)
            End Try
        End Function
#End Region

    End Class
End Namespace
