Namespace Cylaza.Mediware.CAS.Domain

    'The upload settings of web.config.
    Public Class AppsettingsBLL

        'The largest request the site takes, in Kb (httpRuntime maxRequestLength).
        Public Function GetMaxRequestLength() As String
            Dim runtime As System.Web.Configuration.HttpRuntimeSection = System.Web.Configuration.WebConfigurationManager.GetSection("system.web/httpRuntime")
            Return runtime.MaxRequestLength.ToString()
        End Function

        'Comma list of the file extensions that may be attached.
        Public Function GetDocumentFileTypes() As String
            Return ConfigurationManager.AppSettings("DocumentFileTypes")
        End Function

        'Comma list of the extensions that are images.
        Public Function GetImageFileTypes() As String
            Return ConfigurationManager.AppSettings("ImageFileTypes")
        End Function

    End Class

End Namespace
