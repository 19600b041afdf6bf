' Short helpers that turn a string into a number or its first character.
Namespace ProjectNotify
Module StringExt
    <Runtime.CompilerServices.Extension, Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
    Public Function ToInt32(value As String) As Integer
        ' Convert.ToInt32 returns 0 for Nothing and throws on non-numeric or out-of-range text.
        Return Convert.ToInt32(value)
    End Function

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
    Public Function ToInt64(value As String) As Long
        Return Convert.ToInt64(value)
    End Function

    <Runtime.CompilerServices.Extension, Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
    Public Function ToChar(value As String) As Char
        ' An empty string yields the null character, Chr(0).
        Return value.ToCharArray().FirstOrDefault()
    End Function

End Module
End Namespace
