Imports GBasic.GDeclaration
Imports Xunit

''' <summary>
''' J1, the start of the plug-in, and J2, the HTML publishing log.
''' </summary>
Public Class StartAndLogTests
    <Fact>
    Public Sub InitLoadsTheMessageTableAndFailsWithoutIt()
        ' A first call confirms that Init succeeds while the message table is in place.
        Assert.True(Publisher.Init())
        Dim table = IO.Path.Combine(GB.G7Path, "Message", "GMGDTAPublish.xml")
        ' The message table is renamed rather than deleted, so the Finally block can put it back
        ' for the other tests.
        IO.File.Move(table, table & ".away")
        Try
            Assert.False(Publisher.Init())
            Assert.StartsWith("Cannot open the message file", GB.Error.message.Message)
        Finally
            IO.File.Move(table & ".away", table)
        End Try
    End Sub

    <Fact>
    Public Sub LogHasTheHeadAContractRowAndItsErrorsWarningsAndResult()
        Dim p = Partner()
        ' The log calls run in this order: open, table head, contract row, error rows, result,
        ' then dispose. Dispose writes the closing tags that the last check expects.
        Publisher.LogMakerInit("TEST")
        Publisher.AddTableHead(p)
        Publisher.AddContractLine(Contract("K1"))
        Dim err As New GBasic.GError
        err.InitWithString("No tax", EErrorLevel.Error, "", "", "C1-T1", "", 0, "x")
        Publisher.AddErrorLine(err)
        err.Level = EErrorLevel.Warning
        Publisher.AddErrorLine(err)
        ' An error with level 0 writes no row, which is why "No tax" is counted twice and not
        ' three times.
        err.Level = 0
        Publisher.AddErrorLine(err)
        Publisher.AddLineResult(False)
        Publisher.LogMakerDispose()

        ' The log path uses backslashes, which are swapped for the platform's separator so the
        ' file can also be read where the separator differs.
        Dim html = IO.File.ReadAllText(Publisher.GetFilePath("TEST").Replace("\"c, IO.Path.DirectorySeparatorChar))
        Assert.Contains("<H3>Publishing - Snow Travel (P1)</H3>", html)
        Assert.Contains("<SPAN class=head>Date</SPAN></TD>" & vbCrLf & "<TD width=""71""><SPAN class=head>Note</SPAN>", html)
        Assert.Contains("<SPAN class=line>K1</SPAN>", html)
        ' An error row is written in red with its info in brackets. The warning row below has the
        ' same text without colour.
        Assert.Contains("<SPAN class=line><font color=""#FF0000"">Error</font>&nbsp;</SPAN></TD>" & vbCrLf &
                        "<TD width=""1301""><SPAN class=line><font color=""#FF0000"">No tax&nbsp;&nbsp;[C1-T1]<BR>[x]</font>&nbsp;", html)
        Assert.Contains("<SPAN class=line>Warning&nbsp;</SPAN></TD>" & vbCrLf & "<TD width=""1301""><SPAN class=line>No tax&nbsp;&nbsp;[C1-T1]<BR>[x]&nbsp;", html)
        Assert.Equal(2, html.Split({"No tax"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("<SPAN class=line>Publishing failed&nbsp;</SPAN>", html)
        Assert.EndsWith("</TABLE>" & vbCrLf & "</BODY>" & vbCrLf & "</HTML>" & vbCrLf, html)
    End Sub
End Class
