' Licence stand-in that always refuses: the product's key scheme is not part of this source.
' Generate never yields a key that a stored registration key can match, so every licence check
' (question-info page, Options key tab, web update) stays refused.
Module mdlKeygen

    Public Function Generate(ByVal sUserID As String) As String
        Return Nothing
    End Function

End Module
