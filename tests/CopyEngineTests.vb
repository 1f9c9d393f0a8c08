Imports musasi

''' <summary>The rules of Comm.CopyFile and Comm.CopyDirectory that every backup ends in.</summary>
Public Class CopyEngineTests
    Inherits FormTest

    ''' <summary>
    ''' CopyDirectory's two trailing flags are passed both off and then both on: with both off only
    ''' top.txt is copied, flat, and with both on the whole tree is copied under the source folder's
    ''' own name, src.
    ''' </summary>
    <Fact>
    Public Sub CopyDirectory_SubfoldersOnlyWhenAsked_SourceNameOnlyWhenAsked()
        Dim src = Path.GetDirectoryName(MakeFiles("src/top.txt", "src/sub/deep/low.txt")(0))
        Dim sMsg = ""

        clComm.CopyDirectory(src, Work & "\flat", sMsg, 0, False, False)
        ' Both paths end in a backslash here, and the tree assertion shows that this neither adds
        ' empty parts nor changes the result.
        clComm.CopyDirectory(src & "\", Work & "\named\", sMsg, 0, True, True)

        Assert.Equal("", sMsg)
        Assert.Equal({"top.txt"}, Tree(Work & "/flat"))
        Assert.Equal({"src/sub/deep/low.txt", "src/top.txt"}, Tree(Work & "/named"))
    End Sub

    <Fact>
    Public Sub Overwrite_RefusedUnlessAllowed()
        Dim src = MakeFiles("src/a.txt")(0)
        ' MakeFiles writes each file's relative name as its content, so the text read back later
        ' tells which copy won.
        Dim dest = Path.GetDirectoryName(MakeFiles("dest/a.txt")(0))
        Dim sMsg = ""

        ' With overwrite off, the existing dest/a.txt is kept and the refusal is reported as the
        ' source path followed by " : ".
        clComm.CopyFile(src, dest, sMsg, False)
        Assert.StartsWith(src & " : ", sMsg)
        sMsg = ""
        clComm.CopyDirectory(Path.GetDirectoryName(src), dest, sMsg, 0, False, False)
        Assert.StartsWith(src & " : ", sMsg)
        Assert.EndsWith(vbCrLf, sMsg)
        Assert.Equal("dest/a.txt", File.ReadAllText(Path.Combine(dest, "a.txt")))

        sMsg = ""
        clComm.CopyFile(src, dest, sMsg, True)
        ' A fourth argument of 1 lets CopyDirectory overwrite, where 0 was refused above.
        clComm.CopyDirectory(Path.GetDirectoryName(src), dest, sMsg, 1, False, False)
        Assert.Equal("", sMsg)
        Assert.Equal("src/a.txt", File.ReadAllText(Path.Combine(dest, "a.txt")))
    End Sub

    <Fact>
    Public Sub MissingSources_GiveAMessageAndTheOthersAreCopied()
        Dim files = MakeFiles("src/a.txt", "dest/b.txt", "src/b.txt", "src/c.txt")
        Dim sMsg = ""

        clComm.CopyFile(Work & "\nothing.txt", Work & "\out", sMsg, True)
        Assert.StartsWith(Work & "\nothing.txt : ", sMsg)

        sMsg = ""
        clComm.CopyDirectory(Work & "\no-folder", Work & "\out", sMsg, 0, True, True)
        Assert.Equal(Work & "\no-folder は存在しません" & vbCrLf, sMsg)

        sMsg = ""
        ' files(1) is dest/b.txt, so only b.txt collides; a.txt and c.txt are still copied, and
        ' one failure does not stop the rest.
        clComm.CopyDirectory(Path.GetDirectoryName(files(0)), Path.GetDirectoryName(files(1)), sMsg, 0, False, False)
        Assert.Contains("b.txt", sMsg)
        Assert.Equal({"a.txt", "b.txt", "c.txt"}, Tree(Path.GetDirectoryName(files(1))))
    End Sub
End Class
