''' <summary>
''' Message texts used by the library's exceptions.
''' </summary>
Friend Module ResourceStrings

    ''' <summary>
    ''' {0} is the name of the type that could not be created.
    ''' </summary>
    Friend Const RES_SingletonBase_ExNoPublicParamlessCtor As String = "The type '{0}' has no parameterless constructor, or the constructor failed."

End Module
