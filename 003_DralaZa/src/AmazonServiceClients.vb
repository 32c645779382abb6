''' <summary>
''' The Amazon services that AmazonClient hands out but that nothing here calls yet: each is only
''' made from its parent client.
''' </summary>
Public Class IdentityManagementClient
    Public Sub New(client As AmazonClient)
    End Sub
End Class

Public Class SimpleEmailClient
    Public Sub New(client As AmazonClient)
    End Sub
End Class

Public Class ElasticBeanstalkClient
    Public Sub New(client As AmazonClient)
    End Sub
End Class

Public Class LoadBalancerClient
    Public Sub New(client As AmazonClient)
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
