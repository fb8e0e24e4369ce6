''' <summary>Utilities, the library class with no caller in the program: its shared helpers work here.</summary>
Public Class UtilitiesTests
    <Fact>
    Public Sub SharedHelpersWork()
        Assert.Equal({True, False, False}, {Utilities.CheckNumberString("0123"), Utilities.CheckNumberString("１２"), Utilities.CheckNumberString("")})
        Assert.Equal({True, False}, {Utilities.CheckAsciiString("ab-1"), Utilities.CheckAsciiString("aあ")})
        Dim ip As String = ""
        Assert.True(Utilities.CheckIPString(" 10.0.00.1", ip))
        Assert.Equal("10.0.0.1", ip)
        Assert.False(Utilities.CheckIPString("1.2.3.256", ip))
        Assert.False(Utilities.CheckIPString("1.2.3.99999", ip))
        ' Shift-JIS bytes: a double-byte character that does not fit is dropped, the rest padded.
        Assert.Equal("あ ", Utilities.GetStringFixSize("あい", 3))
        Assert.Equal(4, Utilities.GetStringSize("aあb"))
        Assert.Equal({"x", "a,b", "", "y"}, Utilities.CsvSplit("x,""a,b"",,y", ","))
        Assert.Equal({""}, Utilities.CsvSplit("", ","))
        Assert.Equal({1, 3}, Utilities.CsvStirngItemsGet("1,""a"",2,""b""", ","))
        Assert.Empty(Utilities.CsvStirngItemsGet("1,2", ","))
        Assert.Equal("KE", Utilities.GetNormalString({&H4B, &H45, &H37}, 0, 2))
    End Sub
End Class
