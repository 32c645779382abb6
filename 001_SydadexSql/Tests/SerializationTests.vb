''' <summary>
''' Tests that read SDL text served over HTTP into objects: each test starts a LocalHttpServer that
''' answers every request with one fixed text, then deserializes from its address. TestDrive
''' implements IDrive and carries the SDL name TEST DRIVE, so a text can name it either way and in
''' any case, and an IDrive target still resolves to TestDrive. Unreadable text, an unknown type
''' name and an unreachable address are each expected to give Nothing.
''' </summary>
Public Interface IDrive
End Interface

<SDL("TEST DRIVE")>
Public Class TestDrive
    Implements IDrive
    Public Property Owner As String
    Public Property Size As Integer
    Public Property Enabled As Boolean
    Public Property Inner As IDrive
    ''' <summary>
    ''' NoSerialize makes the reader skip this property, so a value in the text leaves the initial
    ''' one in place.
    ''' </summary>
    <NoSerialize>
    Public Property Secret As String = "kept"
End Class

Public Class SerializationTests

    Private Shared Function Serve(text As String) As LocalHttpServer
        Return New LocalHttpServer(Sub(c) LocalHttpServer.Answer(c, text))
    End Function

    <Fact>
    Public Sub DeserializesTheObjectAtTheUri()
        ' owner and SIZE match their properties without regard to case, and the doubled quote in
        ' 'o''brien' reads back as one quote.
        Using server = Serve("TEST DRIVE (owner = 'o''brien', SIZE = 42, Enabled = true, Secret = 'x')")
            Dim drive = server.Address("drive").TrySydadexDeserialize(Of IDrive)
            Dim typed = Assert.IsType(Of TestDrive)(drive)
            Assert.Equal("o'brien", typed.Owner)
            Assert.Equal(42, typed.Size)
            Assert.True(typed.Enabled)
            Assert.Equal("kept", typed.Secret)
        End Using
        ' A leading byte-order mark must not stop the read; the innermost empty TestDrive () keeps
        ' default values.
        Using server = Serve(ChrW(&HFEFF) & "TestDrive (Owner = null, Inner = TEST DRIVE (Owner = 'in', Inner = TestDrive ()), Size = 7)")
            Dim outer = server.Address().TrySydadexDeserialize(Of TestDrive)
            Assert.Null(outer.Owner)
            Assert.Equal(7, outer.Size)
            Dim inner = Assert.IsType(Of TestDrive)(outer.Inner)
            Assert.Equal("in", inner.Owner)
            Assert.IsType(Of TestDrive)(inner.Inner)
        End Using
    End Sub

    <Fact>
    Public Sub GivesNothingForUnreadableTextOrUnreachableUri()
        ' The quote is never closed, so reading fails and must end in Nothing.
        Using server = Serve("TEST DRIVE (Owner = 'open")
            Assert.Null(server.Address().TrySydadexDeserialize(Of TestDrive))
        End Using
        ' No class that implements IDrive carries the name OTHER DRIVE.
        Using server = Serve("OTHER DRIVE (Owner = 'a')")
            Assert.Null(server.Address().TrySydadexDeserialize(Of IDrive))
        End Using
        Assert.Null(New Uri($"http://127.0.0.1:{LocalHttpServer.FreePort}/").TrySydadexDeserialize(Of TestDrive))
    End Sub

End Class

Public Class TextTests

    Private Class Literal
        Implements IExpression
        Public Function RenreVo() As String Implements IExpression.RenreVo
            Return "'x'"
        End Function
    End Class

    <Fact>
    Public Sub FormatSqlVariableAndAuthorization()
        ' Placeholders pick arguments by index, so {1}-{0} gives b-a.
        Assert.Equal("b-a c d", StringUtils.Format("{1}-{0} {2} {3}", "a", "b", "c", "d"))
        Assert.Equal("@v varchar='x'", New SqlVariable("@v", "varchar", New Literal).ToString)
        Assert.Equal("@v", New SqlVariable("@v", Nothing, Nothing).ToString)
        Assert.Equal(AccessType.Read, New Authorization("ana").Access)
    End Sub

End Class
