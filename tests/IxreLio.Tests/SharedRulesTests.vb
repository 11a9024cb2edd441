''' <summary>
''' Checks helpers that need no database or form: Encrypt gives upper-case hex that Decrypt turns
''' back into the text, Decrypt returns non-hex input unchanged, and upload names need a five-digit
''' numeric identifier.
''' </summary>
Public Class SharedRulesTests

    <Fact>
    Public Sub CredentialsRoundTripThroughStoredHex()
        Dim stored = StoredProcedures.Encrypt("s3cret pass", IxreLioShared.RecType.RECTYPE_FTP_CREDENTIAL)
        Assert.Matches("^[0-9A-F]+$", stored)
        Assert.Equal("s3cret pass", StoredProcedures.Decrypt(stored, IxreLioShared.RecType.RECTYPE_FTP_CREDENTIAL))
        Assert.Equal("not hex", StoredProcedures.Decrypt("not hex", 3))
    End Sub

    <Fact>
    Public Sub UploadAndErrorFileNames()
        Assert.Matches("^12345-\d{14}\.xml$", IxreLioShared.CreateUploadFtpFileName("12345"))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() IxreLioShared.CreateUploadFtpFileName("123"))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() IxreLioShared.CreateUploadFtpFileName("12a45"))
        IxreLioShared.MyDataPath = "/data/"
        ' The apostrophe and space are dropped: "Kids' Place" with school 12 gives
        ' ERR-KidsPlace12.txt.
        Assert.Equal("/data/ERR-KidsPlace12.txt", IxreLioShared.CreateCenterErrorsFileName(12, "Kids' Place"))
        Assert.Equal("ftp/in", IxreLioShared.CleanPathPart(" /ftp/in/ "))
    End Sub

End Class
