Namespace MyEnumTools
    Public Class EnumDate
        ''' <summary>
        ''' Chooses the output form of ToMyWesternDate: slashes or digits only.
        ''' </summary>
        Public Enum DateSplitSymbol
            Slash                   'yyyy/MM/dd
            SlashDeleteFromStart    'yyyyMMdd
        End Enum
    End Class
End Namespace
