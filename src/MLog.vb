' Writes trace output for the publishing process through one shared GTrace instance, with Log
' overloads for plain messages, property collections and price period lists. The title and section
' helpers frame a heading with rules at Info level, and the timed overloads add an elapsed-seconds
' line measured from a start time the caller supplies. The list, title and section helpers check
' IsTraceEnabled first, so nothing is formatted when that level is off.
Imports GBasicCS
Imports GData
Imports GSDControl
Imports MPricing

Friend Module MLog
    ''' <summary>
    ''' Shared by every member; all output ends up in this instance's Print, under the GDTAPublish
    ''' trace source.
    ''' </summary>
    Private trace As New GTrace(TraceSourceEnum.GDTAPublish)

    Public Sub Log(ByVal level As TraceLevel, ByVal msg As String)
        trace.Print(level, msg)
    End Sub

    Public Sub Log(ByVal level As TraceLevel, ByVal msg As String, startDate As Date)
        ' The message is written before the duration line, so the elapsed time reads as belonging
        ' to that message.
        Log(level, msg)
        LogDuration(level, startDate)
    End Sub

    Public Sub Log(ByVal level As TraceLevel, ByVal list As GCollectionDTAProperty)
        ' A null or empty collection writes nothing; otherwise each property becomes its own
        ' indented "Key=Value" line.
        If trace.IsTraceEnabled(level) AndAlso list IsNot Nothing AndAlso list.Count <> 0 Then
            For Each prop As GDTAProperty In list
                Log(level, "   " & prop.Key & "=" & prop.Value)
            Next
        End If
    End Sub

    Public Sub Log(ByVal level As TraceLevel, ByVal list As GPricePeriodList)
        Dim debugMsg As Text.StringBuilder
        Dim value As String

        If trace.IsTraceEnabled(level) AndAlso list IsNot Nothing AndAlso list.Count <> 0 Then
            For Each item As KeyValuePair(Of Date, GPricePeriod) In list

                debugMsg = New Text.StringBuilder
                ' Each row starts with the period's start and end, formatted as dd/MM/yy HH:mm:ss.
                debugMsg.Append("      " & item.Value.StartDate.Value.ToString("dd/MM/yy HH:mm:ss") & "   ")
                debugMsg.Append(item.Value.EndDate.Value.ToString("dd/MM/yy HH:mm:ss") & "   ")

                ' Price-by-KVA lists show amounts in the main currency; any other type shows raw
                ' numbers followed by a percent sign.
                If list.Type = GDeclaration.EPriceGroupType.PriceByKVA Then

                    If item.Value.Price.DoubleIsNull Then
                        ' A null price is replaced by blanks so the second column stays roughly
                        ' aligned.
                        debugMsg.Append("             ")
                    Else
                        debugMsg.Append(GGlobal.GDataGDGlobal_definst.GD.MainCurrency.FormatCurr(item.Value.Price.Value) & "   ")
                    End If

                    ' MoreUnitPrice is the last column, so it is left out rather than padded when
                    ' it is null.
                    If Not item.Value.MoreUnitPrice.DoubleIsNull Then
                        debugMsg.Append(GGlobal.GDataGDGlobal_definst.GD.MainCurrency.FormatCurr(item.Value.MoreUnitPrice.Value))
                    End If

                Else
                    If item.Value.Price.DoubleIsNull Then
                        debugMsg.Append("            ")
                    Else
                        value = item.Value.Price.Value.ToString
                        debugMsg.Append(value & "%   ")
                    End If

                    If Not item.Value.MoreUnitPrice.DoubleIsNull Then
                        value = item.Value.MoreUnitPrice.Value.ToString
                        debugMsg.Append(value & "%")
                    End If
                End If
                Log(level, debugMsg.ToString)
            Next
        End If
    End Sub

    Public Sub LogTitle(ByVal title As String)
        If trace.IsTraceEnabled(TraceLevel.Info) Then
            Log(TraceLevel.Info, "")
            ' Titles use 65 dashes, while sections use 80 equals signs to mark the larger
            ' division.
            Log(TraceLevel.Info, New String("-"c, 65))
            Log(TraceLevel.Info, title)
            Log(TraceLevel.Info, New String("-"c, 65))
        End If
    End Sub

    Public Sub LogTitle(ByVal title As String, startDate As Date)
        If trace.IsTraceEnabled(TraceLevel.Info) Then
            Log(TraceLevel.Info, "")
            Log(TraceLevel.Info, New String("-"c, 65))
            Log(TraceLevel.Info, title)
            ' The duration line sits between the title and the closing rule.
            LogDuration(TraceLevel.Info, startDate)
            Log(TraceLevel.Info, New String("-"c, 65))
        End If
    End Sub

    Public Sub LogSection(ByVal title As String)
        If trace.IsTraceEnabled(TraceLevel.Info) Then
            Log(TraceLevel.Info, "")
            Log(TraceLevel.Info, New String("="c, 80))
            Log(TraceLevel.Info, title)
            Log(TraceLevel.Info, New String("="c, 80))
        End If
    End Sub

    Public Sub LogSection(ByVal title As String, startDate As String)
        If trace.IsTraceEnabled(TraceLevel.Info) Then
            Log(TraceLevel.Info, "")
            Log(TraceLevel.Info, New String("="c, 80))
            Log(TraceLevel.Info, title)
            ' startDate arrives as text and is converted with CDate, which follows the current
            ' culture and throws if the text is not a date.
            LogDuration(TraceLevel.Info, CDate(startDate))
            Log(TraceLevel.Info, New String("="c, 80))
        End If
    End Sub

    Private Sub LogDuration(ByVal level As TraceLevel, ByVal startDate As Date)
        If trace.IsTraceEnabled(level) Then
            ' Measured against local Now to three decimals, so a start of 10:00:00 and a current
            ' time of 10:00:02.5 give "Completed in 2.500s".
            Log(level, String.Format("Completed in {0:F3}s", Now.Subtract(startDate).TotalSeconds))
        End If
    End Sub

End Module
