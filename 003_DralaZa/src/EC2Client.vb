''' <summary>
''' Wraps an EC2 client built from an AmazonClient's credentials and region. Its describe calls each
''' send a default request and block on .Result until the response arrives. Instances are flattened
''' across reservations, and instance types are collected across pages. The other calls return the
''' list from their single response.
''' </summary>
Public Class EC2Client

    Public ReadOnly Property Client As Amazon.EC2.AmazonEC2Client

    Public Sub New(awsClient As AmazonClient)
        Me.Client = New Amazon.EC2.AmazonEC2Client(awsClient.Credentials, awsClient.Region)
    End Sub

    Public Function DescribeInstances() As List(Of Amazon.EC2.Model.Instance)
        Dim request As New Amazon.EC2.Model.DescribeInstancesRequest()
        ' Instances come back grouped by reservation, and SelectMany merges the groups. For
        ' example, two reservations of three instances each become one list of six.
        Return Me.Client.DescribeInstancesAsync(request).Result.Reservations.SelectMany(Function(r) r.Instances).ToList()
    End Function

    Public Function DescribeTags() As List(Of Amazon.EC2.Model.TagDescription)
        Dim request As New Amazon.EC2.Model.DescribeTagsRequest()
        Return Me.Client.DescribeTagsAsync(request).Result.Tags
    End Function

    Public Function DescribeVpcs() As List(Of Amazon.EC2.Model.Vpc)
        Dim request As New Amazon.EC2.Model.DescribeVpcsRequest()
        Return Me.Client.DescribeVpcsAsync(request).Result.Vpcs
    End Function

    Public Function DescribeSecurityGroups() As List(Of Amazon.EC2.Model.SecurityGroup)
        Dim request As New Amazon.EC2.Model.DescribeSecurityGroupsRequest()
        Return Me.Client.DescribeSecurityGroupsAsync(request).Result.SecurityGroups
    End Function

    Public Function DescribeRegions() As List(Of Amazon.EC2.Model.Region)
        Dim request As New Amazon.EC2.Model.DescribeRegionsRequest()
        Return Me.Client.DescribeRegionsAsync(request).Result.Regions
    End Function

    Public Function DescribeInstanceTypes() As List(Of Amazon.EC2.Model.InstanceTypeInfo)
        Dim instanceTypes As New List(Of Amazon.EC2.Model.InstanceTypeInfo)
        ' A Nothing token on the first request asks for the first page.
        Dim token As Object = Nothing
        Do
            Dim request As New Amazon.EC2.Model.DescribeInstanceTypesRequest With {
                .NextToken = token
            }
            Dim response = Me.Client.DescribeInstanceTypesAsync(request).Result
            instanceTypes.AddRange(response.InstanceTypes)
            ' The loop ends when a response has no NextToken. By then every page's types have been
            ' added to the same list, which is returned.
            token = response.NextToken
        Loop While token IsNot Nothing

        Return instanceTypes
    End Function

End Class
