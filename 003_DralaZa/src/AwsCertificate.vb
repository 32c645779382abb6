' Wraps an ACM certificate summary as a flat object with display-ready fields. Domain, status,
' issue date, expiry and type are copied once at construction, while CNAME is worked out from
' DomainName each time it is read.
Imports Sydadex.Common
Imports Sydadex.Sql

Public Class AwsCertificate

    Public Property DomainName As String
    Public Property Status As String
    Public Property CreationDate As Date
    Public Property ExpirationDate As Date
    Public Property CertificateType As String

    Public ReadOnly Property CNAME As String
        Get
            Return DomainName.Cname
        End Get
    End Property

    Private CertificateSummary As Amazon.CertificateManager.Model.CertificateSummary

    Public Sub New(cert As Amazon.CertificateManager.Model.CertificateSummary)
        Me.CertificateSummary = cert
        Me.DomainName = cert.DomainName
        ' Status and type enums are stored as their string names.
        Me.Status = cert.Status.ToString
        Me.CreationDate = cert.IssuedAt
        Me.ExpirationDate = cert.NotAfter.TruncateTime
        Me.CertificateType = cert.Type.ToString
    End Sub

End Class
