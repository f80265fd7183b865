Module SetLicense

    ''' <summary>
    ''' Entry point does nothing; args is ignored.
    ''' </summary>
    Sub Main(ByVal args As String())
    End Sub

End Module
