' Stand-in for the host program's GBasicCS library: not the host's code. It holds only the members
' the plug-in calls (shared/host-api.md §1.2).
Imports System.IO
Imports GBasic

Namespace GBasicCS
    ''' <summary>
    ''' The plug-in's files spell the levels several ways; aliases share one value. A level is
    ''' traced when it is at most the TraceLevel setting (0, or no setting, traces nothing).
    ''' </summary>
    Public Enum TraceLevel
        TraceError = 1
        ERR = 1
        TraceWarning = 2
        Info = 3
        TRC = 3
        EImpExpRequest = 4
        DBG = 4
        EImpExpDetail = 5
    End Enum

    Public Enum TraceSourceEnum
        GDTAPublish
    End Enum

    ''' <summary>
    ''' Writes trace lines to GLocalPath\log\Trace-&lt;source&gt;.log.
    ''' </summary>
    Public Class GTrace
        Private ReadOnly _source As TraceSourceEnum

        Public Sub New(source As TraceSourceEnum)
            _source = source
        End Sub

        Public Function IsTraceEnabled(level As TraceLevel) As Boolean
            Dim enabled As Integer
            Return Integer.TryParse(GGBasic.Setting("TraceLevel"), enabled) AndAlso level <= enabled
        End Function

        Public Sub Print(level As TraceLevel, message As String)
            If Not IsTraceEnabled(level) Then Exit Sub
            Dim log As New GLogFile
            log.Init(New GBGlobal().GB.GLocalPath & "\log\Trace-" & _source.ToString() & ".log")
            log.Log(level.ToString() & " " & message, True, True)
        End Sub
    End Class
End Namespace
