' Writes one partner's publishing log as an HTML page, with one table row for each entry. Init
' must run first: it points the log file at the partner's path, resets it and writes the page head
' and styles. AddTableHead then opens the table and writes its header row, and the AddLine
' variants, AddContractLine and AddErrorLine append rows. Dispose closes the table, body and
' document and then disposes the file. Every row uses four cells of width 10, 161, 71 and 1301,
' matching the header.
Option Strict Off
Option Explicit On

Imports GBasic
Imports GData
Imports GDta

Public Class GLogMaker
	
	Private logFile As New GBasic.GLogFile
	Private webPartnerCode As String
	
	
	''' <summary>
	''' Each value is passed as a Short code to the message lookup, so its number picks the text
	''' that is returned.
	''' </summary>
	Private Enum ELogMaker
        ETitle = 0
        EDate = 1
        ENote = 2
        EMessage = 3
        EError = 4
        EWarning = 5
        ESuccess = 6
        EFailure = 7
		
	End Enum
	
	Sub Init(ByVal webPartnerCode As String)
		Me.webPartnerCode = webPartnerCode
        logFile.Init(GetFilePath(webPartnerCode))

        logFile.Reset()
		
		logFile.Log("<HTML>")
		logFile.Log("<style type=text/css>")
		logFile.Log(".head {")
		logFile.Log("COLOR: white;")
		logFile.Log("FONT-FAMILY: Verdana, Arial, Geneva;")
		logFile.Log("FONT-WEIGHT: bold;")
		logFile.Log(" FONT-SIZE: 12px;")
		logFile.Log("LINE-HEIGHT: 14px;")
		logFile.Log("}")
		logFile.Log(".line {")
		logFile.Log("COLOR: black;")
		logFile.Log("FONT-FAMILY: Verdana, Arial, Geneva;")
		logFile.Log(" FONT-SIZE: 12px;")
		logFile.Log("LINE-HEIGHT: 14px;")
		logFile.Log("}")
		logFile.Log("</style>")
		logFile.Log("<BODY bgcolor=#D5D6D7 topmargin=0 leftmargin=0 rightmargin=0 marginheight=0 marginwidth=0>")
		
	End Sub

    ''' <summary>
    ''' Shared, so a caller can find a partner's log without an instance; for code "ABC" the path is
    ''' the local path plus \log\DTA\Publishing-ABC.html.
    ''' </summary>
    Shared Function GetFilePath(ByVal webPartnerCode As String) As String
        GetFilePath = GGlobal.GBasicGBGlobal_definst.GB.GLocalPath & "\log\DTA\Publishing-" & webPartnerCode & ".html"
    End Function

    ''' <summary>
    ''' The date cell holds the current time as formatted by GBDate. Note and message are inserted
    ''' as they are, so they may carry markup, as AddErrorLine's font tags do.
    ''' </summary>
    Sub AddLine(ByVal Note As String, ByVal message As String)
        Dim d As New GBasic.GBDate

        d.Value = Now
        logFile.Log("<TR>")
        logFile.Log("<TD width=""10"">&nbsp;</TD>")
        logFile.Log("<TD width=""161"" valign=""top""><SPAN class=line>" & d.DateTimeFormatString & "</SPAN></TD>")
        ' The trailing &nbsp; keeps an empty cell visible in the row.
        logFile.Log("<TD width=""71"" valign=""top""><SPAN class=line>" & Note & "&nbsp;</SPAN></TD>")
        logFile.Log("<TD width=""1301""><SPAN class=line>" & message & "&nbsp;</SPAN></TD>")
        logFile.Log("</TR>")
    End Sub

	Sub AddLine(ByVal message As String)
		AddLine("", message)
	End Sub

    ''' <summary>
    ''' Writes the success or the failure text with an empty note.
    ''' </summary>
    Sub AddLineResult(ByVal resultOK As Boolean)
        If resultOK Then
            AddLine("", GetMessage(GLogMaker.ELogMaker.ESuccess))
        Else
            AddLine("", GetMessage(GLogMaker.ELogMaker.EFailure))
        End If
    End Sub

    ''' <summary>
    ''' Shaded separator row that puts the contract code in the date column and leaves the other
    ''' cells blank.
    ''' </summary>
    Sub AddContractLine(ByVal pc As GPartnerContract)
		
		logFile.Log("<TR bgcolor=""#A4B3CA"">")
		logFile.Log("<TD width=""10"">&nbsp;</TD>")
		logFile.Log("<TD width=""161"" valign=""top""><SPAN class=line>" & pc.Contract_Code.Value & "</SPAN></TD>")
		logFile.Log("<TD width=""71"" valign=""top""><SPAN class=line>&nbsp;</SPAN></TD>")
		logFile.Log("<TD width=""1301""><SPAN class=line>&nbsp;</SPAN></TD>")
		logFile.Log("</TR>")
		
	End Sub
	
	
	Sub AddTableHead(ByVal webPartner As GPartner)
		
		logFile.Log("<H3>" & GetMessage(GLogMaker.ELogMaker.ETitle) & " - " & webPartner.Label.Value & " (" & webPartner.Code.Value & ")" & "</H3>")
		logFile.Log("<TABLE border=0 Width=""1547"" bgcolor=#D5D6D7 cellspacing=0 cellpadding=0 >")
		logFile.Log("<TR bgcolor=#5f7ba3>")
		logFile.Log("<TD width=""10"">&nbsp</TD>")
		logFile.Log("<TD width=""161""><SPAN class=head>" & GetMessage(GLogMaker.ELogMaker.EDate) & "</SPAN></TD>")
		logFile.Log("<TD width=""71""><SPAN class=head>" & GetMessage(GLogMaker.ELogMaker.ENote) & "</SPAN></TD>")
		logFile.Log("<TD width=""1301""><SPAN class=head>" & GetMessage(GLogMaker.ELogMaker.EMessage) & "</SPAN></TD>")
		logFile.Log("</TR>")
		
	End Sub
	
	
	''' <summary>
	''' For message "X" with Info "a", the text becomes "X&amp;nbsp;&amp;nbsp;[a]", and MoreDetails
	''' goes on a new line. Errors are shown in red in both cells, warnings are plain, and any other
	''' level writes nothing.
	''' </summary>
	Sub AddErrorLine(ByVal err As GError)
		
		Dim message As String
		message = err.message.Message
        If err.Info <> "" Then
            message = message & "&nbsp;&nbsp;[" & err.Info & "]"
        End If
        If err.MoreDetails <> "" Then
            message = message & "<BR>[" & err.MoreDetails & "]"
        End If
        Select Case err.Level
            Case GBasic.GDeclaration.EErrorLevel.EError
                Me.AddLine("<font color=""#FF0000"">" & Me.GetMessage(ELogMaker.EError) & "</font>", "<font color=""#FF0000"">" & message & "</font>")
            Case GBasic.GDeclaration.EErrorLevel.EWarning
                Me.AddLine(Me.GetMessage(ELogMaker.EWarning), message)
        End Select
	End Sub
	
	
	''' <summary>
	''' Must be the last call, because it writes the closing tags and then disposes the file.
	''' </summary>
	Public Sub Dispose()
		
		logFile.Log("</TABLE>")
		logFile.Log("</BODY>")
		logFile.Log("</HTML>")
		logFile.Dispose()
		
	End Sub
	
	
    Private Function GetMessage(ByVal code As GLogMaker.ELogMaker) As String

        GetMessage = GGDTAPublish.MMessage.FindMessage(GLanguage.EManualMessage.EMLogMaker, CShort(code))

    End Function
End Class
