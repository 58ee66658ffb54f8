''' <summary>
''' Keyboard input language of the scanning screens: scanners type as a keyboard, so the assembly
''' screens switch input to English when they open.
''' </summary>
Public Module Language

    Private _english As InputLanguage

    ''' <summary>
    ''' The English input language; setting it makes it the current input language. Nothing (the
    ''' machine has no such language) changes nothing.
    ''' </summary>
    Public Property _englishInput As InputLanguage
        Get
            Return _english
        End Get
        Set(value As InputLanguage)
            _english = value
            If value IsNot Nothing Then InputLanguage.CurrentInputLanguage = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the installed input language whose culture's English name contains the given name
    ''' (case-insensitive), or Nothing.
    ''' </summary>
    Public Function GetInputLanguageByName(inputName As String) As InputLanguage
        For Each lang As InputLanguage In InputLanguage.InstalledInputLanguages
            If lang.Culture.EnglishName.ToLower.Contains(inputName.ToLower) Then
                Return lang
            End If
        Next
        Return Nothing
    End Function
End Module
