Imports System.Net
Imports System.Net.Http
Imports System.Runtime.CompilerServices

Public Module Extensiones

    ''' <summary>
    ''' UTF-8 text of the bytes.
    ''' </summary>
    <Extension()>
    Public Function GetString(bytes As Byte()) As String
        Dim decoded = Text.Encoding.UTF8.GetString(bytes)
        Return If(decoded.StartsWith(ChrW(&HFEFF)), decoded.Substring(1), decoded)
    End Function

    <Extension()>
    Public Function ToInt(value As Double) As Integer
        Return CInt(value)
    End Function

    ''' <summary>
    ''' The quotient, or 0 when the divisor is 0 (a rate over no time).
    ''' </summary>
    <Extension()>
    Public Function Divide(dividend As Double, divisor As Double) As Double
        Return If(divisor = 0, 0, dividend / divisor)
    End Function

    <Extension()>
    Public Function Divide(dividend As Long, divisor As Double) As Double
        Return CDbl(dividend).Divide(divisor)
    End Function

    <Extension()>
    Public Function MilisecondsElapsed(start As Date) As Long
        Return CLng((Date.Now - start).TotalMilliseconds)
    End Function

    <Extension()>
    Public Function SecondsElapsed(start As Date, decimals As Integer) As Double
        Return Math.Round((Date.Now - start).TotalSeconds, decimals)
    End Function

    <Extension()>
    Public Function IfIsNull(Of T)(value As Object, valueIfNull As T) As T
        Return If(value Is Nothing, valueIfNull, CType(value, T))
    End Function

    <Extension()>
    Public Function EmptyIfNull(Of T)(items As IEnumerable(Of T)) As IEnumerable(Of T)
        Return If(items, Enumerable.Empty(Of T))
    End Function

    ''' <summary>
    ''' A client that answers the server's authentication challenges with these credentials, if any.
    ''' </summary>
    <Extension()>
    Public Function HttpClient(credentials As ICredentials) As HttpClient
        Return New HttpClient(New HttpClientHandler With {.Credentials = credentials}, True)
    End Function

    ''' <summary>
    ''' The error that caused it all: aggregate wrappers are taken off.
    ''' </summary>
    <Extension()>
    Public Function RelevantException(ex As Exception) As Exception
        Do While TypeOf ex Is AggregateException AndAlso ex.InnerException IsNot Nothing
            ex = ex.InnerException
        Loop
        Return ex
    End Function

    ''' <summary>
    ''' The error a failed response stands for, naming its status.
    ''' </summary>
    <Extension()>
    Public Function Exception(response As HttpResponseMessage) As Exception
        Return New HttpRequestException($"{CInt(response.StatusCode)} {response.ReasonPhrase} ({response.RequestMessage?.RequestUri})", Nothing, response.StatusCode)
    End Function

    ''' <summary>
    ''' The function's value, or valueOnError when it throws.
    ''' </summary>
    Public Function [Try](Of T)(func As Func(Of T), valueOnError As T) As T
        Try
            Return func()
        Catch ex As Exception
            Return valueOnError
        End Try
    End Function

End Module
