''' <summary>
''' How an Amazon account is reached: a key or a named profile.
''' </summary>
Public Interface IAmazonCredentials
End Interface

Public Interface IAmazonKey
    Inherits IAmazonCredentials
    ReadOnly Property AccessKey As String
    ReadOnly Property SecretKey As String
End Interface

Public Interface IAmazonProfile
    Inherits IAmazonCredentials
    ReadOnly Property Name As String
End Interface

Public Class AmazonKey
    Implements IAmazonKey

    Public Property AccessKey As String Implements IAmazonKey.AccessKey
    Public Property SecretKey As String Implements IAmazonKey.SecretKey
End Class

Public Class AmazonProfile
    Implements IAmazonProfile

    Public Property Name As String Implements IAmazonProfile.Name
End Class
