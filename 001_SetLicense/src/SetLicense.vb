Module SetLicense

    ''' <summary>
    ''' Entry point: shows the licence dialog, which reads its arguments itself.
    ''' </summary>
    Sub Main(ByVal args As String())
        Application.Run(New LicenseInput())
    End Sub

End Module
