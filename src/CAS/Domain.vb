Namespace Cylaza.Mediware.CAS.Domain

    Public Class MRDSettingsDto
        ''' <summary>
        ''' Filled by GetMRDSettngs from the first row of mrdsettings.
        ''' </summary>
        Public Property LastEMRConsultation As Boolean
    End Class

End Namespace
