' Lists ACM certificates for the credentials and region of a given AmazonClient and finds one by
' domain or CNAME. Each lookup goes through ListCertificates, which calls Certificates. So every
' call sends a new blocking request and never reuses earlier results.
Imports Sydadex.Sql

Public Class CertificateManagerClient

    Private ReadOnly AmazonClient As AmazonClient
    Public ReadOnly Property Client As Amazon.CertificateManager.AmazonCertificateManagerClient

    Friend Sub New(awsClient As AmazonClient)
        Me.AmazonClient = awsClient
        Me.Client = New Amazon.CertificateManager.AmazonCertificateManagerClient(awsClient.Credentials, awsClient.Region)
    End Sub

    Public Function Certificates() As IEnumerable(Of Amazon.CertificateManager.Model.CertificateSummary)

        Dim request As New Amazon.CertificateManager.Model.ListCertificatesRequest()

        ' Reading .Result blocks the calling thread until the list request finishes.
        Return Client.ListCertificatesAsync(request).Result.CertificateSummaryList

    End Function

    Public Function ListCertificates() As IEnumerable(Of AwsCertificate)

        Return Certificates.OrderBy(Function(cert) cert.DomainName).Select(Function(cert) New AwsCertificate(cert)).ToList

    End Function

    Public Function GetCertificate(domainName As String) As AwsCertificate
        ' SingleOrDefault returns Nothing when no domain matches and throws when more than one
        ' matches.
        Return ListCertificates().Where(Function(c) c.DomainName = domainName).SingleOrDefault
    End Function

    Public Function GetCertificateByCname(cname As String) As AwsCertificate
        Return ListCertificates().Where(Function(c) c.CNAME.EsEquivalente(cname)).SingleOrDefault
    End Function

End Class
