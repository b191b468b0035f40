''' <summary>
''' Turns an Excel sheet into either a tag list or CSV rows. Mode 1 of the first overload reads name
''' and value pairs from columns 1 and 2, starting at row 2, into a 1-based array and sets the
''' shared TagIndex count. The CSV paths append one record per sheet row to GPathName &amp;
''' GFileName &amp; ".csv". Each record holds the row's time and one cell for each entry of the
''' shared OutTag array. The second overload does the same but keeps only rows whose time lies in a
''' given range. Each call starts its own Excel instance and quits it on exit.
''' </summary>
Module Routine
    Public Function OpenTagFile(ByVal SheetName As String, ByVal FullName As String, ByVal TypeA As Single) As M_Main.TagDetail()
        Dim Tags As M_Main.TagDetail()
        Dim xlApp As Excel.Application
        Dim xlWs As Excel.Worksheet
        xlApp = New Excel.Application
        Try
            xlWs = xlApp.ActiveSheet
            xlWs = xlApp.Workbooks.Open(FullName).Sheets(SheetName)

            If TypeA = 1 Then       'Read Tag File
                Dim RowNum As Integer = 2
                Dim Index As Integer = 0
                While xlWs.Cells(RowNum, 1).value <> Nothing
                    Index = Index + 1
                    ' Each row grows the array by one and Index starts at 1, so slot 0 stays
                    ' empty. If A2 is blank, Tags stays Nothing and TagIndex becomes 0.
                    ReDim Preserve Tags(Index)
                    Tags(Index).TagName = xlWs.Cells(RowNum, 1).value
                    Tags(Index).TagValue = xlWs.Cells(RowNum, 2).value
                    RowNum = RowNum + 1
                End While
                TagIndex = Index        'Total Tag

            ElseIf TypeA = 2 Then        'Create csv file
                ' Append mode adds to an existing file on each run. File number 1 is also used by
                ' the other overload.
                FileOpen(1, GPathName & GFileName & ".csv", OpenMode.Append)

                Try
                    Dim RowNum, TagNum, HStart, LenArr As Integer
                    Dim tmp As String
                    RowNum = 2
                    ' Entries are read from index 1, matching the 1-based layout that mode 1
                    ' produces.
                    LenArr = OutTag.Length - 1
                    ' A "Millitm" header in C1 marks one extra column, which shifts every tag
                    ' column right by one.
                    If String.Compare(xlWs.Cells(1, 3).value, "Millitm") = 0 Then
                        HStart = 5
                    Else
                        HStart = 4
                    End If
                    While xlWs.Cells(RowNum, 1).value <> Nothing
                        With xlWs
                            tmp = Format(CDate(xlWs.Cells(RowNum, 2).value), "HH:mm:ss")
                            Write(1, tmp)
                            For TagNum = 1 To LenArr
                                ' The column is 2 × TagValue + HStart. For TagValue 3 this gives
                                ' column 10, or column 11 after a Millitm header.
                                tmp = xlWs.Cells(RowNum, OutTag(TagNum).TagValue + OutTag(TagNum).TagValue + HStart).value
                                ' Write separates the fields with commas. Only the last tag uses
                                ' WriteLine, which ends the record.
                                If TagNum = LenArr Then
                                    WriteLine(1, tmp)
                                Else
                                    Write(1, tmp)
                                End If
                            Next
                        End With
                        RowNum = RowNum + 1
                    End While
                Finally
                    ' Closing here frees file number 1 even when CDate throws on a bad time cell.
                    FileClose(1)
                End Try
                MsgBox("Transfer Complete!", MsgBoxStyle.Information)

            End If

            xlWs = Nothing
        Finally
            ' Quit runs in Finally, so the Excel instance ends even when opening or reading fails.
            xlApp.Quit()
        End Try

        ' Tags is only filled when TypeA is 1, so every other TypeA returns Nothing.
        Return Tags

    End Function

    Public Function OpenTagFile(ByVal SheetName As String, ByVal FullName As String, ByVal StartTime As String, ByVal EndTime As String)
        Dim xlApp As Excel.Application
        Dim xlWs As Excel.Worksheet

        xlApp = New Excel.Application
        Try
            xlWs = xlApp.ActiveSheet
            xlWs = xlApp.Workbooks.Open(FullName).Sheets(SheetName)

            'Create csv file
            FileOpen(1, GPathName & GFileName & ".csv", OpenMode.Append)

            Try
                Dim RowNum, TagNum, HStart, LenArr As Integer
                Dim tmp As String
                RowNum = 2
                LenArr = OutTag.Length - 1
                If String.Compare(xlWs.Cells(1, 3).value, "Millitm") = 0 Then
                    HStart = 5
                Else
                    HStart = 4
                End If
                While xlWs.Cells(RowNum, 1).value <> Nothing
                    With xlWs
                        ' Both ends of the range are inclusive. Rows outside it are skipped, but
                        ' scanning continues until the first blank cell in column 1.
                        If CDate(.Cells(RowNum, 2).value) >= CDate(StartTime) And CDate(.Cells(RowNum, 2).value) <= CDate(EndTime) Then

                            tmp = Format(CDate(.Cells(RowNum, 2).value), "HH:mm:ss")
                            Write(1, tmp)
                            For TagNum = 1 To LenArr
                                tmp = .Cells(RowNum, OutTag(TagNum).TagValue + OutTag(TagNum).TagValue + HStart).value
                                If TagNum = LenArr Then
                                    WriteLine(1, tmp)
                                Else
                                    Write(1, tmp)
                                End If
                            Next
                        End If

                    End With
                    RowNum = RowNum + 1

                End While
            Finally
                FileClose(1)
            End Try
            MsgBox("Transfer Complete!", MsgBoxStyle.Information)

            xlWs = Nothing
        Finally
            xlApp.Quit()
        End Try
    End Function
End Module
