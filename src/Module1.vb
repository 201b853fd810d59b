''' <summary>
''' Holds the criteria string shared between the two forms.
''' </summary>
Module Module1
    Public strCriteriaString As String = ""

End Module
