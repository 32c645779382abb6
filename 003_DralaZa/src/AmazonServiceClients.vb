''' <summary>
''' The Amazon services that AmazonClient hands out but that nothing here calls yet: each holds
''' only its parent client.
''' </summary>
Public Class IdentityManagementClient
    Public ReadOnly Property AmazonClient As AmazonClient

    Public Sub New(client As AmazonClient)
        Me.AmazonClient = client
    End Sub
End Class

Public Class SimpleEmailClient
    Public ReadOnly Property AmazonClient As AmazonClient

    Public Sub New(client As AmazonClient)
        Me.AmazonClient = client
    End Sub
End Class

Public Class ElasticBeanstalkClient
    Public ReadOnly Property AmazonClient As AmazonClient

    Public Sub New(client As AmazonClient)
        Me.AmazonClient = client
    End Sub
End Class

Public Class LoadBalancerClient
    Public ReadOnly Property AmazonClient As AmazonClient

    Public Sub New(client As AmazonClient)
        Me.AmazonClient = client
    End Sub
End Class

''' <summary>
''' An object in an S3 bucket.
''' </summary>
Public Class AmazonS3FileLocation
    Public Property Bucket As Amazon.S3.Model.S3Bucket
    Public Property Key As String
End Class

''' <summary>
''' Marks a class that holds only shared members.
''' </summary>
Public Interface IStatic
End Interface
